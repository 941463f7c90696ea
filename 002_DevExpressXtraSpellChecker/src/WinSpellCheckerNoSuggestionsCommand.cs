/*
 * Supplies a localized caption for the no-suggestions menu item; all command behavior is inherited
 * from SpellCheckerNoSuggestionsCommand.
 */
using DevExpress.XtraSpellChecker.Strategies;
using DevExpress.XtraSpellChecker.Localization;
namespace DevExpress.XtraSpellChecker {
	public class WinSpellCheckerNoSuggestionsCommand : SpellCheckerNoSuggestionsCommand {
		public WinSpellCheckerNoSuggestionsCommand(TextOperationsManager operationsManager)
			: base(operationsManager) { }
		public override string Caption { get { return new SpellCheckerResLocalizer().GetLocalizedString(SpellCheckerStringId.MnuNoSuggestionsCaption); } }
	}
}
