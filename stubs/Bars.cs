// Stand-in for the UI library's bars and ribbon (DevExpress.XtraBars and .Ribbon): the ribbon shows
// as tab pages of tool strips, the status bar as a status strip; items raise their events when used.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars {
    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);
    public class ItemClickEventArgs : EventArgs {
        public ItemClickEventArgs(BarItem item, BarItemLink link) { Item = item; Link = link; }
        public BarItem Item { get; private set; }
        public BarItemLink Link { get; private set; }
    }
    public class BarItemLink {
        public BarItemLink(BarItem item) { Item = item; }
        public BarItem Item { get; private set; }
        public string Caption { get { return Item.Caption; } }
    }
    public delegate void HighlightedLinkChangedEventHandler(object sender, HighlightedLinkChangedEventArgs e);
    public class HighlightedLinkChangedEventArgs : EventArgs {
        public HighlightedLinkChangedEventArgs(BarItemLink link) { Link = link; }
        public BarItemLink Link { get; private set; }
    }
    public class BarItemLinkCollection {
        readonly Action<BarItem> add;
        internal BarItemLinkCollection(Action<BarItem> add) { this.add = add; }
        public void Add(BarItem item) { add(item); }
        public void AddRange(BarItem[] items) { foreach(BarItem item in items) add(item); }
    }

    /// <summary>
    /// In this stub every link becomes a WinForms ToolStripItem and Hint only sets its tool tip,
    /// unlike the library, which draws bar links itself.
    /// </summary>
    public abstract class BarItem : Component {
        string caption = string.Empty;
        bool enabled = true;
        protected readonly List<ToolStripItem> Views = new List<ToolStripItem>();
        internal RibbonControl Ribbon;
        public string Name { get; set; }
        public int Id { get; set; }
        public string Hint { get; set; }
        public string Caption {
            get { return caption; }
            set { caption = value ?? string.Empty; foreach(ToolStripItem view in Views) UpdateText(view); }
        }
        public bool Enabled {
            get { return enabled; }
            set { enabled = value; foreach(ToolStripItem view in Views) view.Enabled = value; }
        }
        public event ItemClickEventHandler ItemClick;
        public void PerformClick() { OnClick(new BarItemLink(this)); }
        protected internal virtual void OnClick(BarItemLink link) {
            if(ItemClick != null) ItemClick(this, new ItemClickEventArgs(this, link));
        }
        protected virtual void UpdateText(ToolStripItem view) { view.Text = caption; }
        protected abstract ToolStripItem CreateView(BarItemLink link);
        internal ToolStripItem CreateLink() {
            BarItemLink link = new BarItemLink(this);
            ToolStripItem view = CreateView(link);
            view.Enabled = enabled;
            view.ToolTipText = Hint;
            view.MouseEnter += delegate { if(Ribbon != null) Ribbon.OnHighlightedLinkChanged(link); };
            Views.Add(view);
            UpdateText(view);
            return view;
        }
    }
    public class BarButtonItem : BarItem {
        protected override ToolStripItem CreateView(BarItemLink link) {
            ToolStripButton button = new ToolStripButton();
            button.Click += delegate { OnClick(link); };
            return button;
        }
    }
    public class BarButtonGroup : BarButtonItem { }
    public class BarStaticItem : BarItem {
        protected override ToolStripItem CreateView(BarItemLink link) { return new ToolStripStatusLabel(); }
    }
    public class BarCheckItem : BarItem {
        bool isChecked;
        public event ItemClickEventHandler CheckedChanged;
        public bool Checked {
            get { return isChecked; }
            set {
                if(isChecked == value) return;
                isChecked = value;
                foreach(ToolStripItem view in Views) ((ToolStripButton)view).Checked = value;
                if(CheckedChanged != null) CheckedChanged(this, new ItemClickEventArgs(this, null));
            }
        }
        protected override ToolStripItem CreateView(BarItemLink link) {
            ToolStripButton button = new ToolStripButton();
            button.Checked = isChecked;
            button.Click += delegate { Checked = !Checked; OnClick(link); };
            return button;
        }
    }
    public class BarEditItem : BarItem {
        object editValue;
        bool updating;
        readonly List<Control> editors = new List<Control>();
        public RepositoryItem Edit { get; set; }
        public int Width { get; set; }
        public event EventHandler EditValueChanged;
        public object EditValue {
            get { return editValue; }
            set {
                editValue = value;
                updating = true;
                try { foreach(Control editor in editors) Edit.SetValue(editor, value); }
                finally { updating = false; }
                if(EditValueChanged != null) EditValueChanged(this, EventArgs.Empty);
            }
        }
        protected override void UpdateText(ToolStripItem view) {
            Control panel = ((ToolStripControlHost)view).Control;
            panel.Controls[0].Text = Caption;
            panel.Size = panel.GetPreferredSize(Size.Empty);
        }
        protected override ToolStripItem CreateView(BarItemLink link) {
            Control editor = Edit.CreateEditor();
            if(Width > 0) editor.Width = Width;
            editors.Add(editor);
            if(editValue != null) Edit.SetValue(editor, editValue);
            Edit.HookChanged(editor, delegate {
                if(!updating) EditValue = Edit.GetValue(editor);
            });
            FlowLayoutPanel panel = new FlowLayoutPanel();
            panel.AutoSize = true;
            panel.WrapContents = false;
            Label label = new Label();
            label.AutoSize = true;
            label.Anchor = AnchorStyles.Left;
            panel.Controls.Add(label);
            panel.Controls.Add(editor);
            label.SizeChanged += delegate { panel.Size = panel.GetPreferredSize(Size.Empty); };
            panel.Size = panel.GetPreferredSize(Size.Empty);
            return new ToolStripControlHost(panel);
        }
    }
    public class RibbonGalleryBarItem : BarItem {
        readonly RibbonGallery gallery = new RibbonGallery();
        public RibbonGallery Gallery { get { return gallery; } }
        public event GalleryItemClickEventHandler GalleryItemClick;
        public void PerformGalleryItemClick(GalleryItem item) {
            if(GalleryItemClick != null) GalleryItemClick(this, new GalleryItemClickEventArgs(item));
        }
        protected override ToolStripItem CreateView(BarItemLink link) {
            ToolStripDropDownButton button = new ToolStripDropDownButton();
            button.DropDownOpening += delegate {
                button.DropDownItems.Clear();
                foreach(GalleryItemGroup group in gallery.Groups)
                    foreach(GalleryItem item in group.Items) {
                        GalleryItem current = item;
                        button.DropDownItems.Add(item.Caption, null, delegate { PerformGalleryItemClick(current); });
                    }
            };
            button.DropDownItems.Add(string.Empty);
            return button;
        }
    }
    /// <summary>
    /// This stub has no items and cannot be shown, unlike the library's PopupMenu, which holds item
    /// links and pops up as a menu.
    /// </summary>
    public class PopupMenu : Component { }
}

namespace DevExpress.XtraBars.Ribbon {
    public delegate void GalleryItemClickEventHandler(object sender, GalleryItemClickEventArgs e);
    public class GalleryItemClickEventArgs : EventArgs {
        public GalleryItemClickEventArgs(GalleryItem item) { Item = item; }
        public GalleryItem Item { get; private set; }
    }
    public class GalleryFilterMenuClickEventArgs : EventArgs { }
    public class RibbonPageGroupEventArgs : EventArgs { }
    public class GalleryItem {
        public GalleryItem(string caption) { Caption = caption; }
        public string Caption { get; set; }
        public bool Checked { get; set; }
    }
    public class GalleryItemGroup {
        readonly List<GalleryItem> items = new List<GalleryItem>();
        public List<GalleryItem> Items { get { return items; } }
    }
    public class RibbonGallery {
        readonly List<GalleryItemGroup> groups = new List<GalleryItemGroup>();
        public List<GalleryItemGroup> Groups { get { return groups; } }
    }
    public enum RibbonControlStyle { Default, Office2007, Office2010, MacOffice }

    /// <summary>
    /// Ribbon and StatusBar are only stored here and are never placed on the form, whereas the
    /// library's RibbonForm hosts its ribbon and status bar.
    /// </summary>
    public class RibbonForm : DevExpress.XtraEditors.XtraForm {
        public RibbonControl Ribbon { get; set; }
        public RibbonStatusBar StatusBar { get; set; }
    }
    public class RibbonControl : TabControl {
        readonly List<BarItem> items = new List<BarItem>();
        readonly BarItemLinkCollection itemsAdder;
        public RibbonControl() {
            Dock = DockStyle.Top;
            Height = 96;
            itemsAdder = new BarItemLinkCollection(item => { item.Ribbon = this; items.Add(item); });
        }
        public BarItemLinkCollection Items { get { return itemsAdder; } }
        public TabPageCollection Pages { get { return TabPages; } }
        /// <summary>
        /// This stub only stores RibbonStyle and redraws nothing, whereas the library restyles the
        /// ribbon when it changes.
        /// </summary>
        public RibbonControlStyle RibbonStyle { get; set; }
        public event HighlightedLinkChangedEventHandler HighlightedLinkChanged;
        internal void OnHighlightedLinkChanged(BarItemLink link) {
            if(HighlightedLinkChanged != null) HighlightedLinkChanged(this, new HighlightedLinkChangedEventArgs(link));
        }
    }
    public class RibbonPage : TabPage {
        readonly FlowLayoutPanel panel = new FlowLayoutPanel();
        readonly List<RibbonPageGroup> groups = new List<RibbonPageGroup>();
        public RibbonPage() {
            panel.Dock = DockStyle.Fill;
            Controls.Add(panel);
        }
        public RibbonPageGroupCollection Groups { get { return new RibbonPageGroupCollection(this); } }
        public class RibbonPageGroupCollection {
            readonly RibbonPage page;
            internal RibbonPageGroupCollection(RibbonPage page) { this.page = page; }
            public void Add(RibbonPageGroup group) { page.groups.Add(group); page.panel.Controls.Add(group); }
            public int Count { get { return page.groups.Count; } }
        }
    }
    public class RibbonPageGroup : ToolStrip {
        readonly ToolStripLabel captionLabel = new ToolStripLabel();
        public RibbonPageGroup() {
            GripStyle = ToolStripGripStyle.Hidden;
            Dock = DockStyle.None;
            AutoSize = true;
            captionLabel.Font = new Font(Font, FontStyle.Bold);
            Items.Add(captionLabel);
            ItemLinks = new BarItemLinkCollection(item => Items.Add(item.CreateLink()));
        }
        public BarItemLinkCollection ItemLinks { get; private set; }
        protected override void OnTextChanged(EventArgs e) {
            captionLabel.Text = Text;
            base.OnTextChanged(e);
        }
    }
    public class RibbonStatusBar : StatusStrip {
        public RibbonStatusBar() { ItemLinks = new BarItemLinkCollection(item => Items.Add(item.CreateLink())); }
        public BarItemLinkCollection ItemLinks { get; private set; }
        /// <summary>
        /// This stub only stores Ribbon and does not tie the status bar to that ribbon, as the
        /// library does.
        /// </summary>
        public RibbonControl Ribbon { get; set; }
    }
}
