// Stand-in for Facturak's CLS_SerieBAL: folio series of the issued CFDIs (book eFact_Series).
using System.Data;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;

namespace LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
{
    public class CLS_SerieBAL
    {
        public string ConnectionString { get; set; } = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString;

        public CLS_BookStructure GetSeriesBookStructure(string Owner)
        {
            return Db.Book("eFact_Series", "Series y folios", Owner, "Serie", "varchar(25)", "FolioInicial", "int", "FolioActual", "int", "OperationType", "int");
        }

        /// The series, or Nothing when it does not exist.
        public CLS_SerieInfo GetSeriesBySerie(string Serie)
        {
            DataTable table = Db.Table("select * from efact_series where serie = @serie", ConnectionString, "@serie", Serie ?? "");
            if (table.Rows.Count == 0) return null;
            DataRow row = table.Rows[0];
            return new CLS_SerieInfo { Id = Db.Int(row, "num_doc"), Serie = Db.Text(row, "Serie"), FolioActual = Db.Int(row, "FolioActual"), OperationType = Db.Int(row, "OperationType") };
        }

        /// Takes the next folio of the series (created at folio 1 when missing).
        internal int NextFolio(string Serie, int OperationType)
        {
            CLS_SerieInfo serie = GetSeriesBySerie(Serie);
            if (serie == null)
            {
                if (new CLS_Book().GetId("eFact_Series") <= 0) GetSeriesBookStructure("Facturak").Create();
                var book = new CLS_BookDataset("eFact_Series", "1 = 0");
                DataRow row = book.HeaderTable.NewRow();
                row["Serie"] = Serie; row["FolioInicial"] = 1; row["FolioActual"] = 1; row["OperationType"] = OperationType;
                book.HeaderTable.Rows.Add(row);
                book.Save();
                serie = GetSeriesBySerie(Serie);
            }
            int folio = serie.FolioActual;
            Db.NonQuery("update efact_series set folioactual = @next where serie = @serie and folioactual = @folio", ConnectionString, "@next", folio + 1, "@serie", Serie, "@folio", folio);
            return folio;
        }

        /// Every series starts again from folio 1.
        public void RestartSeries()
        {
            Db.NonQuery("update efact_series set folioactual = @folio", ConnectionString, "@folio", 1);
        }
    }
}
