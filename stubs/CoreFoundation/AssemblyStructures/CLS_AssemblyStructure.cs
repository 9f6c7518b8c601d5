// Stand-in for the suite's module-install base class (namespace as the module imports it):
// ExecuteAssemblyBookStructure registers the module (satellite) and every book of
// GetDefaultBookStruct(), creating or completing its table, and reports each step through
// ProgressPercent and the rows of ProgressTable().
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using LORVAVEX.MINETRA.CoreFoundation;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;

namespace LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.AssemblyStructures
{
    public abstract class CLS_AssemblyStructure
    {
        public delegate void ProgressPercentEventHandler(short Percent);

        public event ProgressPercentEventHandler ProgressPercent;

        private readonly DataTable m_ProgressTable;

        protected CLS_AssemblyStructure()
        {
            m_ProgressTable = new DataTable("Progress");
            m_ProgressTable.Columns.Add("Book", typeof(string));
            m_ProgressTable.Columns.Add("Estatus", typeof(string));
        }

        public abstract List<CLS_BookStructure> GetDefaultBookStruct();
        public abstract string GetAssemblyDescription();
        public abstract Image GetAssemblyIcon();
        public abstract string GetAssemblyName();
        public abstract string GetAssemblyUrl();

        /// One row per book of the install (Book, Estatus), filled in as the install goes.
        public DataTable ProgressTable()
        {
            return m_ProgressTable;
        }

        public virtual int ExecuteAssemblyBookStructure()
        {
            VerifyDataBase();
            RegisterSatellite();
            List<CLS_BookStructure> books = GetDefaultBookStruct();
            m_ProgressTable.Rows.Clear();
            foreach (CLS_BookStructure book in books)
                m_ProgressTable.Rows.Add(book.Name, "Pendiente");
            for (int i = 0; i < books.Count; i++)
            {
                books[i].Create();
                m_ProgressTable.Rows[i]["Estatus"] = "Verificado";
                ProgressPercent?.Invoke((short)((i + 1) * 100 / books.Count));
            }
            return 1;
        }

        /// The suite's schema must be there: the books registry and the satellites table.
        public void VerifyDataBase()
        {
            Data.Scalar("select count(*) from dbconf_bloq");
            Data.Scalar("select count(*) from esatelites");
        }

        private void RegisterSatellite()
        {
            byte[] icon = null;
            Image image = GetAssemblyIcon();
            if (image != null)
                using (var stream = new MemoryStream())
                {
                    image.Save(stream, ImageFormat.Png);
                    icon = stream.ToArray();
                }
            object[] values = { "@name", GetAssemblyName(), "@description", GetAssemblyDescription(), "@url", GetAssemblyUrl(), "@icon", icon };
            if (Data.NonQuery("update esatelites set description = @description, url = @url, icon = @icon where name = @name", values) == 0)
                Data.NonQuery("insert into esatelites (name, description, url, icon) values (@name, @description, @url, @icon)", values);
        }
    }
}
