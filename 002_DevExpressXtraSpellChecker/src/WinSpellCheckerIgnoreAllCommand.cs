/*
 * Menu command that tells the operations manager to ignore every occurrence of the current word.
 */
using DevExpress.XtraSpellChecker.Strategies;
using DevExpress.XtraSpellChecker.Localization;
namespace DevExpress.XtraSpellChecker {
	public class WinSpellCheckerIgnoreAllCommand : SpellCheckerCommand {
		public WinSpellCheckerIgnoreAllCommand(TextOperationsManager operationsManager)
			: base(operationsManager) { }
		protected override void DoCommandCore() {
			// Only the word is passed, not its range, so the ignore is not tied to one position.
			OperationsManager.IgnoreAll(Word);
		}
		public SpellCheckOperation Operation { get { return SpellCheckOperation.IgnoreAll; } }
		public override string Caption { get { return new SpellCheckerResLocalizer().GetLocalizedString(SpellCheckerStringId.MnuIgnoreAllItemCaption); } }
	}
}
