/*
 * Lets a not-in-dictionary error reuse suggestions already found for the same word. It asks the
 * async search strategy for an earlier error by that word and copies its suggestions instead of
 * searching again.
 */
using System.Collections.Generic;
using DevExpress.XtraSpellChecker.Rules;
using DevExpress.XtraSpellChecker.Strategies;
namespace DevExpress.XtraSpellChecker.Native {
    public class AsyncNotInDictionaryWordError : NotInDictionaryWordError {
        public AsyncNotInDictionaryWordError(SearchStrategy strategy) : base(strategy) { }
        protected internal AsyncSearchStrategy SearchStrategy { get { return base.SearchStrategy as AsyncSearchStrategy; } }
        protected override bool NotInDictionaryWordFound() {
            SpellCheckErrorBase error = SearchStrategy.GetErrorByWord(WrongWord);
            // With no earlier error for this word, the normal suggestion search runs.
            if(error == null) return base.NotInDictionaryWordFound();
            Suggestions.AddRange(error.Suggestions);
            return OnNotInDictionaryWordFound();
        }
    }
}
