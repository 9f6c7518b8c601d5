// Stand-in for the suite framework's book entity (LORVAVEX.MINETRA.CoreFoundation eBook): one
// row of the books registry dbconf_bloq.
namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
{
    public class CLS_BookInfo
    {
        public int Id { get; set; }
        public string Name { get; set; }
    }
}
