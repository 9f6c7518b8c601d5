// Stand-in for the suite's small screen parts (LORVAVEX.MINETRA.WinForms): the wait form shown by
// the splash screen manager and a progress bar with an optional percentage.
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraWaitForm;

namespace LORVAVEX.MINETRA.WinForms
{
    public class WaitForm1 : WaitForm
    {
        private readonly ProgressPanel m_Panel = new ProgressPanel { Dock = DockStyle.Fill, Caption = "Por favor espere", Description = "Cargando..." };

        public WaitForm1()
        {
            Controls.Add(m_Panel);
        }

        public override void SetCaption(string caption)
        {
            m_Panel.Caption = caption;
        }

        public override void SetDescription(string description)
        {
            m_Panel.Description = description;
        }
    }

    public class XtraProgressControl : UserControl
    {
        private readonly ProgressBar m_Bar = new ProgressBar { Dock = DockStyle.Fill };
        private readonly Label m_Percentage = new Label { Dock = DockStyle.Bottom, TextAlign = ContentAlignment.MiddleCenter };
        private bool m_ShowPorcentage;

        public XtraProgressControl()
        {
            Controls.Add(m_Bar);
            Controls.Add(m_Percentage);
            m_Percentage.Visible = false;
        }

        public int MinValue { get { return m_Bar.Minimum; } set { m_Bar.Minimum = value; ShowValue(); } }
        public int MaxValue { get { return m_Bar.Maximum; } set { m_Bar.Maximum = value; ShowValue(); } }
        public int Value { get { return m_Bar.Value; } set { m_Bar.Value = value; ShowValue(); } }
        public int Step { get { return m_Bar.Step; } set { m_Bar.Step = value; } }
        public bool ShowPorcentage { get { return m_ShowPorcentage; } set { m_ShowPorcentage = value; m_Percentage.Visible = value; ShowValue(); } }

        public void Reset()
        {
            m_Bar.Value = m_Bar.Minimum;
            ShowValue();
        }

        /// Advances one Step (one when Step is 0).
        public void PerformStep()
        {
            m_Bar.Value = System.Math.Min(m_Bar.Maximum, m_Bar.Value + (m_Bar.Step == 0 ? 1 : m_Bar.Step));
            ShowValue();
        }

        private void ShowValue()
        {
            int range = m_Bar.Maximum - m_Bar.Minimum;
            m_Percentage.Text = range > 0 ? string.Format("{0}%", (m_Bar.Value - m_Bar.Minimum) * 100 / range) : "";
            Refresh();
        }
    }
}
