// Stand-ins for Facturak's eFacturasWinForms screens that ReciboNET's menu options open: plain forms
// that show what they were given and carry the properties their callers set.
using System.Windows.Forms;

namespace LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms
{
    public class xFECStandInForm : Form
    {
        private readonly Label InfoLabel = new Label { Dock = DockStyle.Fill };

        public string UrlDocumentation { get; set; }

        public xFECStandInForm(string Caption)
        {
            Text = Caption;
            Controls.Add(InfoLabel);
        }

        protected override void OnLoad(System.EventArgs e)
        {
            InfoLabel.Text = string.Format("{0}{1}", Text, string.IsNullOrEmpty(UrlDocumentation) ? "" : "\r\n" + UrlDocumentation);
            base.OnLoad(e);
        }
    }

    public class xFEC790010 : xFECStandInForm { public xFEC790010() : base("Facturas") { } public bool IsReciboNET { get; set; } }
    public class xFEC670011 : xFECStandInForm { public xFEC670011() : base("Configuración general") { } public bool IsRecibonet { get; set; } }
    public class xFEC510010 : xFECStandInForm { public xFEC510010() : base("Pendientes de envío") { } public bool IsRecibonet { get; set; } }
    public class xFEC230011 : xFECStandInForm { public xFEC230011() : base("Certificados") { } }
    public class xFEC220012 : xFECStandInForm { public xFEC220012() : base("Plantillas de correo") { } }
    public class xFEC240011 : xFECStandInForm { public xFEC240011() : base("Folios") { } }
    public class xFEC240012 : xFECStandInForm { public xFEC240012() : base("Folios") { } }
    public class xFEC260010 : xFECStandInForm { public xFEC260010() : base("Folios CFDI 4.0") { } }
    public class xFEC530011 : xFECStandInForm { public xFEC530011() : base("Formatos de impresión") { } }
}
