// Stand-in for the DevExpress XtraSplashScreen and XtraWaitForm namespaces, written on Windows Forms:
// the splash screen manager shows an instance of its wait form type as a small top-most window.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraWaitForm
{
    public class WaitForm : XtraEditors.XtraForm
    {
        public WaitForm()
        {
            FormBorderStyle = FormBorderStyle.FixedSingle;
            StartPosition = FormStartPosition.CenterScreen;
            ShowInTaskbar = false;
            TopMost = true;
            ControlBox = false;
            Size = new Size(260, 80);
        }
        public virtual void SetCaption(string caption) { }
        public virtual void SetDescription(string description) { }
    }

    // The animated caption/description panel of a wait form.
    public class ProgressPanel : Control
    {
        string caption = "", description = "";
        public ProgressPanel() { Size = new Size(240, 50); }
        public string Caption { get => caption; set { caption = value ?? ""; Invalidate(); } }
        public string Description { get => description; set { description = value ?? ""; Invalidate(); } }
        /// <summary>
        /// Draws the caption and description as still text. DevExpress's ProgressPanel also shows
        /// an animated progress indicator, which this stub does not have.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            using (var bold = new Font(Font, FontStyle.Bold))
            {
                TextRenderer.DrawText(e.Graphics, caption, bold, new Point(8, 6), ForeColor);
                TextRenderer.DrawText(e.Graphics, description, Font, new Point(8, 8 + bold.Height), ForeColor);
            }
        }
    }
}

namespace DevExpress.XtraSplashScreen
{
    public enum ParentType { Form, UserControl }

    public class SplashScreenManager : Component
    {
        readonly Control parent;
        readonly Type waitFormType;
        XtraWaitForm.WaitForm form;

        /// <summary>
        /// useFadeIn and useFadeOut are ignored, so the form appears and closes at once. DevExpress
        /// fades the splash form in and out when these are set.
        /// </summary>
        public SplashScreenManager(Control parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut)
        {
            parent = parentForm;
            waitFormType = splashFormType;
        }
        public SplashScreenManager(Control parentControl, Type splashFormType, bool useFadeIn, bool useFadeOut, ParentType parentType)
            : this(parentControl, splashFormType, useFadeIn, useFadeOut) { }

        public bool IsSplashFormVisible => form != null && !form.IsDisposed && form.Visible;

        /// <summary>
        /// The form is created and shown on the calling thread, so it only repaints when that
        /// thread is free. DevExpress runs splash and wait forms on a separate thread.
        /// </summary>
        public void ShowWaitForm()
        {
            if (IsSplashFormVisible) throw new InvalidOperationException("The wait form is already shown.");
            form = (XtraWaitForm.WaitForm)Activator.CreateInstance(waitFormType);
            var owner = parent?.FindForm();
            if (owner != null && owner.Visible) { form.StartPosition = FormStartPosition.CenterParent; form.Show(owner); }
            else form.Show();
            form.Refresh();
        }

        public void SetWaitFormCaption(string caption) { if (IsSplashFormVisible) { form.SetCaption(caption); form.Refresh(); } }
        public void SetWaitFormDescription(string description) { if (IsSplashFormVisible) { form.SetDescription(description); form.Refresh(); } }

        public void CloseWaitForm()
        {
            if (form == null) return;
            form.Close();
            form.Dispose();
            form = null;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) CloseWaitForm();
            base.Dispose(disposing);
        }
    }
}
