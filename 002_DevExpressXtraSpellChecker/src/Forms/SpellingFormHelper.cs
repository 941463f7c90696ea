/*
 * Binds a spelling form to the spell checker that drives it: it refills the form's suggestion list
 * and answers questions about an error or the custom dictionary by delegating to the checker's
 * search strategy and to the error's rules controller. The constructor stores the form and then
 * calls the virtual SubscribeToEvents hook, so an override runs before the derived constructor
 * body. Dispose calls the UnSubscribeFromEvents hook while the form is still set, then clears it.
 * Subclasses decide how each new error is shown through OnNewErrorFound.
 */
using System;
using DevExpress.XtraSpellChecker.Strategies;
using DevExpress.XtraSpellChecker.Forms;
using DevExpress.XtraSpellChecker.Rules;

namespace DevExpress.XtraSpellChecker.Forms {
    public abstract class SpellingFormHelper : IDisposable {
        SpellingFormBase spellCheckForm = null;
        public SpellingFormHelper(SpellingFormBase spellCheckForm) {
            this.spellCheckForm = spellCheckForm;
            SubscribeToEvents();
        }
        public virtual SpellingFormBase SpellCheckForm {
            get { return spellCheckForm; }
        }
        public virtual SearchStrategy SearchStrategy {
            get { return SpellCheckForm.SpellChecker.SearchStrategy; }
        }
        /// <summary>
        /// The list is cleared first, so an empty collection leaves the form with no suggestions.
        /// Only each entry's Suggestion text is copied, in collection order.
        /// </summary>
        public virtual void PopulateFormSuggestions(SuggestionCollection suggestions) {
            SpellCheckForm.Suggestions.Clear();
            for(int i = 0; i < suggestions.Count; i++)
                SpellCheckForm.Suggestions.Add(suggestions[i].Suggestion);
        }
        protected virtual void SubscribeToEvents() {
        }
        protected virtual void UnSubscribeFromEvents() {
        }
        /// <summary>
        /// True when the strategy's dictionary helper returns a custom dictionary.
        /// </summary>
        protected virtual bool CustomDictionaryExits() {
            return SearchStrategy.DictionaryHelper.GetCustomDictionary() != null;
        }
        protected virtual bool IsRepeatedWordError(SpellCheckErrorBase error) {
            return error.RulesController.IsRepeatedWordError(error);
        }
        protected virtual bool IsNotInDictionaryWordError(SpellCheckErrorBase error) {
            return error.RulesController.IsNotInDictionaryWordError(error);
        }
        public abstract void OnNewErrorFound(SpellCheckErrorBase error);
        /// <summary>
        /// After this, SpellCheckForm returns null and the SearchStrategy property can no longer
        /// reach a checker.
        /// </summary>
        public void Dispose() {
            UnSubscribeFromEvents();
            spellCheckForm = null;
        }
    }
}
