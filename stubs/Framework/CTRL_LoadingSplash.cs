// Stand-in for the LORVAVEX framework's CTRL_LoadingSplash (LORVAVEX.EVRERA.Controls and LORVAVEX.PROCNASA.Controls):
// a small overlay on the form with a caption, a description and a progress bar. PROCNASA's derives from EVRERA's.
using System.Drawing;
using System.Windows.Forms;

namespace LORVAVEX.EVRERA.Controls
{
    public class CTRL_LoadingSplash : UserControl
    {
        public enum eLoadingType { Default, Windows, Bars, Cube, Validating, Reloading }

        private readonly Label CaptionLabel = new Label { Dock = DockStyle.Top, Font = new Font(SystemFonts.DefaultFont, FontStyle.Bold) };
        private readonly Label DescriptionLabel = new Label { Dock = DockStyle.Top };
        private readonly ProgressBar Progress = new ProgressBar { Dock = DockStyle.Bottom, Style = ProgressBarStyle.Marquee };

        public CTRL_LoadingSplash(Form form, eLoadingType loadingType) : this(form, loadingType, 0) { }

        // alignment: the caption's horizontal alignment (0 default, 1 near, 2 center, 3 far).
        public CTRL_LoadingSplash(Form form, eLoadingType loadingType, int alignment)
        {
            CaptionLabel.TextAlign = DescriptionLabel.TextAlign = alignment == 1 ? ContentAlignment.MiddleLeft : alignment == 3 ? ContentAlignment.MiddleRight : ContentAlignment.MiddleCenter;
            Size = new Size(320, 80);
            BorderStyle = BorderStyle.FixedSingle;
            Controls.AddRange(new Control[] { Progress, DescriptionLabel, CaptionLabel });
            Visible = false;
            form.Controls.Add(this);
        }

        public void Show(string caption, string description)
        {
            CaptionLabel.Text = caption;
            DescriptionLabel.Text = description;
            Location = new Point(System.Math.Max(0, (Parent.ClientSize.Width - Width) / 2), System.Math.Max(0, (Parent.ClientSize.Height - Height) / 2));
            Visible = true;
            BringToFront();
            Refresh();
        }

        public void SetDescription(string description)
        {
            DescriptionLabel.Text = description;
            Refresh();
        }

        public void SetProgressValue(int value)
        {
            Progress.Style = ProgressBarStyle.Continuous;
            Progress.Value = System.Math.Max(0, System.Math.Min(100, value));
            Refresh();
        }
    }
}

namespace LORVAVEX.PROCNASA.Controls
{
    public class CTRL_LoadingSplash : EVRERA.Controls.CTRL_LoadingSplash
    {
        public CTRL_LoadingSplash(Form form, eLoadingType loadingType) : base(form, loadingType) { }
        public CTRL_LoadingSplash(Form form, eLoadingType loadingType, int alignment) : base(form, loadingType, alignment) { }
    }
}
