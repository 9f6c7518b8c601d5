// Stand-in for Facturak's Guardata business classes (Facturak.Business): they record CFDIs in the
// Guardata database (recibonet_guardata on the local PostgreSQL; tables gmaestra, gcomprobante,
// gtraslados, gretenciones, gbitacora, gconfig) whose connection string the caller gives.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using LORVAVEX.EVRERA.DataAccess;
using LORVAVEX.MINETRA.Satelites.Facturak.Entity;

namespace LORVAVEX.MINETRA.Satelites.Facturak.Business
{
    internal static class Guardata
    {
        /// Runs on the transaction's command when one is given, else on the connection string.
        public static DataTable Table(CLS_SqlCommandWithTransaction Transaction, string ConnectionString, string Sql, params object[] NamesAndValues)
        {
            if (Transaction == null) return Db.Table(Sql, ConnectionString, NamesAndValues);
            Prepare(Transaction, Sql, NamesAndValues);
            var table = new DataTable();
            using (var reader = Transaction.Command.ExecuteReader()) table.Load(reader);
            return table;
        }

        public static object Scalar(CLS_SqlCommandWithTransaction Transaction, string ConnectionString, string Sql, params object[] NamesAndValues)
        {
            if (Transaction == null) return Db.Scalar(Sql, ConnectionString, NamesAndValues);
            Prepare(Transaction, Sql, NamesAndValues);
            return Transaction.Command.ExecuteScalar();
        }

        private static void Prepare(CLS_SqlCommandWithTransaction Transaction, string Sql, object[] NamesAndValues)
        {
            Transaction.Command.CommandText = Sql;
            Transaction.Command.Parameters.Clear();
            for (int i = 0; i < NamesAndValues.Length; i += 2) Transaction.Command.Parameters.AddWithValue((string)NamesAndValues[i], NamesAndValues[i + 1] ?? DBNull.Value);
        }
    }

    public class CLS_IoXMLBAL
    {
        /// Sends CFDIs of this installation to a Guardata database.
        public class CLS_Interface2GuardataCore
        {
            /// Records the CFDIs (UUIDs separated by ';') in Guardata, or refreshes them when already there.
            public void StartImportation(string UUID, string ConnectionString, string Origen)
            {
                foreach (string uuid in UUID.Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries)) Import(uuid.Trim(), ConnectionString, Origen, false);
            }

            internal int Import(string UUID, string ConnectionString, string Origen, bool Cancelado)
            {
                CLS_ComprobanteInfo comprobante = GetComprobanteInfo(Origen, UUID);
                if (comprobante == null) throw new Exception(string.Format("No se ha podido obtener la información del comprobante {0}.", UUID));
                var gMaestraBAL = new CLS_gMaestraBAL { ConnectionString = ConnectionString };
                CLS_gMaestraInfo existing = gMaestraBAL.GetEntityObjectsByUUID(UUID, ConnectionString);
                CLS_gMaestraInfo gMaestra = FillgMaestraObject(comprobante, Origen, ConnectionString);
                gMaestra.Cancelado = Cancelado || comprobante.isCancelledSAT;
                gMaestra.Informacion = gMaestra.Cancelado ? "Cancelado" : "Documento Valido.";
                if (existing != null) gMaestra.ID = existing.ID;
                gMaestra.ID = gMaestraBAL.Save(gMaestra, null, null, ConnectionString);
                if (existing == null)
                    new CLS_ComprobanteBAL().Save(new CLS_gComprobanteInfo { IdgMaestra = gMaestra.ID, Version = comprobante.Version, XML = comprobante.CFDXML }, ConnectionString);
                CLS_BitacoraInfo bitacora = FillBitacoraObject(gMaestra);
                bitacora.Message = existing == null ? "Comprobante importado" : "Ya existe el comprobante";
                new CLS_BitacoraBAL { ConnectionString = ConnectionString }.Save(bitacora);
                return gMaestra.ID;
            }

            /// The CFDI of this installation with that UUID.
            public CLS_ComprobanteInfo GetComprobanteInfo(string Origen, string UUID)
            {
                return new BusinessLayer.CLS_ComprobanteBAL().GetComprobante(UUID);
            }

            /// Brings Guardata's cancellation flag of the CFDI in line with this installation.
            public void UpdateComprobanteTable(CLS_ComprobanteInfo ComprobanteInfo, string Origen, CLS_SqlCommandWithTransaction Transaction)
            {
                Guardata.Scalar(Transaction, null, "update gmaestra set cancelado = @cancelado where uuid = @uuid", "@cancelado", ComprobanteInfo.isCancelledSAT ? 1 : 0, "@uuid", ComprobanteInfo.UUID);
            }

            public CLS_gMaestraInfo FillgMaestraObject(CLS_ComprobanteInfo ComprobanteInfo, string Origen, string ConnectionString)
            {
                return new CLS_gMaestraInfo
                {
                    UUID = ComprobanteInfo.UUID, Serie = ComprobanteInfo.FolioSeries, Folio = ComprobanteInfo.FolioNumber.ToString(), Origen = Origen,
                    RFC = Origen == "Clientes" ? ComprobanteInfo.ReceptorRfc : ComprobanteInfo.EmisorRFC, Nombre = ComprobanteInfo.ReceptorName,
                    FechaFacturacion = ComprobanteInfo.InvoiceDate, FechaTimbrado = ComprobanteInfo.FechaTimbrado, Subtotal = ComprobanteInfo.SubTotal,
                    Iva = ComprobanteInfo.Iva, Total = ComprobanteInfo.Total, Cancelado = ComprobanteInfo.isCancelledSAT, XML = ComprobanteInfo.CFDXML
                };
            }

            public CLS_BitacoraInfo FillBitacoraObject(CLS_gMaestraInfo gMaestraInfo)
            {
                return new CLS_BitacoraInfo
                {
                    Evento = "Envío a Guardata", FechaDeEvento = DateTime.Now, FechaImportacion = DateTime.Now, FileName = string.Format("{0}{1}.xml", gMaestraInfo.Serie, gMaestraInfo.Folio),
                    IdgMaestra = gMaestraInfo.ID, Origen = gMaestraInfo.Origen, Usuario = LORVAVEX.EVRERA.GLOBAL.MOD_Global.gUsuario.Login, XML = "1"
                };
            }
        }

        public static CLS_gComprobanteInfo CreategComprobanteObject(DataRow FileRow, int IdgMaestra, string Version, string Addenda)
        {
            return new CLS_gComprobanteInfo { IdgMaestra = IdgMaestra, Version = Version, XML = File.ReadAllText((string)FileRow["FullFileName"]) };
        }

        private static IEnumerable<XElement> Impuestos(DataRow FileRow, string Kind)
        {
            XElement root = XDocument.Load((string)FileRow["FullFileName"]).Root;
            XElement impuestos = root.Elements().FirstOrDefault(e => e.Name.LocalName == "Impuestos");
            return impuestos == null ? Enumerable.Empty<XElement>() : impuestos.Elements().Where(e => e.Name.LocalName == Kind + "s").Elements();
        }

        public static List<CLS_gTrasladosInfo> ImpuestosTrasladosComprobante(DataRow FileRow, int IdgMaestra, string Version)
        {
            return Impuestos(FileRow, "Traslado").Select(e => new CLS_gTrasladosInfo
            { IdgMaestra = IdgMaestra, Impuesto = CLS_CfdiXml.Attribute(e, "Impuesto"), Importe = CLS_CfdiXml.Decimal(e, "Importe") }).ToList();
        }

        public static List<CLS_gRetencionesInfo> ImpuestosRetencionesComprobante(DataRow FileRow, int IdgMaestra, string Version)
        {
            return Impuestos(FileRow, "Retencion").Select(e => new CLS_gRetencionesInfo
            { IdgMaestra = IdgMaestra, Impuesto = CLS_CfdiXml.Attribute(e, "Impuesto"), Importe = CLS_CfdiXml.Decimal(e, "Importe") }).ToList();
        }
    }

    public class CLS_gMaestraBAL
    {
        public string ConnectionString { get; set; }

        private static CLS_gMaestraInfo ToInfo(DataTable Table)
        {
            if (Table.Rows.Count == 0) return null;
            DataRow r = Table.Rows[0];
            return new CLS_gMaestraInfo
            {
                ID = Db.Int(r, "id"), UUID = Db.Text(r, "uuid"), Serie = Db.Text(r, "serie"), Folio = Db.Text(r, "folio"), Origen = Db.Text(r, "origen"), RFC = Db.Text(r, "rfc"),
                Nombre = Db.Text(r, "nombre"), FechaFacturacion = Db.Date(r, "fechafacturacion"), FechaTimbrado = Db.Date(r, "fechatimbrado"), Subtotal = Db.Dec(r, "subtotal"),
                Iva = Db.Dec(r, "iva"), Total = Db.Dec(r, "total"), FormaDePago = Db.Text(r, "formadepago"), MetodoDePago = Db.Text(r, "metododepago"),
                Cancelado = Db.Int(r, "cancelado") != 0, Informacion = Db.Text(r, "informacion"), XML = Db.Text(r, "xml")
            };
        }

        /// The Guardata record of the UUID, or Nothing.
        public CLS_gMaestraInfo GetEntityObjectsByUUID(string UUID, string ConnectionString = null)
        {
            return ToInfo(Db.Table("select * from gmaestra where uuid = @uuid", ConnectionString ?? this.ConnectionString, "@uuid", UUID));
        }

        public CLS_gMaestraInfo GetEntityObjectsByUUID(string UUID, CLS_SqlCommandWithTransaction Transaction)
        {
            return ToInfo(Guardata.Table(Transaction, ConnectionString, "select * from gmaestra where uuid = @uuid", "@uuid", UUID));
        }

        /// Inserts the record (ID 0) or updates it; returns its ID.
        public int Save(CLS_gMaestraInfo gMaestraInfo, List<CLS_gComprobanteInfo> Comprobantes, CLS_SqlCommandWithTransaction Transaction, string ConnectionString = null)
        {
            object[] values = { "@uuid", gMaestraInfo.UUID, "@serie", gMaestraInfo.Serie, "@folio", gMaestraInfo.Folio, "@origen", gMaestraInfo.Origen, "@rfc", gMaestraInfo.RFC,
                "@nombre", gMaestraInfo.Nombre, "@fechafacturacion", Db.DateOrNull(gMaestraInfo.FechaFacturacion), "@fechatimbrado", Db.DateOrNull(gMaestraInfo.FechaTimbrado),
                "@subtotal", gMaestraInfo.Subtotal, "@iva", gMaestraInfo.Iva, "@total", gMaestraInfo.Total, "@formadepago", gMaestraInfo.FormaDePago, "@metododepago", gMaestraInfo.MetodoDePago,
                "@cancelado", gMaestraInfo.Cancelado ? 1 : 0, "@informacion", gMaestraInfo.Informacion, "@xml", gMaestraInfo.XML, "@id", gMaestraInfo.ID };
            string cs = ConnectionString ?? this.ConnectionString;
            if (gMaestraInfo.ID > 0)
            {
                Guardata.Scalar(Transaction, cs, "update gmaestra set uuid = @uuid, serie = @serie, folio = @folio, origen = @origen, rfc = @rfc, nombre = @nombre, fechafacturacion = @fechafacturacion, " +
                    "fechatimbrado = @fechatimbrado, subtotal = @subtotal, iva = @iva, total = @total, formadepago = @formadepago, metododepago = @metododepago, cancelado = @cancelado, " +
                    "informacion = @informacion, xml = coalesce(@xml, xml) where id = @id", values);
                return gMaestraInfo.ID;
            }
            Guardata.Scalar(Transaction, cs, "insert into gmaestra (uuid, serie, folio, origen, rfc, nombre, fechafacturacion, fechatimbrado, subtotal, iva, total, formadepago, metododepago, cancelado, informacion, xml) " +
                "values (@uuid, @serie, @folio, @origen, @rfc, @nombre, @fechafacturacion, @fechatimbrado, @subtotal, @iva, @total, @formadepago, @metododepago, @cancelado, @informacion, @xml)", values);
            return Convert.ToInt32(Guardata.Scalar(Transaction, cs, "select max(id) from gmaestra where uuid = @uuid", "@uuid", gMaestraInfo.UUID));
        }
    }

    /// Guardata's copy of a CFDI's XML.
    public class CLS_ComprobanteBAL
    {
        public int Save(CLS_gComprobanteInfo gComprobanteInfo, CLS_SqlCommandWithTransaction Transaction)
        {
            Guardata.Scalar(Transaction, null, "insert into gcomprobante (idgmaestra, version, xml) values (@id, @version, @xml)",
                "@id", gComprobanteInfo.IdgMaestra, "@version", gComprobanteInfo.Version, "@xml", gComprobanteInfo.XML);
            return 1;
        }

        internal int Save(CLS_gComprobanteInfo gComprobanteInfo, string ConnectionString)
        {
            return Db.NonQuery("insert into gcomprobante (idgmaestra, version, xml) values (@id, @version, @xml)", ConnectionString,
                "@id", gComprobanteInfo.IdgMaestra, "@version", gComprobanteInfo.Version, "@xml", gComprobanteInfo.XML);
        }
    }

    public class CLS_gTrasladosBAL
    {
        public int Save(CLS_gTrasladosInfo TrasladoInfo, string ConnectionString)
        {
            return Db.NonQuery("insert into gtraslados (idgmaestra, impuesto, importe) values (@id, @impuesto, @importe)", ConnectionString,
                "@id", TrasladoInfo.IdgMaestra, "@impuesto", TrasladoInfo.Impuesto, "@importe", TrasladoInfo.Importe);
        }
    }

    public class CLS_gRetencionesBAL
    {
        public int Save(CLS_gRetencionesInfo RetencionInfo, string ConnectionString)
        {
            return Db.NonQuery("insert into gretenciones (idgmaestra, impuesto, importe) values (@id, @impuesto, @importe)", ConnectionString,
                "@id", RetencionInfo.IdgMaestra, "@impuesto", RetencionInfo.Impuesto, "@importe", RetencionInfo.Importe);
        }
    }

    /// Catalogue records (clients, suppliers, workers, products) that Guardata can take from a CFDI.
    public class CLS_AdditionalComponentsBAL
    {
        public string ConnectionString { get; set; }

        public void FillAdditionalBooks(string Origen, string FileName, List<bool> AdditionalImportation)
        {
            if (AdditionalImportation.Any(flag => flag)) throw new NotImplementedException("Guardata: este sustituto no escribe los libros de catálogos adicionales (clientes, proveedores, trabajadores, productos).");
        }
    }

    public class CLS_BitacoraBAL
    {
        public string ConnectionString { get; set; }

        public int Save(CLS_BitacoraInfo BitacoraInfo)
        {
            return Db.NonQuery("insert into gbitacora (evento, fechadeevento, fechaimportacion, filename, idgmaestra, origen, usuario, xml, message) " +
                "values (@evento, @fechadeevento, @fechaimportacion, @filename, @idgmaestra, @origen, @usuario, @xml, @message)", ConnectionString,
                "@evento", BitacoraInfo.Evento, "@fechadeevento", Db.DateOrNull(BitacoraInfo.FechaDeEvento), "@fechaimportacion", Db.DateOrNull(BitacoraInfo.FechaImportacion),
                "@filename", BitacoraInfo.FileName, "@idgmaestra", BitacoraInfo.IdgMaestra, "@origen", BitacoraInfo.Origen, "@usuario", BitacoraInfo.Usuario,
                "@xml", BitacoraInfo.XML, "@message", BitacoraInfo.Message);
        }

        /// Logs an event in the Guardata log of the system connection.
        public static void PushBitacora(string Evento, string FileName, string XML, int IdgMaestra, string Message, string Origen, string Usuario)
        {
            new CLS_BitacoraBAL().Save(new CLS_BitacoraInfo
            {
                Evento = Evento, FechaDeEvento = DateTime.Now, FechaImportacion = DateTime.Now, FileName = FileName, XML = XML, IdgMaestra = IdgMaestra,
                Message = Message, Origen = Origen, Usuario = string.IsNullOrEmpty(Usuario) ? LORVAVEX.EVRERA.GLOBAL.MOD_Global.gUsuario.Login : Usuario
            });
        }
    }

    /// Guardata's import settings (table gconfig), all off when none is saved.
    public class CLS_GeneralConfigBAL
    {
        public string ConnectionString { get; set; }

        public CLS_GeneralConfigInfo GetGeneralConfig()
        {
            DataTable table = Db.Table("select * from gconfig order by id", ConnectionString);
            if (table.Rows.Count == 0) return new CLS_GeneralConfigInfo();
            DataRow r = table.Rows[0];
            return new CLS_GeneralConfigInfo
            {
                AutoImportClient = Db.Int(r, "autoimportclient") != 0, AutoImportSupplier = Db.Int(r, "autoimportsupplier") != 0, AutoImportTrabajador = Db.Int(r, "autoimporttrabajador") != 0,
                AutoImportProducts = Db.Int(r, "autoimportproducts") != 0, AutoImportSupplierProducts = Db.Int(r, "autoimportsupplierproducts") != 0,
                AutoImportTrabajadorProducts = Db.Int(r, "autoimporttrabajadorproducts") != 0
            };
        }
    }

    /// The SAT's CFDI cancellation motives (catalogue book c_MotivoCancelacion, loaded by GetCatalogueSAT).
    public class CLS_CFDIMotivoCancelacionBAL
    {
        public CoreFoundation.eBook.BusinessLayer.CLS_BookStructure GetBookStructure(string Owner)
        {
            return BusinessLayer.CLS_CatalogosSAT_BAL.GetCatalogueBookStructure("c_MotivoCancelacion", Owner);
        }

        /// Columns Clave and Descripcion.
        public DataTable GetSimpleHelpTable()
        {
            return Db.Table("select c_motivocancelacion as Clave, descripcion as Descripcion from c_motivocancelacion order by c_motivocancelacion", null);
        }
    }
}
