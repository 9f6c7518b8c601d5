// Stand-in for Facturak's SAT catalogues: CLS_CatalogosSAT_BAL (the catalogue download; here the
// file SATCatalogos.xml shipped beside this library) and the payroll catalogue books CLS_SAT*BAL.
// Each catalogue is a book of its SAT name (c_Banco, c_TipoRegimen, …) with the key column of the
// same name and Descripcion.
using System.Data;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;

namespace LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
{
    public class CLS_CatalogosSAT_BAL
    {
        internal static CLS_BookStructure GetCatalogueBookStructure(string Name, string Owner)
        {
            return Db.Book(Name, "Catálogo del SAT " + Name, Owner, Name, "varchar(10)", "Descripcion", "varchar(300)");
        }

        /// Loads every catalogue of the file into its book: missing keys are added and, when
        /// Actualizar is set, the descriptions of the present ones are refreshed.
        public void GetCatalogueSAT(bool Actualizar)
        {
            string file = Path.Combine(Path.GetDirectoryName(new System.Uri(typeof(CLS_CatalogosSAT_BAL).Assembly.CodeBase).LocalPath), "SATCatalogos.xml");
            foreach (XElement catalogue in XDocument.Load(file).Root.Elements("Catalogo"))
            {
                string name = (string)catalogue.Attribute("Nombre");
                if (new CLS_Book().GetId(name) <= 0) GetCatalogueBookStructure(name, "Facturak").Create();
                var book = new CLS_BookDataset(name);
                foreach (XElement key in catalogue.Elements("Clave"))
                {
                    DataRow row = book.HeaderTable.Rows.Cast<DataRow>().FirstOrDefault(r => Db.Text(r, name) == (string)key.Attribute("Valor"));
                    if (row == null)
                    {
                        row = book.HeaderTable.NewRow();
                        row[name] = (string)key.Attribute("Valor");
                        book.HeaderTable.Rows.Add(row);
                    }
                    else if (!Actualizar) continue;
                    row["Descripcion"] = (string)key.Attribute("Descripcion");
                }
                book.Save();
            }
        }
    }

    public abstract class CLS_SATCatalogoBAL
    {
        private readonly string Name;

        protected CLS_SATCatalogoBAL(string Name) { this.Name = Name; }

        public CLS_BookStructure GetBookStructure(string Owner) { return CLS_CatalogosSAT_BAL.GetCatalogueBookStructure(Name, Owner); }
    }

    public class CLS_SATBancosBAL : CLS_SATCatalogoBAL { public CLS_SATBancosBAL() : base("c_Banco") { } }
    public class CLS_SATEstadosBAL : CLS_SATCatalogoBAL { public CLS_SATEstadosBAL() : base("c_Estado") { } }
    public class CLS_SATOrigenRecursoBAL : CLS_SATCatalogoBAL { public CLS_SATOrigenRecursoBAL() : base("c_OrigenRecurso") { } }
    public class CLS_SATPeriodicidadPagoBAL : CLS_SATCatalogoBAL { public CLS_SATPeriodicidadPagoBAL() : base("c_PeriodicidadPago") { } }
    public class CLS_SATRegimenFiscalBAL : CLS_SATCatalogoBAL { public CLS_SATRegimenFiscalBAL() : base("c_RegimenFiscal") { } }
    public class CLS_SATTipoContratoBAL : CLS_SATCatalogoBAL { public CLS_SATTipoContratoBAL() : base("c_TipoContrato") { } }
    public class CLS_SATTipoDeduccionBAL : CLS_SATCatalogoBAL { public CLS_SATTipoDeduccionBAL() : base("c_TipoDeduccion") { } }
    public class CLS_SATTipoHorasBAL : CLS_SATCatalogoBAL { public CLS_SATTipoHorasBAL() : base("c_TipoHoras") { } }
    public class CLS_SATTipoIncapacidadBAL : CLS_SATCatalogoBAL { public CLS_SATTipoIncapacidadBAL() : base("c_TipoIncapacidad") { } }
    public class CLS_SATTipoJornadaBAL : CLS_SATCatalogoBAL { public CLS_SATTipoJornadaBAL() : base("c_TipoJornada") { } }
    public class CLS_SATTipoNominaBAL : CLS_SATCatalogoBAL { public CLS_SATTipoNominaBAL() : base("c_TipoNomina") { } }
    public class CLS_SATTipoOtroPagoBAL : CLS_SATCatalogoBAL { public CLS_SATTipoOtroPagoBAL() : base("c_TipoOtroPago") { } }
    public class CLS_SATTipoPercepcionBAL : CLS_SATCatalogoBAL { public CLS_SATTipoPercepcionBAL() : base("c_TipoPercepcion") { } }
    public class CLS_SATTipoRegimenBAL : CLS_SATCatalogoBAL { public CLS_SATTipoRegimenBAL() : base("c_TipoRegimen") { } }
    public class CLS_SATRiesgoPuestoBAL : CLS_SATCatalogoBAL { public CLS_SATRiesgoPuestoBAL() : base("c_RiesgoPuesto") { } }
}
