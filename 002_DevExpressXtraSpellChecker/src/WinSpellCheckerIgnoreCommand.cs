/*
 * Menu command that ignores one occurrence of a word, captioned with the localized
 * ignore-repeated-word text.
 */
using DevExpress.XtraSpellChecker.Strategies;
using DevExpress.XtraSpellChecker.Localization;
namespace DevExpress.XtraSpellChecker {
	public class WinSpellCheckerIgnoreCommand : SpellCheckerCommand {
		public WinSpellCheckerIgnoreCommand(TextOperationsManager operationsManager)
			: base(operationsManager) { }
		protected override void DoCommandCore() {
			// Passing Start and Finish along with Word limits the ignore to this one range.
			OperationsManager.IgnoreOnce(Start, Finish, Word);
		}
		public SpellCheckOperation Operation { get { return SpellCheckOperation.IgnoreOnce; } }
		public override string Caption { get { return new SpellCheckerResLocalizer().GetLocalizedString(SpellCheckerStringId.MnuIgnoreRepeatedWord); } }
	}
}
