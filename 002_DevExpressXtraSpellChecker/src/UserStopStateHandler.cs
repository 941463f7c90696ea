/*
 * Handles a stop requested by the user: it hides the spelling form with no parent-strategy check
 * and no completion message.
 */
using DevExpress.XtraSpellChecker.Strategies;

namespace DevExpress.XtraSpellChecker {
    public class UserStopStateHandler : SpellCheckHandlerBase {
        public UserStopStateHandler(SearchStrategy searchStrategy) : base(searchStrategy) {

        }

        override public void HandleState() {
            ((ISpellCheckHandler)this.SpellChecker).FormsManager.HideSpellCheckForm(this.SpellChecker.SpellingFormType);
        }
    }
}
