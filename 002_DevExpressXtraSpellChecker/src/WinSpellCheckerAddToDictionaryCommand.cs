/*
 * Context-menu command that adds the word between Start and Finish to the dictionary through the
 * check-as-you-type operations manager.
 */
using DevExpress.XtraSpellChecker.Strategies;
using DevExpress.XtraSpellChecker.Localization;
using DevExpress.XtraSpellChecker.Native;
namespace DevExpress.XtraSpellChecker {
	public class WinSpellCheckerAddToDictionaryCommand : SpellCheckerCommand {
		/// <summary>
		/// Hides the base property with an as cast, which gives null if the manager is of another
		/// type.
		/// </summary>
		protected CheckAsYouTypeOperationsManager OperationsManager { get { return base.OperationsManager as CheckAsYouTypeOperationsManager; } }
		public WinSpellCheckerAddToDictionaryCommand(TextOperationsManager operationsManager)
			: base(operationsManager) { }
		protected override void DoCommandCore() {
			OperationsManager.AddToDictionary(Start, Finish, Word);
		}
		public SpellCheckOperation Operation { get { return SpellCheckOperation.AddToDictionary; } }
		public override string Caption { get { return new SpellCheckerResLocalizer().GetLocalizedString(SpellCheckerStringId.MnuAddtoDictionaryCaption); } }
		/// <summary>
		/// Enabled only when the manager reports it can add the word.
		/// </summary>
		public override bool Enabled { get { return OperationsManager.CanAddAddToDictionaryItem(); } }
	}
}
