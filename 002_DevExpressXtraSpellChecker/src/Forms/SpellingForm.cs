/*
 * Defines the spelling dialog and the helper that binds its buttons to the search strategy. The
 * dialog is built in code: a read-only box for the wrong word, an editable replacement box, a
 * suggestion list and a column of decision buttons. For each error the helper fills the dialog in
 * OnNewErrorFound. A button click passes its operation and the replacement text to
 * SearchStrategy.DoSpellCheckOperation, then sets the dialog result, which closes the modal
 * dialog.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraSpellChecker.Localization;
using DevExpress.XtraSpellChecker.Rules;
namespace DevExpress.XtraSpellChecker.Forms {
    /// <summary>
    /// Contract for any dialog type set in SpellingFormType. It is created through Activator, so it
    /// needs a public parameterless constructor.
    /// </summary>
    public abstract class SpellingFormBase : XtraForm {
        public SpellChecker SpellChecker { get; set; }
        public abstract ListBox.ObjectCollection Suggestions { get; }
        public abstract SpellingFormHelper CreateHelper();
    }
    /// <summary>
    /// The spelling dialog: the wrong word, its suggestions and the buttons that decide on it.
    /// </summary>
    public class SpellingForm : SpellingFormBase {
        internal readonly Label lblWord = new Label();
        internal readonly TextBox txtWord = new TextBox();
        internal readonly TextBox txtChangeTo = new TextBox();
        internal readonly ListBox lbSuggestions = new ListBox();
        internal readonly Button btnIgnore, btnIgnoreAll, btnAdd, btnChange, btnChangeAll, btnDelete, btnCancel;
        public SpellingForm() {
            Text = SpellCheckerLocalizer.Active.GetLocalizedString(SpellCheckerStringId.FormCaption);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            ShowInTaskbar = false;
            MaximizeBox = MinimizeBox = false;
            ClientSize = new Size(420, 250);
            lblWord.SetBounds(10, 10, 280, 18);
            txtWord.SetBounds(10, 30, 280, 22);
            txtWord.ReadOnly = true;
            Label lblChangeTo = new Label();
            lblChangeTo.Text = "Change to:";
            lblChangeTo.SetBounds(10, 60, 280, 18);
            txtChangeTo.SetBounds(10, 80, 280, 22);
            lbSuggestions.SetBounds(10, 110, 280, 130);
            // Picking a suggestion copies it into the replacement box, which can still be edited
            // by hand afterwards.
            lbSuggestions.SelectedIndexChanged += delegate { if(lbSuggestions.SelectedItem != null) txtChangeTo.Text = lbSuggestions.SelectedItem.ToString(); };
            Controls.AddRange(new Control[] { lblWord, txtWord, lblChangeTo, txtChangeTo, lbSuggestions });
            // The buttons stack down the right side 32 pixels apart. Ignore sits at y 10, and
            // Cancel, the seventh, at 202, ending at 228 inside the 250-pixel client area.
            int y = 10;
            btnIgnore = AddButton("btnIgnore", "Ignore", ref y);
            btnIgnoreAll = AddButton("btnIgnoreAll", "Ignore All", ref y);
            btnAdd = AddButton("btnAdd", "Add", ref y);
            btnChange = AddButton("btnChange", "Change", ref y);
            btnChangeAll = AddButton("btnChangeAll", "Change All", ref y);
            btnDelete = AddButton("btnDelete", "Delete", ref y);
            btnCancel = AddButton("btnCancel", "Cancel", ref y);
            // Pressing Escape now clicks Cancel, which runs the Cancel operation like a button
            // press.
            CancelButton = btnCancel;
        }
        Button AddButton(string name, string text, ref int y) {
            Button button = new Button();
            button.Name = name;
            button.Text = text;
            button.SetBounds(305, y, 105, 26);
            y += 32;
            Controls.Add(button);
            return button;
        }
        public override ListBox.ObjectCollection Suggestions { get { return lbSuggestions.Items; } }
        public override SpellingFormHelper CreateHelper() { return new WinSpellingFormHelper(this); }
    }
    public class WinSpellingFormHelper : SpellingFormHelper {
        public WinSpellingFormHelper(SpellingForm form) : base(form) { }
        /// <summary>
        /// The base keeps the form as SpellCheckForm; this cast holds because the constructor
        /// accepts only a SpellingForm.
        /// </summary>
        SpellingForm Form { get { return (SpellingForm)SpellCheckForm; } }
        protected override void SubscribeToEvents() {
            Form.btnIgnore.Click += delegate { Do(SpellCheckOperation.Ignore); };
            Form.btnIgnoreAll.Click += delegate { Do(SpellCheckOperation.IgnoreAll); };
            Form.btnAdd.Click += delegate { Do(SpellCheckOperation.AddToDictionary); };
            Form.btnChange.Click += delegate { Do(SpellCheckOperation.Change); };
            Form.btnChangeAll.Click += delegate { Do(SpellCheckOperation.ChangeAll); };
            Form.btnDelete.Click += delegate { Do(SpellCheckOperation.Delete); };
            Form.btnCancel.Click += delegate { Do(SpellCheckOperation.Cancel); };
        }
        void Do(SpellCheckOperation operation) {
            // The operation runs before DialogResult is set, so the strategy acts while the dialog
            // is still open. The replacement box text is passed for every operation.
            SearchStrategy.DoSpellCheckOperation(operation, Form.txtChangeTo.Text);
            // Setting DialogResult closes the modal dialog. Every button but Cancel returns OK,
            // the result ShowSpellCheckForm treats as a handled error.
            Form.DialogResult = operation == SpellCheckOperation.Cancel ? DialogResult.Cancel : DialogResult.OK;
        }
        public override void OnNewErrorFound(SpellCheckErrorBase error) {
            bool repeated = IsRepeatedWordError(error);
            Form.lblWord.Text = SpellCheckerLocalizer.Active.GetLocalizedString(repeated ? SpellCheckerStringId.FormRepeatedWord : SpellCheckerStringId.FormNotInDictionary);
            Form.txtWord.Text = error.WrongWord;
            PopulateFormSuggestions(error.Suggestions);
            // The replacement defaults to the best suggestion, or to the wrong word itself when
            // there are none.
            Form.txtChangeTo.Text = error.Suggestions.Count > 0 ? error.Suggestions[0].Suggestion : error.WrongWord;
            // Selecting the first item fires SelectedIndexChanged, which writes the same text into
            // the replacement box again.
            if(Form.Suggestions.Count > 0) Form.lbSuggestions.SelectedIndex = 0;
            // Delete is shown only for a repeated word. Change, Change All and Ignore All work
            // only for a word missing from the dictionaries.
            Form.btnDelete.Visible = repeated;
            Form.btnChange.Enabled = Form.btnChangeAll.Enabled = Form.btnIgnoreAll.Enabled = IsNotInDictionaryWordError(error);
            // Add also needs a custom dictionary to write to.
            Form.btnAdd.Enabled = IsNotInDictionaryWordError(error) && CustomDictionaryExits();
        }
    }
}
