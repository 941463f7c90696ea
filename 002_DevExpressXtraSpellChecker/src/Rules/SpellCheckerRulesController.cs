/*
 * Decides whether a word is a spelling error and builds the error object for it. CheckWord tests
 * the repeat case first and the dictionaries second, then fills the new error's word and span. It
 * keeps the error only if its Check returns true. Error classes come from an overridable factory,
 * and NotInDictionaryWordError fetches its suggestions during Check.
 */
using System;
using DevExpress.XtraSpellChecker.Parser;
using DevExpress.XtraSpellChecker.Strategies;
namespace DevExpress.XtraSpellChecker.Rules {
    public abstract class SpellCheckErrorBase {
        readonly SearchStrategy searchStrategy;
        readonly SuggestionCollection suggestions = new SuggestionCollection();
        protected SpellCheckErrorBase(SearchStrategy strategy) { searchStrategy = strategy; }
        public SearchStrategy SearchStrategy { get { return searchStrategy; } }
        public SpellCheckerRulesController RulesController { get { return searchStrategy.RulesController; } }
        public SuggestionCollection Suggestions { get { return suggestions; } }
        public string WrongWord { get; set; }
        public Position StartPosition { get; set; }
        public Position FinishPosition { get; set; }
        public abstract bool Check();
    }
    public class NotInDictionaryWordError : SpellCheckErrorBase {
        public NotInDictionaryWordError(SearchStrategy strategy) : base(strategy) { }
        public override bool Check() { return NotInDictionaryWordFound(); }
        protected virtual bool NotInDictionaryWordFound() {
            // Suggestions are filled before the OnNotInDictionaryWordFound hook, so an override
            // sees them in place; if the hook returns false, the error is dropped.
            Suggestions.AddRange(SearchStrategy.SpellChecker.GetSuggestions(WrongWord));
            return OnNotInDictionaryWordFound();
        }
        protected virtual bool OnNotInDictionaryWordFound() { return true; }
    }
    public class RepeatedWordError : SpellCheckErrorBase {
        public RepeatedWordError(SearchStrategy strategy) : base(strategy) { }
        /// <summary>
        /// A repeat needs no further test and is kept.
        /// </summary>
        public override bool Check() { return true; }
    }
    /// <summary>
    /// Subclasses override these methods to make CheckWord produce their own error types.
    /// </summary>
    public class SpellCheckerErrorClassManager {
        public virtual SpellCheckErrorBase CreateNotInDictionaryWordError(SearchStrategy strategy) { return new NotInDictionaryWordError(strategy); }
        public virtual SpellCheckErrorBase CreateRepeatedWordError(SearchStrategy strategy) { return new RepeatedWordError(strategy); }
    }
    /// <summary>
    /// Decides whether a word is an error: repeated right after itself, or not in the dictionaries.
    /// The options it needs are read when it is made and again whenever they change.
    /// </summary>
    public class SpellCheckerRulesController : IDisposable {
        readonly SearchStrategy strategy;
        readonly SpellCheckerErrorClassManager errorClassManager;
        bool ignoreRepeatedWords;
        public SpellCheckerRulesController(SearchStrategy strategy) {
            this.strategy = strategy;
            errorClassManager = CreateErrorClassManager();
            // Read once here and again on each OptionChanged, so CheckWord never queries the
            // options per word.
            ApplyOptions();
            strategy.SpellChecker.OptionsSpelling.OptionChanged += OnSpellCheckerOptionsChanged;
        }
        public SpellChecker SpellChecker { get { return strategy.SpellChecker; } }
        protected virtual SpellCheckerErrorClassManager CreateErrorClassManager() { return new SpellCheckerErrorClassManager(); }
        protected virtual void OnSpellCheckerOptionsChanged(object sender, EventArgs e) { ApplyOptions(); }
        void ApplyOptions() { ignoreRepeatedWords = SpellChecker.OptionsSpelling.IsIgnoreRepeatedWords(); }
        /// <summary>
        /// These are type tests, so any subclass of an error class counts as its kind.
        /// </summary>
        public bool IsRepeatedWordError(SpellCheckErrorBase error) { return error is RepeatedWordError; }
        public bool IsNotInDictionaryWordError(SpellCheckErrorBase error) { return error is NotInDictionaryWordError; }
        public virtual SpellCheckErrorBase CheckWord(string word, bool repeatsPrevious, int start, int finish) {
            SpellCheckErrorBase error = null;
            // The repeat test comes first, so a repeated word that is also misspelled is reported
            // as repeated. With repeats ignored, it falls through to the dictionary lookup.
            if(repeatsPrevious && !ignoreRepeatedWords)
                error = errorClassManager.CreateRepeatedWordError(strategy);
            else if(!SpellChecker.IsWordInDictionary(word))
                error = errorClassManager.CreateNotInDictionaryWordError(strategy);
            // null means the word is accepted.
            if(error == null) return null;
            error.WrongWord = word;
            error.StartPosition = new IntPosition(start);
            error.FinishPosition = new IntPosition(finish);
            return error.Check() ? error : null;
        }
        /// <summary>
        /// Unhooks from the options event, which would otherwise keep this controller referenced
        /// and keep calling ApplyOptions.
        /// </summary>
        public void Dispose() { SpellChecker.OptionsSpelling.OptionChanged -= OnSpellCheckerOptionsChanged; }
    }
}
