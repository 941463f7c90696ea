/*
 * Adapts the Windows checking states so that a word is skipped when the base state skips it, or
 * when the check-as-you-type manager's operations manager reports an exception for that word at
 * its current position. Each state reads the manager from its SpellChecker and performs the lookup
 * under lock(Manager). The plain checking state does the lookup only when ThreadChecking is off.
 * The main-part state also asks the user, through a message box, whether to check the text outside
 * the checked part.
 */
using DevExpress.XtraSpellChecker;
using DevExpress.XtraSpellChecker.Texts;
using DevExpress.XtraSpellChecker.Rules;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraSpellChecker.Localization;
using DevExpress.XtraSpellChecker.Strategies;
namespace DevExpress.XtraSpellChecker.Native {
    public class WinCheckingSpellCheckerState : CheckingSpellCheckerState {
        public WinCheckingSpellCheckerState(SearchStrategy strategy) : base(strategy) {
        }
        public virtual SpellChecker SpellChecker { get { return base.SpellChecker as SpellChecker; } }
        protected CheckAsYouTypeManager Manager { get { return SpellChecker.Manager; } }
        protected override bool ShouldProcessWordWithoutChecking() {
            bool result = base.ShouldProcessWordWithoutChecking();
            if(result) return result;
            // With ThreadChecking set, the exception lookup is skipped and only the base decision
            // applies.
            if(!SpellChecker.ThreadChecking) {
                lock(Manager) {
                    // IsException receives the word's start and end positions as well as its text,
                    // so the result can depend on where the word is, not only on what it is.
                    result = Manager.OperationsManager.IsException(SearchStrategy.WordStartPosition, SearchStrategy.CurrentPosition, SearchStrategy.CheckedWord);
                }
            }
            return result;
        }
    }
}
namespace DevExpress.XtraSpellChecker.Native {
    using DevExpress.XtraSpellChecker;
    using DevExpress.XtraSpellChecker.Texts;
    using DevExpress.XtraSpellChecker.Rules;
    using DevExpress.XtraSpellChecker.Strategies;
    using System.Windows.Forms;
    public class WinCheckingAfterMainPartSpellCheckerState : CheckingAfterMainPartSpellCheckerState {
        public WinCheckingAfterMainPartSpellCheckerState(PartTextSearchStrategy strategy) : base (strategy) {
        }
        public virtual SpellChecker SpellChecker { get { return base.SpellChecker as SpellChecker; } }
        protected CheckAsYouTypeManager Manager { get { return SpellChecker.Manager; } }
        /// <summary>
        /// Unlike WinCheckingSpellCheckerState, the part-text states always do the exception
        /// lookup, whatever ThreadChecking says.
        /// </summary>
        protected override bool ShouldProcessWordWithoutChecking() {
            bool result = base.ShouldProcessWordWithoutChecking();
            if(result) return result;
            lock(Manager) {
                result = Manager.OperationsManager.IsException(SearchStrategy.WordStartPosition, SearchStrategy.CurrentPosition, SearchStrategy.CheckedWord);
            }
            return result;
        }
    }
    public class WinCheckingBeforeMainPartSpellCheckerState : CheckingBeforeMainPartSpellCheckerState {
        public WinCheckingBeforeMainPartSpellCheckerState(PartTextSearchStrategy strategy) : base(strategy) {
        }
        public virtual SpellChecker SpellChecker { get { return base.SpellChecker as SpellChecker; } }
        protected CheckAsYouTypeManager Manager { get { return SpellChecker.Manager; } }
        protected override bool ShouldProcessWordWithoutChecking() {
            bool result = base.ShouldProcessWordWithoutChecking();
            if(result) return result;
            lock(Manager) {
                result = Manager.OperationsManager.IsException(SearchStrategy.WordStartPosition, SearchStrategy.CurrentPosition, SearchStrategy.CheckedWord);
            }
            return result;
        }
    }
    public class WinCheckingMainPartSpellCheckerState : CheckingMainPartSpellCheckerState {
        public WinCheckingMainPartSpellCheckerState(PartTextSearchStrategy strategy) : base(strategy) {
        }
        public virtual SpellChecker SpellChecker { get { return base.SpellChecker as SpellChecker; } }
        protected CheckAsYouTypeManager Manager { get { return SpellChecker.Manager; } }
        protected override bool ShouldProcessWordWithoutChecking() {
            bool result = base.ShouldProcessWordWithoutChecking();
            if(result) return result;
            lock(Manager) {
                result = Manager.OperationsManager.IsException(SearchStrategy.WordStartPosition, SearchStrategy.CurrentPosition, SearchStrategy.CheckedWord);
            }
            return result;
        }
        /// <summary>
        /// A Yes/No warning box owned by the forms manager's dialog owner decides whether to go on
        /// past the checked part. Yes is the default button and sets NeedCheckRemainingPart to
        /// true.
        /// </summary>
        protected override void GetDefaultFinishCheckingMainPartResult(FinishCheckingMainPartEventArgs e) {
            e.NeedCheckRemainingPart = XtraMessageBox.Show(SpellChecker.FormsManager.DialogOwner, SpellCheckerLocalizer.Active.GetLocalizedString(SpellCheckerStringId.MsgBoxCheckNotSelectedText), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) == DialogResult.Yes;
        }
    }
    /// <summary>
    /// Same exception lookup as the main-part state, but no finish prompt is overridden here, so
    /// the silent base decides what happens after the main part.
    /// </summary>
    public class WinCheckingMainPartSilentSpellCheckerState : CheckingMainPartSilentSpellCheckerState {
        public WinCheckingMainPartSilentSpellCheckerState(PartTextSearchStrategy strategy) : base(strategy) {
        }
        public virtual SpellChecker SpellChecker { get { return base.SpellChecker as SpellChecker; } }
        protected CheckAsYouTypeManager Manager { get { return SpellChecker.Manager; } }
        protected override bool ShouldProcessWordWithoutChecking() {
            bool result = base.ShouldProcessWordWithoutChecking();
            if(result) return result;
            lock(Manager) {
                result = Manager.OperationsManager.IsException(SearchStrategy.WordStartPosition, SearchStrategy.CurrentPosition, SearchStrategy.CheckedWord);
            }
            return result;
        }
    }
}
