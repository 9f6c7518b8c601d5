// Stand-in for the suite framework's default book entities (LORVAVEX.MINETRA.CoreFoundation eBook).
namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
{
    public class CLS_CompaniaInfo
    {
        public int Id { get; set; }
        public string Rfc { get; set; }
        public string RazonSocial { get; set; }
        public string CodigoPostal { get; set; }
    }
}
