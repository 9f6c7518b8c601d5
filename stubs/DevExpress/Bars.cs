// Stand-in for the DevExpress XtraBars, XtraBars.Ribbon and XtraBars.Docking namespaces, written on Windows Forms:
// bar items raise ItemClick/EditValueChanged; the ribbon shows its pages as tabs, groups as boxes and items as buttons;
// a bar manager shows its bars as tool strips in its dock controls; a popup menu is a context menu.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    public enum BarItemVisibility { Always, Never, OnlyInCustomizing, OnlyInRuntime }
    public enum BarItemLinkAlignment { Default, Left, Right }
    [Flags] public enum BarLinkUserDefines { None = 0, Caption = 1, PaintStyle = 2, Glyph = 4, Width = 8 }
    public enum BarDockStyle { None, Left, Top, Right, Bottom, Standalone }
    [Flags] public enum BarCanDockStyle { None = 0, Floating = 1, Left = 2, Top = 4, Right = 8, Bottom = 16, Standalone = 32, All = 63 }

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item, BarItemLink link) { Item = item; Link = link; }
        public BarItem Item { get; }
        public BarItemLink Link { get; }
    }
    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    public class BarItemImageOptions
    {
        public Image Image { get; set; }
        public Image LargeImage { get; set; }
        public int ImageIndex { get; set; } = -1;
        public int LargeImageIndex { get; set; } = -1;
        public DefaultBoolean AllowGlyphSkinning { get; set; }
    }

    public class BarItem : Component
    {
        string caption = "";
        bool enabled = true;
        BarItemVisibility visibility;
        public string Name { get; set; } = "";
        public int Id { get; set; }
        public BarItemImageOptions ImageOptions { get; } = new BarItemImageOptions();
        public SuperToolTip SuperTip { get; set; }
        public RibbonItemStyles RibbonStyle { get; set; }
        public BarItemLinkAlignment Alignment { get; set; }
        public event ItemClickEventHandler ItemClick;
        // Tells the bars and ribbons that show this item to redraw it.
        internal event EventHandler Changed;

        public string Caption { get => caption; set { caption = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public bool Enabled { get => enabled; set { enabled = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public BarItemVisibility Visibility { get => visibility; set { visibility = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public int ImageIndex { get => ImageOptions.ImageIndex; set => ImageOptions.ImageIndex = value; }
        public int LargeImageIndex { get => ImageOptions.LargeImageIndex; set => ImageOptions.LargeImageIndex = value; }
        public Image Glyph { get => ImageOptions.Image; set => ImageOptions.Image = value; }
        public Image LargeGlyph { get => ImageOptions.LargeImage; set => ImageOptions.LargeImage = value; }
        internal bool Shown => Visibility == BarItemVisibility.Always || Visibility == BarItemVisibility.OnlyInRuntime;

        public void PerformClick() => OnClick(null);
        internal void OnClick(BarItemLink link) { if (Enabled) ItemClick?.Invoke(this, new ItemClickEventArgs(this, link)); }

        internal Image ImageFrom(object images, bool large)
        {
            var image = large ? ImageOptions.LargeImage ?? ImageOptions.Image : ImageOptions.Image;
            if (image == null && images is ImageCollection c) image = c.Images[large ? LargeImageIndex : ImageIndex];
            return image;
        }
    }

    public class BarButtonItem : BarItem { }
    public class BarStaticItem : BarItem { }

    public class BarSubItem : BarItem
    {
        public BarSubItem() { LinksPersistInfo = new LinksInfo(ItemLinks); }
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public LinksInfo LinksPersistInfo { get; }
    }

    public class BarEditItem : BarItem
    {
        object editValue;
        public RepositoryItem Edit { get; set; }
        public int EditWidth { get; set; } = 100;
        public event EventHandler EditValueChanged;
        public object EditValue
        {
            get => editValue;
            set { if (Equals(editValue, value)) return; editValue = value; EditValueChanged?.Invoke(this, EventArgs.Empty); }
        }
    }

    public class BarItemLink
    {
        internal BarItemLink(BarItem item) { Item = item; }
        public BarItem Item { get; }
        public string Caption { get; set; }
        public string DisplayCaption => string.IsNullOrEmpty(Caption) ? Item.Caption : Caption;
    }

    public class BarItemLinkCollection : List<BarItemLink>
    {
        public BarItemLink Add(BarItem item) { var link = new BarItemLink(item); base.Add(link); return link; }
    }

    public class LinkPersistInfo
    {
        public LinkPersistInfo(BarItem item) { Item = item; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string userCaption) { Item = item; UserDefine = userDefine; UserCaption = userCaption; }
        public BarItem Item { get; }
        public BarLinkUserDefines UserDefine { get; }
        public string UserCaption { get; }
    }

    // The designer's persisted links: adding them adds the item links.
    public class LinksInfo : List<LinkPersistInfo>
    {
        readonly BarItemLinkCollection links;
        internal LinksInfo(BarItemLinkCollection links) { this.links = links; }
        public new void AddRange(IEnumerable<LinkPersistInfo> infos)
        {
            foreach (var i in infos) { base.Add(i); links.Add(i.Item).Caption = i.UserDefine.HasFlag(BarLinkUserDefines.Caption) ? i.UserCaption : null; }
        }
    }

    public class BarItems : List<BarItem> { }

    // Builds WinForms menu items for links, kept in step with the items' captions and states.
    internal static class BarUI
    {
        internal static ToolStripItem MenuItem(BarItemLink link, object images)
        {
            ToolStripItem ui;
            if (link.Item is BarSubItem sub)
            {
                var m = new ToolStripMenuItem();
                foreach (var l in sub.ItemLinks) m.DropDownItems.Add(MenuItem(l, images));
                ui = m;
            }
            else if (link.Item is BarStaticItem) ui = new ToolStripLabel();
            else ui = new ToolStripMenuItem();
            void Sync() { ui.Text = link.DisplayCaption; ui.Enabled = link.Item.Enabled; ui.Visible = link.Item.Shown; ui.Image = link.Item.ImageFrom(images, false); }
            Sync();
            link.Item.Changed += (s, e) => Sync();
            ui.Click += (s, e) => link.Item.OnClick(link);
            return ui;
        }
    }

    public class PopupMenu : Component, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { } void ISupportInitialize.EndInit() { }
        public PopupMenu() { }
        public PopupMenu(IContainer container) { container?.Add(this); }
        public string Name { get; set; } = "";
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public RibbonControl Ribbon { get; set; }
    }

    public class BarOptions
    {
        public bool AllowQuickCustomization { get; set; } = true;
        public bool DrawDragBorder { get; set; } = true;
        public bool MultiLine { get; set; }
        public bool UseWholeRow { get; set; }
    }

    public class Bar
    {
        public Bar() { LinksPersistInfo = new LinksInfo(ItemLinks); }
        public string BarName { get; set; } = "";
        public string Text { get; set; } = "";
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public BarDockStyle DockStyle { get; set; }
        public BarCanDockStyle CanDockStyle { get; set; } = BarCanDockStyle.All;
        public BarOptions OptionsBar { get; } = new BarOptions();
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public LinksInfo LinksPersistInfo { get; }
    }

    public class Bars : List<Bar> { }

    public class BarDockControl : Panel
    {
        public BarDockControl() { AutoSize = true; }
    }

    public class BarManager : Component, ISupportInitialize
    {
        public BarManager() { }
        public BarManager(IContainer container) { container?.Add(this); }
        public Bars Bars { get; } = new Bars();
        public List<BarDockControl> DockControls { get; } = new List<BarDockControl>();
        public BarItems Items { get; } = new BarItems();
        public Control Form { get; set; }
        public object Images { get; set; }
        public Bar MainMenu { get; set; }
        public Bar StatusBar { get; set; }
        public int MaxItemId { get; set; }
        public void BeginInit() { }

        // Shows each bar as a tool strip in the dock control on its side.
        public void EndInit()
        {
            // A bar whose DockStyle matches no dock control is not shown in this stub. That
            // includes a floating bar, which DevExpress shows in its own window.
            foreach (var bar in Bars)
            {
                var dock = DockControls.FirstOrDefault(d => d.Dock.ToString() == bar.DockStyle.ToString());
                if (dock == null) continue;
                var strip = new ToolStrip { Dock = DockStyle.Fill, GripStyle = ToolStripGripStyle.Hidden, Text = bar.Text };
                foreach (var link in bar.ItemLinks) strip.Items.Add(BarUI.MenuItem(link, Images));
                dock.Controls.Add(strip);
            }
        }
    }
}

namespace DevExpress.XtraBars.Ribbon
{
    public enum RibbonItemStyles { Default, Large, SmallWithText, SmallWithoutText, All }

    public class RibbonPageGroup : Component
    {
        bool visible = true;
        internal event EventHandler Changed;
        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public bool Visible { get => visible; set { visible = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public bool AllowTextClipping { get; set; } = true;
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
    }

    public class RibbonPage : Component
    {
        public RibbonPage() { }
        public RibbonPage(string text) { Text = text; }
        bool visible = true;
        internal event EventHandler Changed;
        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public bool Visible { get => visible; set { visible = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public List<RibbonPageGroup> Groups { get; } = new List<RibbonPageGroup>();
    }

    public class RibbonQuickAccessToolbar
    {
        public bool ShowCustomizeItem { get; set; } = true;
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
    }

    public class RibbonApplicationButtonImageOptions
    {
        public Image Image { get; set; }
    }

    // The ribbon: its visible pages are tabs; each group is a box of buttons, one per item link.
    public class RibbonControl : Control, ISupportInitialize
    {
        readonly TabControl tabs = new TabControl { Dock = DockStyle.Fill };
        MenuStrip appMenu;
        public RibbonControl()
        {
            Dock = DockStyle.Top;
            Height = 130;
            Controls.Add(tabs);
        }
        public List<RibbonPage> Pages { get; } = new List<RibbonPage>();
        public BarItems Items { get; } = new BarItems();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public object Images { get; set; }
        public object LargeImages { get; set; }
        public int MaxItemId { get; set; }
        public BarButtonItem ExpandCollapseItem { get; } = new BarButtonItem();
        public BarEditItem SearchEditItem { get; } = new BarEditItem();
        public RibbonQuickAccessToolbar Toolbar { get; } = new RibbonQuickAccessToolbar();
        public RibbonApplicationButtonImageOptions ApplicationButtonImageOptions { get; } = new RibbonApplicationButtonImageOptions();
        public object ApplicationButtonDropDownControl { get; set; }
        public void BeginInit() { }
        public void EndInit() { if (IsHandleCreated) Rebuild(); }
        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); Rebuild(); }

        /// <summary>
        /// The quick access Toolbar's item links are never drawn in this stub, unlike DevExpress,
        /// whose ribbon shows them.
        /// </summary>
        public void Rebuild()
        {
            tabs.TabPages.Clear();
            appMenu?.Dispose();
            appMenu = null;
            if (ApplicationButtonDropDownControl is PopupMenu menu && menu.ItemLinks.Count > 0)
            {
                appMenu = new MenuStrip { Dock = DockStyle.Top };
                // The application menu becomes an ordinary top menu item here, whereas DevExpress
                // opens it from the ribbon's application button.
                var root = new ToolStripMenuItem("Menú") { Image = ApplicationButtonImageOptions.Image };
                foreach (var link in menu.ItemLinks) root.DropDownItems.Add(BarUI.MenuItem(link, Images));
                appMenu.Items.Add(root);
                Controls.Add(appMenu);
            }
            foreach (var page in Pages)
            {
                page.Changed -= PartChanged; page.Changed += PartChanged;
                foreach (var group in page.Groups) { group.Changed -= PartChanged; group.Changed += PartChanged; }
            }
            foreach (var page in Pages.Where(p => p.Visible))
            {
                var tab = new TabPage(page.Text) { Tag = page };
                var flow = new FlowLayoutPanel { Dock = DockStyle.Fill, WrapContents = false, AutoScroll = true };
                foreach (var group in page.Groups.Where(g => g.Visible))
                {
                    var box = new Panel { Height = GroupHeight + 20, BorderStyle = BorderStyle.FixedSingle, Margin = new Padding(2) };
                    int x = 2;
                    foreach (var link in group.ItemLinks)
                    {
                        var c = ItemControl(link);
                        c.Location = new Point(x, 2);
                        box.Controls.Add(c);
                        if (c.Visible) x += c.Width + 2;
                    }
                    box.Controls.Add(new Label { Text = group.Text, Dock = DockStyle.Bottom, Height = 18, TextAlign = ContentAlignment.MiddleCenter });
                    box.Width = Math.Max(x + 2, TextRenderer.MeasureText(group.Text, Font).Width + 10);
                    flow.Controls.Add(box);
                }
                tab.Controls.Add(flow);
                tabs.TabPages.Add(tab);
            }
            Height = (appMenu?.Height ?? 0) + GroupHeight + 72;
        }

        const int GroupHeight = 66;

        // A page or group shown or hidden at run time redraws the ribbon.
        void PartChanged(object sender, EventArgs e) { if (IsHandleCreated) BeginInvoke((Action)Rebuild); }

        Control ItemControl(BarItemLink link)
        {
            var item = link.Item;
            if (item is BarEditItem edit)
            {
                var panel = new FlowLayoutPanel { Size = new Size(edit.EditWidth + 6, GroupHeight), FlowDirection = FlowDirection.TopDown };
                panel.Controls.Add(new Label { Text = item.Caption, AutoSize = true });
                Control editor;
                if (edit.Edit is RepositoryItemComboBox combo)
                {
                    var box = new ComboBox { Width = edit.EditWidth, DropDownStyle = ComboBoxStyle.DropDownList };
                    bool filling = false;
                    void Fill()
                    {
                        filling = true;
                        box.Items.Clear();
                        foreach (var i in combo.Items) box.Items.Add(i);
                        box.SelectedItem = edit.EditValue;
                        filling = false;
                    }
                    Fill();
                    combo.Items.Changed += (s, e) => Fill();
                    box.SelectedIndexChanged += (s, e) => { if (!filling) edit.EditValue = box.SelectedItem; };
                    edit.EditValueChanged += (s, e) => { if (!Equals(box.SelectedItem, edit.EditValue)) Fill(); };
                    editor = box;
                }
                else
                {
                    var box = new TextBox { Width = edit.EditWidth, Text = Convert.ToString(edit.EditValue) };
                    box.TextChanged += (s, e) => edit.EditValue = box.Text;
                    editor = box;
                }
                panel.Controls.Add(editor);
                panel.Enabled = item.Enabled; panel.Visible = item.Shown;
                item.Changed += (s, e) => { panel.Enabled = item.Enabled; panel.Visible = item.Shown; };
                return panel;
            }
            bool large = item.RibbonStyle == RibbonItemStyles.Large || item.LargeImageIndex >= 0 || item.ImageOptions.LargeImage != null;
            var button = new Button
            {
                TextImageRelation = large ? TextImageRelation.ImageAboveText : TextImageRelation.ImageBeforeText,
                Size = new Size(Math.Max(64, TextRenderer.MeasureText(link.DisplayCaption, Font).Width + 14), GroupHeight)
            };
            void Sync()
            {
                button.Text = link.DisplayCaption; button.Enabled = item.Enabled; button.Visible = item.Shown;
                button.Image = item.ImageFrom(large ? LargeImages : Images, large);
            }
            Sync();
            item.Changed += (s, e) => Sync();
            if (item.SuperTip != null) new ToolTip().SetToolTip(button, item.SuperTip.ToString());
            if (item is BarSubItem sub)
                button.Click += (s, e) =>
                {
                    var menu = new ContextMenuStrip();
                    foreach (var l in sub.ItemLinks) menu.Items.Add(BarUI.MenuItem(l, Images));
                    menu.Show(button, new Point(0, button.Height));
                };
            else button.Click += (s, e) => item.OnClick(link);
            return button;
        }
    }

    public class ApplicationMenu : PopupMenu
    {
        public ApplicationMenu() { }
        public ApplicationMenu(IContainer container) : base(container) { }
    }

    public class RibbonStatusBar : StatusStrip
    {
        public RibbonControl Ribbon { get; set; }
        /// <summary>
        /// These links are never turned into controls in this stub, so the status strip stays
        /// empty, unlike DevExpress, which shows the status bar's item links.
        /// </summary>
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
    }

    public class RibbonForm : XtraEditors.XtraForm
    {
        public RibbonControl Ribbon { get; set; }
        public RibbonStatusBar StatusBar { get; set; }
    }
}

namespace DevExpress.XtraBars.Docking
{
    public enum DockingStyle { Float, Top, Left, Bottom, Right, Fill }

    public class ControlContainer : Panel { }

    public class DockPanel : Panel
    {
        public Guid ID { get; set; }
        public Size OriginalSize { get; set; }
        public new DockingStyle Dock
        {
            // Float only sets DockStyle.None here, so the panel stays in its parent, whereas a
            // floating DevExpress dock panel moves to a floating window of its own.
            get => base.Dock == DockStyle.None ? DockingStyle.Float : (DockingStyle)Enum.Parse(typeof(DockingStyle), base.Dock.ToString());
            set => base.Dock = value == DockingStyle.Float ? DockStyle.None : (DockStyle)Enum.Parse(typeof(DockStyle), value.ToString());
        }
    }
}
