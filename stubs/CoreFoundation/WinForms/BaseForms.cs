// Stand-in for the suite's base screens (LORVAVEX.MINETRA.WinForms): eBookGeneralRibbonForm (a
// screen with ribbon, client panel and status bar) and MinetraMainMenuRibbonMDIForm (a module's
// MDI main menu). The status bar shows the form name (FormNameBarStaticItem) and the program
// message (SetProgramMessage). bStart is True until the screen's first load has run; the screens
// use bEnableEvents to ignore their own events while busy.
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraBars;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;

namespace LORVAVEX.MINETRA.WinForms
{
    public class eBookGeneralRibbonForm : RibbonForm
    {
        private IContainer components = new Container();
        private readonly ToolStripStatusLabel m_FormNameLabel = new ToolStripStatusLabel();
        private readonly ToolStripStatusLabel m_MessageLabel = new ToolStripStatusLabel { Spring = true, TextAlign = System.Drawing.ContentAlignment.MiddleLeft };

        // A WithEvents field as VB sees it, so that the screens can handle RibbonControl's events.
        [AccessedThroughProperty("RibbonControl")]
        private RibbonControl _RibbonControl;

        protected internal virtual RibbonControl RibbonControl
        {
            get { return _RibbonControl; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _RibbonControl = value; }
        }

        protected internal PanelControl ClientPanel;
        protected internal ImageCollection GeneralSmallImageCollection;
        protected internal RepositoryItemProgressBar RepositoryItemProgressBar1;
        protected internal BarStaticItem FormNameBarStaticItem;
        protected internal bool bStart = true;
        protected internal bool bEnableEvents = true;

        public eBookGeneralRibbonForm()
        {
            RibbonControl = new RibbonControl();
            ClientPanel = new PanelControl { Dock = DockStyle.Fill };
            GeneralSmallImageCollection = new ImageCollection(components);
            RepositoryItemProgressBar1 = new RepositoryItemProgressBar();
            FormNameBarStaticItem = new BarStaticItem();
            StatusBar = new RibbonStatusBar { Ribbon = RibbonControl };
            StatusBar.Items.AddRange(new ToolStripItem[] { m_FormNameLabel, m_MessageLabel });
            Ribbon = RibbonControl;
            RibbonControl.Items.Add(FormNameBarStaticItem);
            RibbonControl.RepositoryItems.Add(RepositoryItemProgressBar1);
            Controls.Add(ClientPanel);
            Controls.Add(StatusBar);
            Controls.Add(RibbonControl);
        }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            m_FormNameLabel.Text = FormNameBarStaticItem.Caption;
        }

        public void SetProgramMessage(string Message)
        {
            m_FormNameLabel.Text = FormNameBarStaticItem.Caption;
            m_MessageLabel.Text = Message;
            StatusBar.Refresh();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) components.Dispose();
            base.Dispose(disposing);
        }
    }

    public class MinetraMainMenuRibbonMDIForm : RibbonForm
    {
        private IContainer components = new Container();
        private readonly ToolStripStatusLabel m_MessageLabel = new ToolStripStatusLabel { Spring = true, TextAlign = System.Drawing.ContentAlignment.MiddleLeft };

        [AccessedThroughProperty("RibbonControl")]
        private RibbonControl _RibbonControl;

        protected internal virtual RibbonControl RibbonControl
        {
            get { return _RibbonControl; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _RibbonControl = value; }
        }

        protected internal ApplicationMenu MainApplicationMenu;
        protected internal DefaultLookAndFeel MainDefaultLookAndFeel;
        protected internal ImageCollection LargeImage;
        protected internal ImageCollection SmallImageStatus;
        protected internal XtraMinetraToolBar XtraMinetraToolBar1;
        protected internal bool bEnableEvents = true;

        public MinetraMainMenuRibbonMDIForm()
        {
            IsMdiContainer = true;
            RibbonControl = new RibbonControl();
            MainApplicationMenu = new ApplicationMenu(components);
            MainDefaultLookAndFeel = new DefaultLookAndFeel(components);
            LargeImage = new ImageCollection(components);
            SmallImageStatus = new ImageCollection(components);
            XtraMinetraToolBar1 = new XtraMinetraToolBar();
            StatusBar = new RibbonStatusBar { Ribbon = RibbonControl };
            StatusBar.Items.Add(m_MessageLabel);
            Ribbon = RibbonControl;
            Controls.Add(XtraMinetraToolBar1);
            Controls.Add(StatusBar);
            Controls.Add(RibbonControl);
        }

        public void SetProgramMessage(string Message)
        {
            m_MessageLabel.Text = Message;
            StatusBar.Refresh();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) components.Dispose();
            base.Dispose(disposing);
        }
    }

    /// The suite's side toolbar of the main menu (no buttons of its own here).
    public class XtraMinetraToolBar : XtraUserControl
    {
    }
}
