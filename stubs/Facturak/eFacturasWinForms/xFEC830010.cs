// Stand-in for Facturak's eFacturasWinForms.Forms.xFEC830010: asks for the cancellation motive
// (SAT catalogue 01-04) and the substitute UUID, and hands them back.
using System.Windows.Forms;

namespace LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Forms
{
    public class xFEC830010 : Form
    {
        private readonly ComboBox MotivoComboBox = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Dock = DockStyle.Top };
        private readonly TextBox UUIDTextBox = new TextBox { Dock = DockStyle.Top };
        private readonly Button OkButton = new Button { Text = "Aceptar", DialogResult = DialogResult.OK, Dock = DockStyle.Bottom };

        public string MotivoCancelacion { get; set; }
        public string UUID { get; set; }

        public xFEC830010()
        {
            Text = "Motivo de cancelación";
            MotivoComboBox.Items.AddRange(new object[] { "01", "02", "03", "04" });
            MotivoComboBox.SelectedIndex = 1;
            Controls.Add(UUIDTextBox);
            Controls.Add(new Label { Text = "Folio de sustitución (motivo 01):", Dock = DockStyle.Top });
            Controls.Add(MotivoComboBox);
            Controls.Add(OkButton);
            AcceptButton = OkButton;
            FormClosing += (s, e) => { MotivoCancelacion = (string)MotivoComboBox.SelectedItem; UUID = UUIDTextBox.Text.Trim(); };
        }
    }
}
