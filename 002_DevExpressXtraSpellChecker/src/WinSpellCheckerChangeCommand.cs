/*
 * Menu command that replaces a word with one suggestion.
 */
using DevExpress.XtraSpellChecker.Native;
using DevExpress.XtraSpellChecker.Strategies;
namespace DevExpress.XtraSpellChecker {
	public class WinSpellCheckerChangeCommand : SpellCheckerChangeCommand {
		private SpellChecker spellChecker;
		protected CheckAsYouTypeOperationsManager OperationsManager { get { return base.OperationsManager as CheckAsYouTypeOperationsManager; } }
		public WinSpellCheckerChangeCommand(TextOperationsManager operationsManager, SpellChecker spellChecker)
			: base(operationsManager) { 
			this.spellChecker = spellChecker;
		}
		protected override void DoCommandCore() {
			// In both as-you-type modes the manager replaces the range from Start to Finish with
			// Suggestion; other modes use the inherited change.
			if(SpellChecker.IsCheckAsYouTypeMode || SpellChecker.IsCheckAsYouTypeAndDialogMode)
				OperationsManager.ReplaceWord(Start, Finish, Suggestion);
			else
				base.DoCommandCore();
		}
		public SpellChecker SpellChecker { get { return spellChecker; } }
		/// <summary>
		/// The caption is the suggested word itself, so each suggestion shows as its own item.
		/// </summary>
		public override string Caption { get { return Suggestion; } }
	}
}
