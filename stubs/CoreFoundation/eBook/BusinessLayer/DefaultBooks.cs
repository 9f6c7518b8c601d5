// Stand-in for the suite framework's default books (LORVAVEX.MINETRA.CoreFoundation eBook):
// the company data book eFact_CompanyInfo (one record) and the branches book eFact_Sucursales.
using System.Data;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks;

namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
{
    public class CLS_CompaniaBAL
    {
        public const string BookName = "eFact_CompanyInfo";

        public CLS_BookStructure GetCompanyInfoBookStructure(string Owner)
        {
            return new CLS_BookStructure(BookName, "Datos de la empresa", Owner)
                .AddField("Rfc", "varchar(13)")
                .AddField("RazonSocial", "varchar(255)")
                .AddField("CodigoPostal", "varchar(10)");
        }

        /// The company record (its document number as Id), Nothing when there is none.
        public CLS_CompaniaInfo GetCompaniaInfo()
        {
            DataTable table = new CLS_BookDataset(BookName).HeaderTable;
            if (table == null || table.Rows.Count == 0) return null;
            return new CLS_CompaniaInfo
            {
                Id = Data.ToInt(table.Rows[0]["num_doc"]),
                Rfc = table.Rows[0]["rfc"] as string,
                RazonSocial = table.Rows[0]["razonsocial"] as string,
                CodigoPostal = table.Rows[0]["codigopostal"] as string
            };
        }
    }

    public class CLS_SucursalBAL
    {
        public const string BookName = "eFact_Sucursales";

        public CLS_BookStructure GetSucursalesBookStructure(string Owner)
        {
            return new CLS_BookStructure(BookName, "Sucursales", Owner)
                .AddField("Nombre", "varchar(100)")
                .AddField("CodigoPostal", "varchar(10)");
        }
    }
}
