/*
 * Handles the normal end of a check: it may hide the spelling form and report completion. When a
 * parent strategy walks several controls, the form stays open until the last one is done. The user
 * can also replace the completion message.
 */
using DevExpress.XtraSpellChecker.Strategies;
using System.Windows.Forms;
using DevExpress.XtraSpellChecker.Localization;
using DevExpress.XtraEditors;

namespace DevExpress.XtraSpellChecker {
    public class StopStateHandler : SpellCheckHandlerBase {
        public StopStateHandler(SearchStrategy searchStrategy) : base(searchStrategy) {

        }
        /// <summary>
        /// Without a parent strategy there is a single check, so the form is always hidden. With
        /// one, it is hidden only when the checked control is the parent's last object.
        /// </summary>
        protected virtual bool ShouldHideSpellCheckForm() {
            if(SearchStrategy.ParentStrategy == null) return true;
            return SearchStrategy.ParentStrategy != null && SearchStrategy.ParentStrategy.IsLastObject(((ISpellCheckHandler)this.SpellChecker).CheckedControl);
        }

        override public void HandleState() {
            if(ShouldHideSpellCheckForm()) {
                ((ISpellCheckHandler)this.SpellChecker).FormsManager.HideSpellCheckForm(this.SpellChecker.SpellingFormType);
                ShowFinishMessagebox();
            }
        }
        /// <summary>
        /// Listeners of OnCheckCompleteFormShowing can set Handled to suppress the default message
        /// box. The default box uses the localized finish text and the application's product name
        /// as its caption.
        /// </summary>
        protected virtual void ShowFinishMessagebox() {
            FormShowingEventArgs e = new FormShowingEventArgs();
            this.SpellChecker.OnCheckCompleteFormShowing(e);
            if(!e.Handled)
                XtraMessageBox.Show(((ISpellCheckHandler)this.SpellChecker).FormsManager.DialogOwner, SpellCheckerLocalizer.Active.GetLocalizedString(SpellCheckerStringId.MsgBoxFinishCheck), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1);

        }
    }
}
