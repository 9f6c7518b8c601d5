// Stand-in for Facturak's folio series (CLS_SerieInfo; CLS_SerieBAL is in BusinessLayer).
namespace LORVAVEX.MINETRA.Satelites.Facturak
{
    public class CLS_SerieInfo
    {
        public int Id { get; set; }
        public string Serie { get; set; }
        public int FolioActual { get; set; }
        public int OperationType { get; set; }
    }
}
