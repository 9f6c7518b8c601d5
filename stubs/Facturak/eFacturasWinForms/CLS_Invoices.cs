// Stand-in for Facturak's eFacturasWinForms.CLS_Invoices: shows and exports the cancellation
// acknowledgement (acuse) that the PAC stand-in gave for each checked CFDI (grid column UUID).
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Windows.Forms;
using LORVAVEX.MINETRA.WinForms.Common;

namespace LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms
{
    public class CLS_Invoices
    {
        /// UUID and acuse of each checked row that has one.
        private static Dictionary<string, string> GetAcuses(GridCheckMarksSelection Selection)
        {
            var acuses = new Dictionary<string, string>();
            for (int i = 0; i < Selection.SelectedCount; i++)
            {
                string uuid = ((DataRowView)Selection.GetSelectedRow(i))["UUID"].ToString();
                object acuse = Db.Scalar("select acuse from pac_cfdi where uuid = @uuid", null, "@uuid", uuid.ToUpper());
                if (acuse != null && acuse != System.DBNull.Value) acuses[uuid] = acuse.ToString();
            }
            if (acuses.Count == 0) MessageBox.Show("Los comprobantes seleccionados no tienen acuse de cancelación.", "Información");
            return acuses;
        }

        public void ShowAcuse(GridCheckMarksSelection Selection, Form Parent)
        {
            foreach (var acuse in GetAcuses(Selection))
                using (var form = new Form { Text = "Acuse de cancelación " + acuse.Key, Width = 600, Height = 400, StartPosition = FormStartPosition.CenterParent })
                {
                    form.Controls.Add(new TextBox { Dock = DockStyle.Fill, Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, Text = acuse.Value });
                    form.ShowDialog(Parent);
                }
        }

        /// Writes Acuse_{UUID}.xml of each checked CFDI into the folder the user picks.
        public void ExportAcuseCancelado(GridCheckMarksSelection Selection)
        {
            Dictionary<string, string> acuses = GetAcuses(Selection);
            if (acuses.Count == 0) return;
            using (var folder = new FolderBrowserDialog())
            {
                if (folder.ShowDialog() != DialogResult.OK) return;
                foreach (var acuse in acuses) File.WriteAllText(Path.Combine(folder.SelectedPath, string.Format("Acuse_{0}.xml", acuse.Key)), acuse.Value);
                MessageBox.Show("Acuses guardados en: " + folder.SelectedPath, "Información");
            }
        }
    }
}
