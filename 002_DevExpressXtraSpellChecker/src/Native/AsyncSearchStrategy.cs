/*
 * Runs a spell check that reports errors through an event instead of stopping at each one.
 * AsyncSearchStrategy creates an AsyncCheckingSpellCheckerState for the Check state and an
 * AsyncSpellCheckerRulesController for its rules. The state ends a pass early when the manager
 * asks for a recheck or is disposing. Each error is raised through ActiveErrorChanged and then
 * ignored, so checking continues. Word lookups go to the manager's GetErrorByWord.
 */
using System;
using DevExpress.XtraSpellChecker.Rules;
using DevExpress.XtraSpellChecker.Strategies;
namespace DevExpress.XtraSpellChecker.Native {
    public class AsyncCheckingSpellCheckerState : WinCheckingSpellCheckerState {
        public AsyncCheckingSpellCheckerState(AsyncSearchStrategy strategy) : base(strategy) {
        }
        public virtual AsyncSearchStrategy SearchStrategy { get { return base.SearchStrategy as AsyncSearchStrategy; } }
        /// <summary>
        /// NeedRecheck is set, for example, by AsyncSpellCheckerRulesController when options change
        /// in check-as-you-type mode.
        /// </summary>
        protected virtual bool ShouldStopChecking() {
            return Manager.NeedRecheck || Manager.IsDisposing;
        }
        /// <summary>
        /// Setting Finished and skipping the base step ends the pass without processing the current
        /// word.
        /// </summary>
        protected override void DoOperationCore() {
            if(ShouldStopChecking()) {
                SearchStrategy.State = StrategyState.Finished;
                return;
            }
            base.DoOperationCore();
        }
    }
    public class AsyncSearchStrategy : SimpleTextSearchStrategy {
        private ActiveErrorChangedEventHandler activeErrorChanged = null;
        public AsyncSearchStrategy(SpellChecker spellChecker, DevExpress.XtraSpellChecker.Parser.ISpellCheckTextController textController) : base(spellChecker, textController) {
            // The textController argument only reaches the base constructor. The strategy itself
            // works on a fresh SimpleTextController, and text is supplied later through Text.
            TextController = new DevExpress.XtraSpellChecker.Parser.SimpleTextController(); 
        }
        protected override SpellCheckerStateBase CreateSpellCheckerState(StrategyState fState) {
            if(fState == StrategyState.Check) return new AsyncCheckingSpellCheckerState(this);
            return base.CreateSpellCheckerState(fState);
        }
        public virtual SpellChecker SpellChecker { get { return base.SpellChecker as SpellChecker; } }
        protected virtual CheckAsYouTypeManager Manager { get { return SpellChecker.Manager; } }
        public event ActiveErrorChangedEventHandler ActiveErrorChanged {
            add { activeErrorChanged += value; }
            remove { activeErrorChanged -= value; }
        }
        /// <summary>
        /// The error is published with its word bounds and then ignored, so the check runs on and
        /// collects further errors in the same pass.
        /// </summary>
        protected override void OnClientHandlingError(object sender, EventArgs e)
        {
            RaiseActiveErrorChanged();
            DoSpellCheckOperation(SpellCheckOperation.Ignore, string.Empty);
        }
        protected virtual void RaiseActiveErrorChanged() {
            if(activeErrorChanged != null) activeErrorChanged(this, new ActiveErrorChangedEventArgs(WordStartPosition, CurrentPosition, ActiveError));
        }
        protected override SpellCheckerRulesController CreateRulesController() {
            return new AsyncSpellCheckerRulesController(this);
        }
        protected internal virtual SpellCheckErrorBase GetErrorByWord(string word) {
            return Manager.GetErrorByWord(word);
        }
        /// <summary>
        /// Overrides the base so that an operation only updates the active error and, when the
        /// operation calls for it, raises the completion event.
        /// </summary>
        public override void DoSpellCheckOperation(SpellCheckOperation operation, string suggestion)
        {
            UpdateActiveError(operation, suggestion);
            if (ShouldRaiseOperationCompletedEvent(operation))
                RaiseSpellCheckOperationCompleted(EventArgs.Empty);
        }
        /// <summary>
        /// Does not call the base. Only positions, the active error and the state cache are
        /// cleared, and Text and ChangeAllList stay as they were.
        /// </summary>
        protected override void Reset()
        {
            CurrentPosition = DevExpress.XtraSpellChecker.Parser.Position.Null;
            WordStartPosition = DevExpress.XtraSpellChecker.Parser.Position.Null;
            ActiveError = null;
            StateCache.Clear();
        }
    }
}
