// Stand-in for the suite framework's attached-file entity (LORVAVEX.MINETRA.CoreFoundation eBook).
namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
{
    public class CLS_FileAttachInfo
    {
        public int Id { get; set; }
        public string FileName { get; set; }
        public int FileSize { get; set; }
        public byte[] FileData { get; set; }
    }
}
