/*
 * Supplies the async error class manager. When spell checker options change, it applies them and
 * then, in check-as-you-type modes and outside options restoring, asks the manager to recheck.
 */
using System;
using DevExpress.XtraSpellChecker.Strategies;
using DevExpress.XtraSpellChecker;
using DevExpress.XtraSpellChecker.Parser;
using DevExpress.XtraSpellChecker.Rules;
namespace DevExpress.XtraSpellChecker.Native {
    public class AsyncSpellCheckerRulesController : SpellCheckerRulesController {
        public AsyncSpellCheckerRulesController(SearchStrategy strategy)
            : base(strategy) {
        }
        protected override SpellCheckerErrorClassManager CreateErrorClassManager() {
            return new AsyncSpellCheckerErrorClassManager();
        }
        public virtual SpellChecker SpellChecker { get { return base.SpellChecker as SpellChecker; } }
        protected override void OnSpellCheckerOptionsChanged(object sender, EventArgs e) {
            lock(this)
                base.OnSpellCheckerOptionsChanged(sender, e);
            // The recheck flag is set after the lock is released. AsyncCheckingSpellCheckerState
            // reads it to end a running pass early.
            if((SpellChecker.IsCheckAsYouTypeMode || SpellChecker.IsCheckAsYouTypeAndDialogMode) && !SpellChecker.IsOptionsRestoring)
                SpellChecker.Manager.NeedRecheck = true;
        }
    }
}
