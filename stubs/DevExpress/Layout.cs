// Stand-in for the DevExpress XtraLayout namespaces, written on Windows Forms: the layout control places each
// item's control at the item's designed bounds, with the item's caption at its left.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraLayout.Utils;

namespace DevExpress.XtraLayout.Utils
{
    public enum LayoutVisibility { Always, Never, OnlyInCustomization, OnlyInRuntime }
}

namespace DevExpress.XtraLayout
{
    public class BaseLayoutItem : Component, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { } void ISupportInitialize.EndInit() { }
        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public string CustomizationFormText { get; set; } = "";
        public bool TextVisible { get; set; } = true;
        public Size TextSize { get; set; }
        public Point Location { get; set; }
        public Size Size { get; set; }
        public bool AllowHotTrack { get; set; } = true;
        public AppearanceObject AppearanceItemCaption { get; } = new AppearanceObject();
        internal LayoutControl Owner;
        LayoutVisibility visibility;
        public LayoutVisibility Visibility
        {
            get => visibility;
            set { visibility = value; Owner?.PerformLayout(); Owner?.Invalidate(); }
        }
        internal bool Shown => Visibility == LayoutVisibility.Always || Visibility == LayoutVisibility.OnlyInRuntime;
    }

    public class LayoutControlItem : BaseLayoutItem
    {
        public Control Control { get; set; }
        /// <summary>
        /// ControlAlignment is stored but never read; OnLayout always places the control at the
        /// item's top left, while DevExpress aligns the control inside the item by this value.
        /// </summary>
        public ContentAlignment ControlAlignment { get; set; }
    }

    public class EmptySpaceItem : BaseLayoutItem { }

    public class SimpleLabelItem : BaseLayoutItem { }

    public class LayoutControlGroup : BaseLayoutItem
    {
        public List<BaseLayoutItem> Items { get; } = new List<BaseLayoutItem>();
        /// <summary>
        /// GroupBordersVisible is stored but never read, and OnPaint skips every group. In
        /// DevExpress, a group with visible borders draws its frame and caption.
        /// </summary>
        public bool GroupBordersVisible { get; set; } = true;
        public DefaultBoolean EnableIndentsWithoutBorders { get; set; }
    }

    public class OptionsCustomizationForm
    {
        public Rectangle DesignTimeCustomizationFormPositionAndSize { get; set; }
    }

    public class OptionsView
    {
        public bool UseDefaultDragAndDropRendering { get; set; } = true;
    }

    public class LayoutControl : Panel, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { } void ISupportInitialize.EndInit() { }
        LayoutControlGroup root;
        public LayoutControl() { AutoScroll = true; }
        public OptionsCustomizationForm OptionsCustomizationForm { get; } = new OptionsCustomizationForm();
        public OptionsView OptionsView { get; } = new OptionsView();
        public LayoutControlGroup Root { get => root; set { root = value; PerformLayout(); } }

        static Rectangle Bounds(BaseLayoutItem item, Point offset) => new Rectangle(offset.X + item.Location.X, offset.Y + item.Location.Y, item.Size.Width, item.Size.Height);

        void Walk(LayoutControlGroup group, Point offset, Action<BaseLayoutItem, Rectangle> action)
        {
            if (group == null) return;
            foreach (var item in group.Items)
            {
                item.Owner = this;
                var bounds = Bounds(item, offset);
                if (item is LayoutControlGroup g) Walk(g, bounds.Location, action);
                action(item, bounds);
            }
        }

        // A caption takes the item's TextSize width on its left (when shown).
        static int CaptionWidth(BaseLayoutItem item) => item.TextVisible && !string.IsNullOrEmpty(item.Text) ? Math.Max(item.TextSize.Width, 0) + 5 : 0;

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            Walk(root, Point.Empty, (item, bounds) =>
            {
                if (!(item is LayoutControlItem li) || li.Control == null) return;
                li.Control.Visible = item.Shown;
                int text = CaptionWidth(item);
                li.Control.Bounds = new Rectangle(bounds.X + text + 2, bounds.Y + 2, Math.Max(bounds.Width - text - 4, 1), Math.Max(Math.Min(bounds.Height - 4, li.Control.Height), 1));
            });
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Walk(root, Point.Empty, (item, bounds) =>
            {
                if (!item.Shown || item is LayoutControlGroup) return;
                if (item is SimpleLabelItem || CaptionWidth(item) > 0)
                {
                    var font = item.AppearanceItemCaption.Options.UseFont && item.AppearanceItemCaption.Font != null ? item.AppearanceItemCaption.Font : Font;
                    var color = item.AppearanceItemCaption.Options.UseForeColor ? item.AppearanceItemCaption.ForeColor : ForeColor;
                    var area = item is SimpleLabelItem ? bounds : new Rectangle(bounds.X + 2, bounds.Y + 4, CaptionWidth(item), bounds.Height - 4);
                    if (item.AppearanceItemCaption.Options.UseBackColor) using (var b = new SolidBrush(item.AppearanceItemCaption.BackColor)) e.Graphics.FillRectangle(b, area);
                    TextRenderer.DrawText(e.Graphics, item.Text, font, area, color, TextFormatFlags.Left | TextFormatFlags.WordBreak);
                }
            });
        }
    }
}
