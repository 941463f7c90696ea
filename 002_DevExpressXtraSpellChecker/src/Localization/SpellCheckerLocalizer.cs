/*
 * Supplies the interface strings by id through a replaceable active localizer. A subclass
 * overrides GetLocalizedString and is installed through Active. Assigning null puts back a fresh
 * default instance, so Active is never null.
 */
using System.Collections.Generic;
namespace DevExpress.XtraSpellChecker.Localization {
    public enum SpellCheckerStringId {
        MsgBoxFinishCheck, MsgBoxCheckNotSelectedText, MnuAddtoDictionaryCaption, MnuDeleteRepeatedWord,
        MnuIgnoreAllItemCaption, MnuIgnoreRepeatedWord, MnuNoSuggestionsCaption, FormCaption, FormNotInDictionary, FormRepeatedWord
    }
    public class SpellCheckerLocalizer {
        static SpellCheckerLocalizer active = new SpellCheckerResLocalizer();
        public static SpellCheckerLocalizer Active { get { return active; } set { active = value ?? new SpellCheckerResLocalizer(); } }
        public virtual string GetLocalizedString(SpellCheckerStringId id) {
            switch(id) {
                case SpellCheckerStringId.MsgBoxFinishCheck: return "The spelling check is complete.";
                case SpellCheckerStringId.MsgBoxCheckNotSelectedText: return "The spelling check of the selection is complete. Do you want to check the rest of the text?";
                case SpellCheckerStringId.MnuAddtoDictionaryCaption: return "Add to Dictionary";
                case SpellCheckerStringId.MnuDeleteRepeatedWord: return "Delete Repeated Word";
                case SpellCheckerStringId.MnuIgnoreAllItemCaption: return "Ignore All";
                case SpellCheckerStringId.MnuIgnoreRepeatedWord: return "Ignore";
                case SpellCheckerStringId.MnuNoSuggestionsCaption: return "(no spelling suggestions)";
                case SpellCheckerStringId.FormCaption: return "Spelling";
                case SpellCheckerStringId.FormNotInDictionary: return "Not in dictionary:";
                // Handles FormRepeatedWord and any id without its own case.
                default: return "Repeated word:";
            }
        }
    }
    /// <summary>
    /// The default localizer; it adds nothing to the English strings of its base.
    /// </summary>
    public class SpellCheckerResLocalizer : SpellCheckerLocalizer { }
}
