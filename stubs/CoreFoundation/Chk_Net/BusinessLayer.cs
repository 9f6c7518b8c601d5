// Stand-in for the suite's licensing (Chk_Net) business classes (LORVAVEX.MINETRA.CoreFoundation).
// The licence service can't be had here: CLS_LicenseServiceProxy always refuses.
// CLS_Project reads the local project list Projects.sys from the current directory, a plain
// text file: one project per line, fields separated by '|', in this order:
//   Id|ConfigurationName|LicenseSerial|LicenseObjectId|EbookServer|EbookUser|EbookPassword|EbookDatabase|
//   EstuderServer|EstuderUser|EstuderPassword|EstuderDatabase|PasswordServer|PasswordUser|PasswordPassword|PasswordDatabase
// Empty lines and lines starting with '#' are skipped; missing trailing fields are empty.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects;

namespace LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
{
    public class CLS_LicenseServiceProxy
    {
        public const string NotAvailable = "El servicio de licencias no está disponible (licence service not available).";

        public bool LicenseServiceActive()
        {
            throw new InvalidOperationException(NotAvailable);
        }

        public CLS_ProjectInfo GetProject(int ProjectId)
        {
            throw new InvalidOperationException(NotAvailable);
        }
    }

    public class CLS_Project
    {
        public const string FileName = "Projects.sys";

        /// The projects of Projects.sys (none when the file is missing).
        public List<CLS_ProjectInfo> DeserializeProjects()
        {
            string path = Path.Combine(Environment.CurrentDirectory, FileName);
            var projects = new List<CLS_ProjectInfo>();
            if (!File.Exists(path)) return projects;
            foreach (string line in File.ReadAllLines(path).Select(l => l.Trim()).Where(l => l.Length > 0 && !l.StartsWith("#")))
            {
                string[] f = line.Split('|').Concat(Enumerable.Repeat("", 16)).ToArray();
                projects.Add(new CLS_ProjectInfo
                {
                    Id = int.Parse(f[0]), ConfigurationName = f[1], LicenseSerial = f[2], LicenseObjectId = f[3],
                    EbookServer = f[4], EbookUser = f[5], EbookPassword = f[6], EbookDatabase = f[7],
                    EstuderServer = f[8], EstuderUser = f[9], EstuderPassword = f[10], EstuderDatabase = f[11],
                    PasswordServer = f[12], PasswordUser = f[13], PasswordPassword = f[14], PasswordDatabase = f[15]
                });
            }
            return projects;
        }

        /// The project ProjectId of Projects.sys, Nothing when it isn't there.
        public CLS_ProjectInfo GetProjectFromSys(int ProjectId)
        {
            return DeserializeProjects().FirstOrDefault(p => p.Id == ProjectId);
        }
    }

    public class CLS_SatelliteBAL
    {
        /// The registered module Name, Nothing when it isn't installed.
        public CLS_SatelliteInfo GetSatellite(string Name)
        {
            DataTable table = Data.Table("select id, name, description, url from esatelites where name = @name", "@name", Name);
            if (table.Rows.Count == 0) return null;
            return new CLS_SatelliteInfo
            {
                Id = Data.ToInt(table.Rows[0]["id"]),
                Name = table.Rows[0]["name"] as string,
                Description = table.Rows[0]["description"] as string,
                Url = table.Rows[0]["url"] as string
            };
        }
    }
}
