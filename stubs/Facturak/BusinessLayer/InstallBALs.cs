// Stand-in for the Facturak BALs that the module install (CLS_ReciboNet.ExecuteAssemblyBookStructure /
// GetDefaultBookStruct) calls: each declares its book (a plain table of the book's name) and makes
// sure what it names exists in the stand-in schema.
using System.Data;
using System.Linq;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;

namespace LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
{
    internal static class DefaultRows
    {
        /// Adds the row (column/value pairs) to the book unless a row has the same value in the first column.
        public static void Ensure(string BookName, params object[] ColumnsAndValues)
        {
            var book = new CLS_BookDataset(BookName);
            string key = (string)ColumnsAndValues[0];
            if (book.HeaderTable.Rows.Cast<DataRow>().Any(r => Db.Text(r, key) == ColumnsAndValues[1].ToString())) return;
            DataRow row = book.HeaderTable.NewRow();
            for (int i = 0; i < ColumnsAndValues.Length; i += 2) row[(string)ColumnsAndValues[i]] = ColumnsAndValues[i + 1];
            book.HeaderTable.Rows.Add(row);
            book.Save();
        }
    }

    public class CLS_CertificadoBAL
    {
        public CLS_BookStructure GetCertificateBookStructure(string Owner)
        {
            return Db.Book("eFact_Certificates", "Certificados de sello digital", Owner, "NoCertificado", "varchar(20)", "RFC", "varchar(13)", "ValidoDesde", "datetime", "ValidoHasta", "datetime");
        }

        /// The certificate and private key fields.
        public void AlterTableCertificateTable()
        {
            GetCertificateBookStructure("Facturak").AddField("Certificado", "text").AddField("LlavePrivada", "image").AddField("Password", "varchar(100)").Create();
        }
    }

    public class CLS_AddendaBAL
    {
        public CLS_BookStructure GetBookStructure(string Owner)
        {
            return Db.Book("eFact_Addenda", "Addendas", Owner, "Name", "varchar(100)", "AddendaType", "int");
        }

        public void AlterTableFieldAddenda()
        {
            GetBookStructure("Facturak").AddField("Addenda", "text").Create();
        }
    }

    public class CLS_AddendaTypeBAL
    {
        public CLS_BookStructure GetBookStructure(string Owner)
        {
            return Db.Book("eFact_AddendaTypes", "Tipos de addenda", Owner, "Description", "varchar(100)");
        }

        public static void VerifyData()
        {
            DefaultRows.Ensure("eFact_AddendaTypes", "Description", "Genérica");
        }
    }

    public class CLS_Currency
    {
        public CLS_BookStructure GetBookStructure(string Owner)
        {
            return Db.Book("eFact_Currency", "Monedas", Owner, "Clave", "varchar(5)", "Descripcion", "varchar(100)", "Decimales", "int");
        }

        public static void VerifyData()
        {
            DefaultRows.Ensure("eFact_Currency", "Clave", "MXN", "Descripcion", "Peso Mexicano", "Decimales", 2);
        }
    }

    public class CLS_TipoOperacionBAL
    {
        public CLS_BookStructure GetTipoOperacionBookStructure()
        {
            return Db.Book("eFact_OperType", "Tipos de operación", "Facturak", "TypeDescription", "varchar(100)", "CFDType", "varchar(5)");
        }

        /// The payroll receipts operation type exists, with its mail template.
        public void VerifyDefaultCFDTypes()
        {
            DefaultRows.Ensure("eFact_OperType", "TypeDescription", "RECIBOS DE NOMINA", "CFDType", "N");
            CLS_MailTemplateBAL.VerifyDefaultTemplatesCfg();
        }
    }

    public class CLS_InvoiceControlBAL
    {
        public static void CreateInvoiceControlTable()
        {
            Db.Book("eFact_InvoiceControl", "Control de facturas", "Facturak", "UUID", "varchar(36)", "Fecha", "datetime", "Usuario", "varchar(100)").Create();
        }
    }

    public class CLS_ConfiguracionPacBAL
    {
        public static CLS_BookStructure GetBookStructure(string Owner)
        {
            return Db.Book("eFact_ConfiguracionPac", "Configuración del PAC", Owner, "Pac", "varchar(100)", "Usuario", "varchar(100)", "Url", "varchar(300)");
        }

        /// The PAC in use: the stand-in PAC of this installation (table pac_cfdi).
        public static void DefaultValue()
        {
            DefaultRows.Ensure("eFact_ConfiguracionPac", "Pac", "pac_cfdi", "Usuario", "", "Url", "");
        }
    }

    public class CLS_CuentaPagoBAL
    {
        public CLS_BookStructure GetBookStructure(string Owner)
        {
            return Db.Book("eFact_CuentaPago", "Cuentas de pago", Owner, "Banco", "varchar(10)", "Cuenta", "varchar(50)", "Descripcion", "varchar(100)");
        }

        /// The payment accounts on file.
        public DataTable GetDefaultData()
        {
            return new CLS_BookDataset("eFact_CuentaPago").HeaderTable;
        }
    }

    public class CLS_eFacturacion
    {
        /// OpenSSL is part of this machine: nothing to install.
        public static void InstallOpenSSLLibrary()
        {
        }
    }

    public class CLS_FacturasCancelacion_BAL
    {
        public CLS_BookStructure GetBookStructure(string Owner)
        {
            return Db.Book("eFact_FacturasCancelacion", "Cancelaciones de comprobantes", Owner, "UUID", "varchar(36)", "MotivoCancelacion", "varchar(5)", "FolioSustitucion", "varchar(36)");
        }

        /// The acknowledgement fields of the cancellations.
        public void UpdateFields()
        {
            GetBookStructure("Facturak").AddField("Acuse", "text").AddField("FechaCancelacion", "datetime").Create();
        }
    }

    public class CLS_FoliosControlBAL
    {
        public CLS_BookStructure GetBookStructure(string Owner)
        {
            return Db.Book("eFact_FoliosControl", "Control de folios", Owner, "Serie", "varchar(25)", "FolioInicial", "int", "FolioFinal", "int");
        }
    }

    public class CLS_FoliosConsumidos_BAL
    {
        public CLS_BookStructure GetBookStructure(string Owner)
        {
            return Db.Book("eFact_FoliosConsumidos", "Folios consumidos", Owner, "UUID", "varchar(36)", "Fecha", "datetime");
        }
    }

    public class CLS_EmailRulerBAL
    {
        public CLS_BookStructure GetBookStructure(string Owner)
        {
            return Db.Book("eFact_EmailRules", "Reglas de correo", Owner, "OperationType", "int", "Email", "varchar(300)");
        }
    }
}
