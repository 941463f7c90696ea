/*
 * Makes the rules machinery create AsyncNotInDictionaryWordError for unknown words, so those
 * errors can reuse suggestions already found for the word.
 */
using DevExpress.XtraSpellChecker.Rules;
using DevExpress.XtraSpellChecker.Strategies;
namespace DevExpress.XtraSpellChecker.Native {
    #region AsyncSpellCheckerErrorClassManager
    public class AsyncSpellCheckerErrorClassManager : SpellCheckerErrorClassManager {
        public override SpellCheckErrorBase CreateNotInDictionaryWordError(SearchStrategy strategy) {
            return new AsyncNotInDictionaryWordError(strategy);
        }
    }
    #endregion
}
