// Stand-in for Facturak's eFacturasWinForms.xFEC750010: shows a CFDI's XML.
using System.Windows.Forms;

namespace LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms
{
    public class xFEC750010 : Form
    {
        private readonly TextBox XmlTextBox = new TextBox { Dock = DockStyle.Fill, Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both };

        public xFEC750010(CLS_ComprobanteInfo ComprobanteInfo)
        {
            Text = string.Format("CFDI {0}", ComprobanteInfo.UUID);
            XmlTextBox.Text = ComprobanteInfo.CFDXML;
            Controls.Add(XmlTextBox);
        }
    }
}
