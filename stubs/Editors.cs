// Stand-in for the UI library's editors and helpers (DevExpress.XtraEditors, .Repository, .Utils,
// .Utils.Text, .Utils.Serializing, .XtraTab, .XtraTreeList.Nodes, .LookAndFeel, .Skins): thin
// subclasses of the WinForms controls.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.Utils {
    /// <summary>
    /// This stub holds no images, unlike the library's ImageCollection, which keeps a list of
    /// images.
    /// </summary>
    public class ImageCollection : Component { }
    /// <summary>
    /// This stub has no members and controls no tool tips, unlike the library's controller.
    /// </summary>
    public class ToolTipController : Component { }
}
namespace DevExpress.Utils.Serializing {
    [AttributeUsage(AttributeTargets.Property)]
    public class XtraSerializablePropertyAttribute : Attribute { }
}
namespace DevExpress.Utils.Text {
    public static class TextUtils {
        public static Size GetStringSize(Graphics g, string text, Font font) {
            SizeF size = g.MeasureString(text, font, PointF.Empty, StringFormat.GenericTypographic);
            return new Size((int)Math.Ceiling(size.Width), (int)Math.Ceiling(size.Height));
        }
    }
    public static class UnderlineTextPositionCalculator {
        // Distance in pixels from the top of a line to just below the font's baseline.
        public static int CalculateUnderlinePosition(Graphics g, Font font) {
            FontFamily family = font.FontFamily;
            float ascent = font.SizeInPoints * family.GetCellAscent(font.Style) / family.GetEmHeight(font.Style);
            return (int)Math.Ceiling(ascent * g.DpiY / 72f) + 1;
        }
    }
}
namespace DevExpress.XtraTreeList.Nodes {
    public class TreeListNode { }
}
namespace DevExpress.XtraTab {
    public class XtraTabControl : TabControl { }
    public class XtraTabPage : TabPage { }
}
namespace DevExpress.LookAndFeel {
    public class UserLookAndFeel {
        static readonly UserLookAndFeel defaultLookAndFeel = new UserLookAndFeel();
        public static UserLookAndFeel Default { get { return defaultLookAndFeel; } }
        public string SkinName { get; private set; }
        /// <summary>
        /// This stub only records the name and repaints nothing, whereas the library applies the
        /// skin to its controls.
        /// </summary>
        public void SetSkinStyle(string skinName) { SkinName = skinName; }
    }
}
namespace DevExpress.Skins {
    public class SkinContainer {
        public SkinContainer(string skinName) { SkinName = skinName; }
        public string SkinName { get; private set; }
    }
    public class SkinManager {
        static readonly SkinManager defaultManager = new SkinManager();
        readonly List<SkinContainer> skins = new List<SkinContainer>();
        SkinManager() {
            // The skin list here is a fixed set of six names, while the library lists the skins
            // registered with it.
            foreach(string name in new[] { "Blue", "Black", "Caramel", "Coffee", "Lilian", "Silver" }) skins.Add(new SkinContainer(name));
        }
        public static SkinManager Default { get { return defaultManager; } }
        public List<SkinContainer> Skins { get { return skins; } }
    }
}
namespace DevExpress.XtraEditors {
    public class XtraForm : Form { }
    public static class XtraMessageBox {
        /// <summary>
        /// These overloads show the standard WinForms message box, not the library's own skinned
        /// message form.
        /// </summary>
        public static DialogResult Show(string text) { return MessageBox.Show(text); }
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) {
            return MessageBox.Show(text, caption, buttons, icon);
        }
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton) {
            return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton);
        }
    }
    public enum LineLocation { Default, Top, Bottom, Left, Right, Center }
    public class LabelControl : Label {
        public LineLocation LineLocation { get; set; }
        public bool LineVisible { get; set; }
        protected override void OnPaint(PaintEventArgs e) {
            base.OnPaint(e);
            // Only a bottom line is drawn here, while the library's LabelControl also draws lines
            // at its other line locations.
            if(LineVisible && LineLocation == LineLocation.Bottom)
                e.Graphics.DrawLine(SystemPens.ControlDark, 0, Height - 1, Width, Height - 1);
        }
    }
    public class TextEdit : TextBox {
        RepositoryItemTextEdit properties;
        public TextEdit() { properties = CreateProperties(); }
        protected virtual RepositoryItemTextEdit CreateProperties() { return new RepositoryItemTextEdit(this); }
        public RepositoryItemTextEdit Properties { get { return properties; } }
        /// <summary>
        /// EditValue here is just Text, so setting 5 reads back as the string "5". The library's
        /// TextEdit keeps the edit value apart from its text.
        /// </summary>
        public object EditValue { get { return Text; } set { Text = Convert.ToString(value); } }
    }
    public class MemoEdit : TextEdit {
        public MemoEdit() { Multiline = true; }
        protected override RepositoryItemTextEdit CreateProperties() { return new RepositoryItemMemoEdit(this); }
        public new RepositoryItemMemoEdit Properties { get { return (RepositoryItemMemoEdit)base.Properties; } }
    }
    public class SplitContainerControl : SplitContainer { }
    public class SplitGroupPanelCollapsedEventArgs : EventArgs { }
}
namespace DevExpress.XtraEditors.Repository {
    // An editor kind: makes the control that a bar edit item shows, and reads and writes its value.
    public abstract class RepositoryItem : Component, ISupportInitialize {
        public void BeginInit() { }
        public void EndInit() { }
        protected internal abstract Control CreateEditor();
        protected internal abstract object GetValue(Control editor);
        protected internal abstract void SetValue(Control editor, object value);
        protected internal abstract void HookChanged(Control editor, EventHandler handler);
    }
    public class RepositoryItemTextEdit : RepositoryItem {
        readonly TextBox owner;
        public RepositoryItemTextEdit() { }
        public RepositoryItemTextEdit(TextBox owner) { this.owner = owner; }
        protected TextBox Owner { get { return owner; } }
        /// <summary>
        /// This stub only stores AutoHeight and never resizes the editor, unlike the library.
        /// </summary>
        public bool AutoHeight { get; set; }
        public bool ReadOnly { get { return owner.ReadOnly; } set { owner.ReadOnly = value; } }
        protected internal override Control CreateEditor() { return new TextBox(); }
        protected internal override object GetValue(Control editor) { return editor.Text; }
        protected internal override void SetValue(Control editor, object value) { editor.Text = Convert.ToString(value); }
        protected internal override void HookChanged(Control editor, EventHandler handler) { editor.TextChanged += handler; }
    }
    public class RepositoryItemMemoEdit : RepositoryItemTextEdit {
        public RepositoryItemMemoEdit(TextBox owner) : base(owner) { }
        public ScrollBars ScrollBars { get { return Owner.ScrollBars; } set { Owner.ScrollBars = value; } }
        public bool WordWrap { get { return Owner.WordWrap; } set { Owner.WordWrap = value; } }
    }
    public class RepositoryItemComboBox : RepositoryItem {
        readonly List<object> items = new List<object>();
        public List<object> Items { get { return items; } }
        public event EventHandler SelectedIndexChanged;
        protected internal override Control CreateEditor() {
            ComboBox box = new ComboBox();
            box.DropDownStyle = ComboBoxStyle.DropDownList;
            box.Items.AddRange(items.ToArray());
            box.SelectedIndexChanged += delegate(object sender, EventArgs e) { if(SelectedIndexChanged != null) SelectedIndexChanged(sender, e); };
            return box;
        }
        protected internal override object GetValue(Control editor) { return ((ComboBox)editor).SelectedItem; }
        protected internal override void SetValue(Control editor, object value) { ((ComboBox)editor).SelectedItem = value; }
        protected internal override void HookChanged(Control editor, EventHandler handler) { ((ComboBox)editor).SelectedIndexChanged += handler; }
    }
    public class RepositoryItemImageComboBox : RepositoryItemComboBox { }
    public class RepositoryItemRadioGroup : RepositoryItemComboBox { }
    public class RepositoryItemFontEdit : RepositoryItemComboBox { }
    public class RepositoryItemSpinEdit : RepositoryItem {
        protected internal override Control CreateEditor() { return new NumericUpDown(); }
        protected internal override object GetValue(Control editor) { return ((NumericUpDown)editor).Value; }
        protected internal override void SetValue(Control editor, object value) { ((NumericUpDown)editor).Value = Convert.ToDecimal(value); }
        protected internal override void HookChanged(Control editor, EventHandler handler) { ((NumericUpDown)editor).ValueChanged += handler; }
    }
    public class RepositoryItemCheckEdit : RepositoryItem {
        protected internal override Control CreateEditor() { CheckBox box = new CheckBox(); box.Size = new Size(20, 20); return box; }
        protected internal override object GetValue(Control editor) { return ((CheckBox)editor).Checked; }
        protected internal override void SetValue(Control editor, object value) { ((CheckBox)editor).Checked = Convert.ToBoolean(value); }
        protected internal override void HookChanged(Control editor, EventHandler handler) { ((CheckBox)editor).CheckedChanged += handler; }
    }
    public class RepositoryItemTrackBar : RepositoryItem {
        public int Minimum { get; set; }
        public int Maximum { get; set; } = 10;
        protected internal override Control CreateEditor() {
            TrackBar bar = new TrackBar();
            bar.Minimum = Minimum;
            bar.Maximum = Maximum;
            bar.AutoSize = false;
            bar.Height = 24;
            return bar;
        }
        protected internal override object GetValue(Control editor) { return ((TrackBar)editor).Value; }
        protected internal override void SetValue(Control editor, object value) { ((TrackBar)editor).Value = Convert.ToInt32(value); }
        protected internal override void HookChanged(Control editor, EventHandler handler) { ((TrackBar)editor).ValueChanged += handler; }
    }
    public class RepositoryItemProgressBar : RepositoryItem {
        public int Minimum { get; set; }
        public int Maximum { get; set; } = 100;
        protected internal override Control CreateEditor() {
            ProgressBar bar = new ProgressBar();
            bar.Minimum = Minimum;
            bar.Maximum = Maximum;
            return bar;
        }
        protected internal override object GetValue(Control editor) { return ((ProgressBar)editor).Value; }
        protected internal override void SetValue(Control editor, object value) { ((ProgressBar)editor).Value = Convert.ToInt32(value); }
        protected internal override void HookChanged(Control editor, EventHandler handler) { }
    }
}
