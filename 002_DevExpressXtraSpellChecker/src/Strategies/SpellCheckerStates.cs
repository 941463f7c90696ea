/*
 * Defines the states that SearchStrategy.Check steps through. A checking state covers one range:
 * OnEnter puts CurrentPosition at RangeStart, each DoOperation handles the next word before
 * RangeFinish, and when no word is left OnRangeFinished sets the next State. The part states run
 * main part, then after, then before, then Stop; the non-silent main part can also go straight to
 * Stop. StopSpellCheckerState runs the strategy's handler, if there is one, and sets Finished,
 * which ends Check's loop.
 */
using System;
using DevExpress.XtraSpellChecker.Parser;
using DevExpress.XtraSpellChecker.Rules;
namespace DevExpress.XtraSpellChecker.Strategies {
    public abstract class SpellCheckerStateBase {
        readonly SearchStrategy searchStrategy;
        protected SpellCheckerStateBase(SearchStrategy strategy) { searchStrategy = strategy; }
        public SearchStrategy SearchStrategy { get { return searchStrategy; } }
        public SpellChecker SpellChecker { get { return searchStrategy.SpellChecker; } }
        protected internal virtual void OnEnter() { }
        public void DoOperation() { DoOperationCore(); }
        protected abstract void DoOperationCore();
    }
    public class StopSpellCheckerState : SpellCheckerStateBase {
        public StopSpellCheckerState(SearchStrategy strategy) : base(strategy) { }
        protected override void DoOperationCore() {
            // The state is Stop or UserStop, and that picks the handler; with no handler the run
            // still finishes.
            SpellCheckHandlerBase handler = SearchStrategy.CreateStateHandler(SearchStrategy.State);
            if(handler != null) handler.HandleState();
            SearchStrategy.State = StrategyState.Finished;
        }
    }
    /// <summary>
    /// Checks the words of one range of the text, a word a step, then moves to the next state.
    /// </summary>
    public class CheckingSpellCheckerState : SpellCheckerStateBase {
        public CheckingSpellCheckerState(SearchStrategy strategy) : base(strategy) { }
        protected virtual int RangeStart { get { return 0; } }
        /// <summary>
        /// Read on every step, so a replacement that changes the length moves the end of the range.
        /// </summary>
        protected virtual int RangeFinish { get { return SearchStrategy.Text.Length; } }
        protected virtual StrategyState NextState { get { return StrategyState.Stop; } }
        protected internal override void OnEnter() { SearchStrategy.CurrentPosition = new IntPosition(RangeStart); }
        protected virtual void OnRangeFinished() { SearchStrategy.State = NextState; }
        protected override void DoOperationCore() {
            SearchStrategy strategy = SearchStrategy;
            if(!strategy.MoveNextWord(RangeFinish)) {
                OnRangeFinished();
                return;
            }
            // Skipped words are still remembered, so the next word's repeat test compares against
            // them rather than an older word.
            if(ShouldProcessWordWithoutChecking()) {
                strategy.RememberWord();
                return;
            }
            string changeTo;
            // A Change All match is replaced without the rules running and without being
            // remembered; the replacement moves CurrentPosition past the new text.
            if(strategy.ChangeAllList.TryGetValue(strategy.CheckedWord, out changeTo)) {
                strategy.DoSpellCheckOperation(SpellCheckOperation.Change, changeTo);
                return;
            }
            // RepeatsPreviousWord must run before RememberWord overwrites the previous word.
            SpellCheckErrorBase error = strategy.RulesController.CheckWord(strategy.CheckedWord, strategy.RepeatsPreviousWord(),
                strategy.WordStartPosition.ActualIntPosition, strategy.CurrentPosition.ActualIntPosition);
            strategy.RememberWord();
            // The error is reported only after the word is remembered, because the handler may
            // change the text and positions through DoSpellCheckOperation.
            if(error != null) strategy.HandleError(error);
        }
        // True for a word that the options or the ignore list leave unchecked.
        protected virtual bool ShouldProcessWordWithoutChecking() {
            string word = SearchStrategy.CheckedWord;
            OptionsSpelling options = SpellChecker.OptionsSpelling;
            // A URL or an email address is skipped only by its option; with that option off it
            // goes to the rules even when it is on the ignore list.
            if(SimpleTextController.IsUrl(word)) return options.IsIgnoreUrls();
            if(SimpleTextController.IsEmail(word)) return options.IsIgnoreEmails();
            bool hasDigit = false, hasLetter = false, hasLower = false, hasUpper = false, upperAfterFirst = false;
            for(int i = 0; i < word.Length; i++) {
                char c = word[i];
                if(char.IsDigit(c)) hasDigit = true;
                if(char.IsLetter(c)) hasLetter = true;
                if(char.IsLower(c)) hasLower = true;
                if(char.IsUpper(c)) { hasUpper = true; if(i > 0) upperAfterFirst = true; }
            }
            // A word with no letter, such as "123" or "--", is always skipped.
            if(!hasLetter) return true;
            if(hasDigit && options.IsIgnoreWordsWithNumbers()) return true;
            // Upper-case-only words such as "ABC" count here; a word with a capital after its
            // first character and lower-case letters, such as "camelCase", counts as mixed case,
            // but "Hello" does not.
            if(hasUpper && !hasLower && options.IsIgnoreUpperCaseWords()) return true;
            if(upperAfterFirst && hasLower && options.IsIgnoreMixedCaseWords()) return true;
            lock(SpellChecker.IgnoreList) return SpellChecker.IgnoreList.Contains(word);
        }
    }
    public class CheckingMainPartSpellCheckerState : CheckingSpellCheckerState {
        public CheckingMainPartSpellCheckerState(PartTextSearchStrategy strategy) : base(strategy) { }
        protected PartTextSearchStrategy PartStrategy { get { return (PartTextSearchStrategy)SearchStrategy; } }
        protected override int RangeStart { get { return PartStrategy.MainPartStart; } }
        protected override int RangeFinish { get { return PartStrategy.MainPartFinish; } }
        protected override void OnRangeFinished() {
            FinishCheckingMainPartEventArgs e = new FinishCheckingMainPartEventArgs();
            GetDefaultFinishCheckingMainPartResult(e);
            // The default is true, so the non-silent main part goes on to the rest of the text
            // unless an override sets it false.
            SearchStrategy.State = e.NeedCheckRemainingPart ? StrategyState.CheckingAfterMainPart : StrategyState.Stop;
        }
        protected virtual void GetDefaultFinishCheckingMainPartResult(FinishCheckingMainPartEventArgs e) { e.NeedCheckRemainingPart = true; }
    }
    public class CheckingMainPartSilentSpellCheckerState : CheckingMainPartSpellCheckerState {
        public CheckingMainPartSilentSpellCheckerState(PartTextSearchStrategy strategy) : base(strategy) { }
        /// <summary>
        /// The silent main part always goes on to the text after it.
        /// </summary>
        protected override void OnRangeFinished() { SearchStrategy.State = StrategyState.CheckingAfterMainPart; }
    }
    public class CheckingAfterMainPartSpellCheckerState : CheckingMainPartSpellCheckerState {
        public CheckingAfterMainPartSpellCheckerState(PartTextSearchStrategy strategy) : base(strategy) { }
        /// <summary>
        /// With a 30-character text and a main part of 10..20, the ranges are 10..20, then 20..30,
        /// then 0..10; each reads the bounds as OnTextReplaced has left them.
        /// </summary>
        protected override int RangeStart { get { return PartStrategy.MainPartFinish; } }
        protected override int RangeFinish { get { return SearchStrategy.Text.Length; } }
        protected override void OnRangeFinished() { SearchStrategy.State = StrategyState.CheckingBeforeMainPart; }
    }
    public class CheckingBeforeMainPartSpellCheckerState : CheckingMainPartSpellCheckerState {
        public CheckingBeforeMainPartSpellCheckerState(PartTextSearchStrategy strategy) : base(strategy) { }
        protected override int RangeStart { get { return 0; } }
        protected override int RangeFinish { get { return PartStrategy.MainPartStart; } }
        protected override void OnRangeFinished() { SearchStrategy.State = StrategyState.Stop; }
    }
}
