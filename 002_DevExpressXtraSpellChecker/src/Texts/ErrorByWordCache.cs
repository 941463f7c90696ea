using System;
using System.Collections.Generic;
using DevExpress.XtraSpellChecker.Rules;
namespace DevExpress.XtraSpellChecker.Texts {
    /// <summary>
    /// The errors already found, by their wrong word, so a repeated misspelling reuses its suggestions.
    /// </summary>
    public class ErrorByWordCache {
        readonly Dictionary<string, SpellCheckErrorBase> errors = new Dictionary<string, SpellCheckErrorBase>(StringComparer.Ordinal);
        public void Add(SpellCheckErrorBase error) { errors[error.WrongWord] = error; }
        public SpellCheckErrorBase this[string word] {
            get {
                SpellCheckErrorBase error;
                return errors.TryGetValue(word, out error) ? error : null;
            }
        }
    }
}
