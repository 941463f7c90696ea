/*
 * Runs a spell check as a state machine: Check resets the positions, then on each pass looks up or
 * creates the state object for the current StrategyState, calls OnEnter when the state has
 * changed, and calls DoOperation until State becomes Finished. Checking states step through words
 * with MoveNextWord and use RepeatsPreviousWord and RememberWord to find doubled words. They
 * report an error through HandleError, which by default shows the spell check form. The user's
 * answer comes back through DoSpellCheckOperation, which edits the text through Replace, updates
 * the ignore list or dictionary, or switches to UserStop. PartTextSearchStrategy splits the text
 * into a main part, the text after it and the text before it, and shifts those bounds whenever a
 * replacement changes the text length.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using DevExpress.XtraSpellChecker.Native;
using DevExpress.XtraSpellChecker.Parser;
using DevExpress.XtraSpellChecker.Rules;
namespace DevExpress.XtraSpellChecker.Strategies {
    /// <summary>
    /// Check ends its loop on Finished; the base factory maps Stop and UserStop to a stop state,
    /// and subclasses supply the checking states.
    /// </summary>
    public enum StrategyState { None, Check, CheckingMainPart, CheckingMainPartSilent, CheckingAfterMainPart, CheckingBeforeMainPart, Stop, UserStop, Finished }

    /// <summary>
    /// Walks the words of a text through its states until Finished; each checking state checks one
    /// word a step, and an error is handed to OnClientHandlingError.
    /// </summary>
    public abstract class SearchStrategy : IDisposable {
        readonly SpellChecker spellChecker;
        /// <summary>
        /// Holds one state object per StrategyState for a run; Reset clears it, so each Check
        /// starts with new state objects.
        /// </summary>
        readonly Dictionary<StrategyState, SpellCheckerStateBase> stateCache = new Dictionary<StrategyState, SpellCheckerStateBase>();
        /// <summary>
        /// Maps a word chosen for Change All to its replacement, compared case-sensitively; Reset
        /// does not clear it, so it carries over to later Check calls on the same strategy.
        /// </summary>
        readonly Dictionary<string, string> changeAllList = new Dictionary<string, string>();
        SpellCheckerRulesController rulesController;
        /// <summary>
        /// The last word passed to RememberWord and the index where it ended; Check nulls
        /// previousWord so the first word of a run is never counted as a repeat.
        /// </summary>
        string previousWord;
        int previousFinish;
        protected SearchStrategy(SpellChecker spellChecker, ISpellCheckTextController textController) {
            this.spellChecker = spellChecker;
            TextController = textController ?? new SimpleTextController();
            CurrentPosition = WordStartPosition = Position.Null;
        }
        public SpellChecker SpellChecker { get { return spellChecker; } }
        public SearchStrategy ParentStrategy { get; set; }
        public virtual bool IsLastObject(Control control) { return true; }
        public DictionaryHelper DictionaryHelper { get { return new DictionaryHelper(spellChecker); } }
        public ISpellCheckTextController TextController { get; set; }
        public string Text { get { return TextController.Text; } set { TextController.Text = value; } }
        public Control EditControl { get; set; }
        public Position WordStartPosition { get; set; }
        public Position CurrentPosition { get; set; }
        public string CheckedWord { get; private set; }
        public SpellCheckErrorBase ActiveError { get; set; }
        public StrategyState State { get; set; }
        protected Dictionary<StrategyState, SpellCheckerStateBase> StateCache { get { return stateCache; } }
        public Dictionary<string, string> ChangeAllList { get { return changeAllList; } }
        public SpellCheckerRulesController RulesController {
            // Created on first use; Dispose releases it and nulls the field, so a later access
            // builds a new one.
            get { return rulesController ?? (rulesController = CreateRulesController()); }
        }
        public event EventHandler SpellCheckOperationCompleted;
        protected virtual SpellCheckerRulesController CreateRulesController() { return new SpellCheckerRulesController(this); }
        protected virtual StrategyState StartState { get { return StrategyState.Check; } }
        protected virtual SpellCheckerStateBase CreateSpellCheckerState(StrategyState fState) {
            // Only Stop and UserStop are known here; a subclass must return a state for every
            // other state it moves to, because Check calls OnEnter and DoOperation on whatever
            // comes back.
            if(fState == StrategyState.Stop || fState == StrategyState.UserStop) return new StopSpellCheckerState(this);
            return null;
        }
        // Only the dialog check, the one the checker runs, reports its end to the user.
        protected internal virtual SpellCheckHandlerBase CreateStateHandler(StrategyState fState) {
            if(spellChecker.SearchStrategy != this) return null;
            if(fState == StrategyState.UserStop) return new UserStopStateHandler(this);
            return new StopStateHandler(this);
        }
        /// <summary>
        /// Moves back to index 0 and drops the error and the cached states; the Change All list and
        /// the ignore list stay as they are.
        /// </summary>
        protected virtual void Reset() {
            CurrentPosition = new IntPosition(0);
            WordStartPosition = Position.Null;
            ActiveError = null;
            StateCache.Clear();
        }
        public virtual void Check() {
            Reset();
            previousWord = null;
            State = StartState;
            // None never equals a real start state, so the first state always gets OnEnter.
            StrategyState entered = StrategyState.None;
            while(State != StrategyState.Finished) {
                SpellCheckerStateBase state;
                if(!StateCache.TryGetValue(State, out state)) StateCache[State] = state = CreateSpellCheckerState(State);
                // OnEnter runs only when State changes, so a checking state keeps its position
                // from one step to the next instead of jumping back to its range start.
                if(State != entered) {
                    entered = State;
                    state.OnEnter();
                }
                // One step checks one word or moves to another state; a state that neither
                // advances nor changes State would keep this loop running.
                state.DoOperation();
            }
        }
        /// <summary>
        /// Asks the controller for the next word between CurrentPosition and end; on success the
        /// word's bounds become WordStartPosition and CurrentPosition, so the next call starts
        /// after it. For example, if it reports 0 and 4 in "helo world", CheckedWord is "helo". On
        /// failure nothing changes.
        /// </summary>
        internal bool MoveNextWord(int end) {
            int start, finish;
            if(!TextController.FindWord(CurrentPosition.ActualIntPosition, end, out start, out finish)) return false;
            WordStartPosition = new IntPosition(start);
            CurrentPosition = new IntPosition(finish);
            CheckedWord = Text.Substring(start, finish - start);
            return true;
        }
        /// <summary>
        /// True when the word equals the previous one, ignoring case, and only whitespace lies
        /// between them. With "the The", the previous end is 3 and the start is 4, Substring(3, 1)
        /// is " ", and the result is true; with "the, the" the "," makes it false. The
        /// previousFinish &gt; start test rejects a previous word that lies after this one, as
        /// happens when a state starts again at an earlier range.
        /// </summary>
        internal bool RepeatsPreviousWord() {
            int start = WordStartPosition.ActualIntPosition;
            if(previousWord == null || previousFinish > start || !string.Equals(previousWord, CheckedWord, StringComparison.OrdinalIgnoreCase)) return false;
            return Text.Substring(previousFinish, start - previousFinish).Trim().Length == 0;
        }
        internal void RememberWord() {
            previousWord = CheckedWord;
            previousFinish = CurrentPosition.ActualIntPosition;
        }
        /// <summary>
        /// The error is stored before the handler runs, so whatever it opens can read ActiveError.
        /// </summary>
        internal void HandleError(SpellCheckErrorBase error) {
            ActiveError = error;
            OnClientHandlingError(this, EventArgs.Empty);
        }
        protected virtual void OnClientHandlingError(object sender, EventArgs e) {
            spellChecker.FormsManager.ShowSpellCheckForm(this);
        }
        protected void UpdateActiveError(SpellCheckOperation operation, string suggestion) {
            if(operation != SpellCheckOperation.Cancel) ActiveError = null;
        }
        protected bool ShouldRaiseOperationCompletedEvent(SpellCheckOperation operation) { return operation != SpellCheckOperation.Cancel; }
        protected void RaiseSpellCheckOperationCompleted(EventArgs e) {
            if(SpellCheckOperationCompleted != null) SpellCheckOperationCompleted(this, e);
        }
        /// <summary>
        /// The bounds and the word are read before any edit, because Replace moves CurrentPosition.
        /// </summary>
        public virtual void DoSpellCheckOperation(SpellCheckOperation operation, string suggestion) {
            int start = WordStartPosition.ActualIntPosition, finish = CurrentPosition.ActualIntPosition;
            string word = CheckedWord;
            UpdateActiveError(operation, suggestion);
            switch(operation) {
                case SpellCheckOperation.ChangeAll:
                    // The mapping is stored before this occurrence is replaced, so later matches
                    // of the same exact word are changed without asking.
                    ChangeAllList[word] = suggestion;
                    Replace(start, finish, suggestion);
                    break;
                case SpellCheckOperation.Change:
                    Replace(start, finish, suggestion);
                    break;
                case SpellCheckOperation.Delete:
                    // The removal starts at the index GapStart gives for the word's start, not at
                    // the word itself.
                    Replace(SpellChecker.GapStart(Text, start), finish, string.Empty);
                    break;
                case SpellCheckOperation.IgnoreAll:
                    // IgnoreAll and AddToDictionary leave the text alone and CurrentPosition after
                    // the word, so checking goes on from there.
                    spellChecker.IgnoreList.Add(word);
                    break;
                case SpellCheckOperation.AddToDictionary:
                    spellChecker.AddToDictionary(word);
                    break;
                case SpellCheckOperation.Cancel:
                    // On the next pass Check enters the stop state, which runs the UserStop
                    // handler; Cancel also keeps ActiveError and raises no completion event.
                    State = StrategyState.UserStop;
                    break;
            }
            if(ShouldRaiseOperationCompletedEvent(operation)) RaiseSpellCheckOperationCompleted(EventArgs.Empty);
        }
        // Puts the new text in the checked control and in the checked text, then goes on after it.
        protected virtual void Replace(int start, int finish, string text) {
            SpellChecker.ReplaceText(EditControl, start, finish - start, text);
            // The stored text is edited too, so later word positions match the control.
            Text = Text.Substring(0, start) + text + Text.Substring(finish);
            // Resuming after the inserted text keeps the replacement from being checked again.
            // Replacing 0..4 of "helo world" with "hello" gives "hello world", position 5 and
            // delta +1.
            CurrentPosition = new IntPosition(start + text.Length);
            OnTextReplaced(start, text.Length - (finish - start));
        }
        protected virtual void OnTextReplaced(int start, int delta) { }
        public virtual void Dispose() {
            if(rulesController != null) rulesController.Dispose();
            rulesController = null;
        }
    }

    public class SimpleTextSearchStrategy : SearchStrategy {
        public SimpleTextSearchStrategy(SpellChecker spellChecker, ISpellCheckTextController textController) : base(spellChecker, textController) { }
        protected override SpellCheckerStateBase CreateSpellCheckerState(StrategyState fState) {
            // The start state Check maps to WinCheckingSpellCheckerState; Stop and UserStop come
            // from the base.
            if(fState == StrategyState.Check) return new WinCheckingSpellCheckerState(this);
            return base.CreateSpellCheckerState(fState);
        }
    }

    /// <summary>
    /// Checks a main part first (the selection, or from the caret on), then the text after it and
    /// the text before it.
    /// </summary>
    public class PartTextSearchStrategy : SearchStrategy {
        /// <summary>
        /// Picks CheckingMainPartSilent rather than CheckingMainPart as the start state.
        /// </summary>
        readonly bool silent;
        public PartTextSearchStrategy(SpellChecker spellChecker, ISpellCheckTextController textController, int mainPartStart, int mainPartFinish, bool silent)
            : base(spellChecker, textController) {
            MainPartStart = mainPartStart;
            MainPartFinish = mainPartFinish;
            this.silent = silent;
        }
        public int MainPartStart { get; private set; }
        public int MainPartFinish { get; private set; }
        protected override StrategyState StartState {
            get { return silent ? StrategyState.CheckingMainPartSilent : StrategyState.CheckingMainPart; }
        }
        protected override SpellCheckerStateBase CreateSpellCheckerState(StrategyState fState) {
            switch(fState) {
                case StrategyState.CheckingMainPart: return new WinCheckingMainPartSpellCheckerState(this);
                case StrategyState.CheckingMainPartSilent: return new WinCheckingMainPartSilentSpellCheckerState(this);
                case StrategyState.CheckingAfterMainPart: return new WinCheckingAfterMainPartSpellCheckerState(this);
                case StrategyState.CheckingBeforeMainPart: return new WinCheckingBeforeMainPartSpellCheckerState(this);
            }
            return base.CreateSpellCheckerState(fState);
        }
        /// <summary>
        /// A bound moves by delta only when the edit starts before it. With a main part of 10..20,
        /// changing a 4-letter word at 12 into 5 letters gives 10..21; an edit at 25 changes
        /// neither bound.
        /// </summary>
        protected override void OnTextReplaced(int start, int delta) {
            if(start < MainPartFinish) MainPartFinish += delta;
            if(start < MainPartStart) MainPartStart += delta;
        }
    }

    public class DictionaryHelper {
        readonly SpellChecker spellChecker;
        public DictionaryHelper(SpellChecker spellChecker) { this.spellChecker = spellChecker; }
        public SpellCheckerCustomDictionary GetCustomDictionary() { return spellChecker.CustomDictionary; }
    }

    /// <summary>
    /// Set by the main-part state at the end of its range: true goes on to the text after the main
    /// part, false stops.
    /// </summary>
    public class FinishCheckingMainPartEventArgs : EventArgs {
        public bool NeedCheckRemainingPart { get; set; }
    }
}
