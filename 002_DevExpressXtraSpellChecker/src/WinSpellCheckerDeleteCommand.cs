/*
 * Menu command that deletes a word range, captioned with the localized delete-repeated-word text.
 */
using DevExpress.XtraSpellChecker.Localization;
using DevExpress.XtraSpellChecker.Native;
using DevExpress.XtraSpellChecker.Strategies;
namespace DevExpress.XtraSpellChecker {
	public class WinSpellCheckerDeleteCommand : SpellCheckerChangeCommand {
		private SpellChecker spellChecker;
		/// <summary>
		/// Cast with as, so it is null when the manager is not a CheckAsYouTypeOperationsManager.
		/// </summary>
		protected CheckAsYouTypeOperationsManager OperationsManager { get { return base.OperationsManager as CheckAsYouTypeOperationsManager; } }
		public WinSpellCheckerDeleteCommand(TextOperationsManager operationsManager, SpellChecker spellChecker)
			: base(operationsManager) { 
			this.spellChecker = spellChecker;
		}
		protected override void DoCommandCore() {
			// In the as-you-type modes the range from Start to Finish is deleted directly through
			// the manager; otherwise the inherited change command runs.
			if(SpellChecker.IsCheckAsYouTypeMode || SpellChecker.IsCheckAsYouTypeAndDialogMode)
				OperationsManager.Delete(Start, Finish);
			else
				base.DoCommandCore();
		}
		public SpellChecker SpellChecker { get { return spellChecker; } }
		public override string Caption { get { return new SpellCheckerResLocalizer().GetLocalizedString(SpellCheckerStringId.MnuDeleteRepeatedWord); } }
	}
}
