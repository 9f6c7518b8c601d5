// Stand-ins for screens of other suite products opened by the module: the generic book record
// editor xEBC110014 (shows, adds and saves the records of BookId; only the record DocumentNumber, or a
// single record, when OnlyOneDocument), the project picker xCNC120011 (the projects of the local
// Projects.sys) and the install progress xFrmProgress (the install's progress table).
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects;
using LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;

namespace LORVAVEX.MINETRA.WinForms.eBook
{
    public class xEBC110014 : Form
    {
        private readonly DataGridView m_Grid = new DataGridView { Dock = DockStyle.Fill, AllowUserToAddRows = false };
        private readonly Button m_New = new Button { Text = "Nuevo", Dock = DockStyle.Bottom };
        private CLS_BookDataset m_Dataset;

        public xEBC110014()
        {
            Size = new Size(800, 400);
            var save = new Button { Text = "Guardar", Dock = DockStyle.Bottom };
            save.Click += (s, e) =>
            {
                m_Grid.EndEdit();
                m_Dataset.Save();
                MessageBox.Show("Información guardada.", Text);
            };
            // Under Mono a bound grid's own new row loses what is typed in it: a record is added with Nuevo.
            m_New.Click += (s, e) => { m_Dataset.HeaderTable.Rows.Add(m_Dataset.HeaderTable.NewRow()); m_New.Enabled = !OnlyOneDocument; };
            Controls.Add(m_Grid);
            Controls.Add(save);
            Controls.Add(m_New);
        }

        public int BookId { get; set; }
        public int DocumentNumber { get; set; }
        public string UrlDocumentation { get; set; }
        public bool OnlyOneDocument { get; set; }

        protected override void OnLoad(EventArgs e)
        {
            string name = new CLS_Book().GetBookName(BookId);
            Text = name;
            m_Dataset = DocumentNumber > 0 ? new CLS_BookDataset(name, "num_doc = " + DocumentNumber) : new CLS_BookDataset(name);
            m_Grid.DataSource = m_Dataset.HeaderTable;
            m_New.Enabled = !OnlyOneDocument || m_Dataset.HeaderTable.Rows.Count == 0;
            base.OnLoad(e);
            foreach (string column in new[] { "cve_enc", "num_doc" })
                if (m_Grid.Columns.Contains(column)) m_Grid.Columns[column].ReadOnly = true;
        }
    }
}

namespace LORVAVEX.MINETRA.WinForms.Chk_Net.Forms
{
    public class xCNC120011 : Form
    {
        private readonly ListBox m_List = new ListBox { Dock = DockStyle.Fill, DisplayMember = "ConfigurationName" };

        public xCNC120011()
        {
            Text = "Proyectos";
            Size = new Size(400, 300);
            var accept = new Button { Text = "Aceptar", Dock = DockStyle.Bottom, DialogResult = DialogResult.OK };
            Controls.Add(m_List);
            Controls.Add(accept);
            AcceptButton = accept;
            m_List.DataSource = new CLS_Project().DeserializeProjects();
        }

        /// The picked project (Nothing when none is picked).
        public CLS_ProjectInfo ProjectInfo
        {
            get { return m_List.SelectedItem as CLS_ProjectInfo; }
        }
    }
}

namespace CHK_NETWinForms.ChK_netWinForm
{
    public class xFrmProgress : Form
    {
        public xFrmProgress(DataTable ProgressTable)
        {
            Text = "Verificación de tablas";
            Size = new Size(400, 500);
            StartPosition = FormStartPosition.CenterScreen;
            var grid = new DataGridView { Dock = DockStyle.Fill, ReadOnly = true, DataSource = ProgressTable, AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill };
            Controls.Add(grid);
            // The install runs on the screen's thread: each step is painted as it ends.
            ProgressTable.RowChanged += (s, e) =>
            {
                if (IsDisposed) return;
                grid.Refresh();
                Application.DoEvents();
            };
        }
    }
}
