// Stand-in for the LORVAVEX framework's business helpers (LORVAVEX.EVRERA.BusinessLayer and
// LORVAVEX.PROCNASA.BusinessLayer): file writing and the open-file dialog, Excel reading (ExcelDataReader)
// and opening, image bytes, the event log file and string encryption. A PROCNASA class of the same name
// derives from the EVRERA one.
using System;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Security.Cryptography;
using System.Text;
using System.Windows.Forms;
using ExcelDataReader;

namespace LORVAVEX.EVRERA.BusinessLayer
{
    public class CLS_FileAccess
    {
        protected CLS_FileAccess() { }

        public static bool WriteFile(string path, byte[] data)
        {
            File.WriteAllBytes(path, data);
            return true;
        }

        public static bool WriteFile(string path, string text)
        {
            File.WriteAllText(path, text);
            return true;
        }

        // Returns the chosen file, or an empty string when the dialog is cancelled.
        public static string PerformOpenFileDialog(string title, string filter, string defaultExt)
        {
            using (var dialog = new OpenFileDialog { Title = title, Filter = filter, DefaultExt = defaultExt })
                return dialog.ShowDialog() == DialogResult.OK ? dialog.FileName : "";
        }
    }

    public class CLS_Image
    {
        protected CLS_Image() { }

        public static byte[] ConvertImageToByteArray(Image image, ImageFormat format)
        {
            using (var stream = new MemoryStream())
            {
                image.Save(stream, format);
                return stream.ToArray();
            }
        }
    }

    public class CLS_Encryption
    {
        protected CLS_Encryption() { }

        // AES with a key taken from the framework's name; the random IV goes before the cipher text, in Base64.
        public static string Encrypt(string text)
        {
            using (var aes = Aes.Create())
            using (var sha = SHA256.Create())
            {
                aes.Key = sha.ComputeHash(Encoding.UTF8.GetBytes("LORVAVEX.EVRERA"));
                aes.GenerateIV();
                var plain = Encoding.UTF8.GetBytes(text);
                using (var encryptor = aes.CreateEncryptor())
                {
                    var cipher = encryptor.TransformFinalBlock(plain, 0, plain.Length);
                    var result = new byte[aes.IV.Length + cipher.Length];
                    aes.IV.CopyTo(result, 0);
                    cipher.CopyTo(result, aes.IV.Length);
                    return Convert.ToBase64String(result);
                }
            }
        }
    }
}

namespace LORVAVEX.PROCNASA.BusinessLayer
{
    public class CLS_FileAccess : EVRERA.BusinessLayer.CLS_FileAccess
    {
        protected CLS_FileAccess() { }
    }

    public class CLS_Excel
    {
        protected CLS_Excel() { }

        // Every sheet of an .xls/.xlsx file as a table; its first row gives the column names.
        public static DataSet GetExcelData(string path)
        {
            var data = new DataSet();
            using (var stream = File.Open(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            using (var reader = ExcelReaderFactory.CreateReader(stream))
            {
                do
                {
                    var table = data.Tables.Add(reader.Name);
                    bool header = true;
                    while (reader.Read())
                    {
                        var values = new object[reader.FieldCount];
                        for (int i = 0; i < values.Length; i++) values[i] = reader.GetValue(i);
                        if (header)
                        {
                            for (int i = 0; i < values.Length; i++)
                                table.Columns.Add(values[i] == null || table.Columns.Contains(values[i].ToString()) ? "Column" + i : values[i].ToString());
                            header = false;
                        }
                        else if (Array.Exists(values, v => v != null && v.ToString().Trim() != ""))
                        {
                            table.Rows.Add(values);
                        }
                    }
                } while (reader.NextResult());
            }
            return data;
        }

        public static void OpenExcelFile(string path)
        {
            Process.Start(path);
        }
    }

    public class CLS_EventLog
    {
        protected CLS_EventLog() { }

        // Appends the message with its time to EventLog.txt in the current directory.
        public static void AppendToLogFile(string message)
        {
            File.AppendAllText(Path.Combine(Environment.CurrentDirectory, "EventLog.txt"), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + " " + message + Environment.NewLine);
        }
    }
}
