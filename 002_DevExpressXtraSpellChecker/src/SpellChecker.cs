/*
 * Holds the spell checker component with its options, dictionaries, suggestion search and
 * text-editing helpers. Check runs a dialog check: it picks a whole-text or part-text strategy
 * from the selection and options, keeps it in searchStrategy for the duration, and lets
 * SpellCheckerFormsManager show each error in a modal spelling form. For as-you-type checking it
 * hands controls to its CheckAsYouTypeManager. When ParentContainer is set in AsYouType mode, it
 * also hands them to a FormFocusSpy. A word counts as known if any dictionary holds it, and
 * suggestions come from an edit-distance scan of every dictionary word.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Windows.Forms;
using DevExpress.XtraSpellChecker.Forms;
using DevExpress.XtraSpellChecker.Native;
using DevExpress.XtraSpellChecker.Parser;
using DevExpress.XtraSpellChecker.Rules;
using DevExpress.XtraSpellChecker.Strategies;
namespace DevExpress.XtraSpellChecker {
    public enum SpellCheckMode { OnDemand, AsYouType }
    public enum UnderlineStyle { WavyLine, Line }
    public enum SpellCheckOperation { Change, ChangeAll, Ignore, IgnoreOnce, IgnoreAll, AddToDictionary, Delete, Cancel }

    public class FormShowingEventArgs : EventArgs {
        public bool Handled { get; set; }
    }
    public delegate void FormShowingEventHandler(object sender, FormShowingEventArgs e);
    public delegate void ActiveErrorChangedEventHandler(object sender, ActiveErrorChangedEventArgs e);
    public class ActiveErrorChangedEventArgs : EventArgs {
        public ActiveErrorChangedEventArgs(Position start, Position finish, SpellCheckErrorBase error) { Start = start; Finish = finish; Error = error; }
        public Position Start { get; private set; }
        public Position Finish { get; private set; }
        public SpellCheckErrorBase Error { get; private set; }
    }
    public interface ISpellCheckHandler {
        Control CheckedControl { get; }
        SpellCheckerFormsManager FormsManager { get; }
    }
    public abstract class SpellCheckHandlerBase {
        readonly SearchStrategy searchStrategy;
        protected SpellCheckHandlerBase(SearchStrategy searchStrategy) { this.searchStrategy = searchStrategy; }
        public SearchStrategy SearchStrategy { get { return searchStrategy; } }
        public SpellChecker SpellChecker { get { return searchStrategy.SpellChecker; } }
        public abstract void HandleState();
    }

    public class OptionsSpellingBase {
        /// <summary>
        /// CheckSelectedTextFirst and every ignore option except IgnoreRepeatedWords start true;
        /// CheckFromCursorPos and IgnoreRepeatedWords start false.
        /// </summary>
        bool checkFromCursorPos, checkSelectedTextFirst = true, ignoreUpperCaseWords = true, ignoreRepeatedWords,
            ignoreMixedCaseWords = true, ignoreWordsWithNumbers = true, ignoreUrls = true, ignoreEmails = true;
        public event EventHandler OptionChanged;
        /// <summary>
        /// Raises OptionChanged only on a real change, so setting an option to its current value
        /// triggers no reread in SpellCheckerRulesController.
        /// </summary>
        void Set(ref bool field, bool value) {
            if(field == value) return;
            field = value;
            if(OptionChanged != null) OptionChanged(this, EventArgs.Empty);
        }
        public bool CheckFromCursorPos { get { return checkFromCursorPos; } set { Set(ref checkFromCursorPos, value); } }
        public bool CheckSelectedTextFirst { get { return checkSelectedTextFirst; } set { Set(ref checkSelectedTextFirst, value); } }
        public bool IgnoreUpperCaseWords { get { return ignoreUpperCaseWords; } set { Set(ref ignoreUpperCaseWords, value); } }
        public bool IgnoreRepeatedWords { get { return ignoreRepeatedWords; } set { Set(ref ignoreRepeatedWords, value); } }
        public bool IgnoreMixedCaseWords { get { return ignoreMixedCaseWords; } set { Set(ref ignoreMixedCaseWords, value); } }
        public bool IgnoreWordsWithNumbers { get { return ignoreWordsWithNumbers; } set { Set(ref ignoreWordsWithNumbers, value); } }
        public bool IgnoreUrls { get { return ignoreUrls; } set { Set(ref ignoreUrls, value); } }
        public bool IgnoreEmails { get { return ignoreEmails; } set { Set(ref ignoreEmails, value); } }
        /// <summary>
        /// Read-side accessors for subclasses and code inside the assembly; they return the same
        /// fields as the public properties.
        /// </summary>
        protected internal bool IsCheckFromCursorPos() { return checkFromCursorPos; }
        protected internal bool IsCheckSelectedTextFirst() { return checkSelectedTextFirst; }
        protected internal bool IsIgnoreUpperCaseWords() { return ignoreUpperCaseWords; }
        protected internal bool IsIgnoreRepeatedWords() { return ignoreRepeatedWords; }
        protected internal bool IsIgnoreMixedCaseWords() { return ignoreMixedCaseWords; }
        protected internal bool IsIgnoreWordsWithNumbers() { return ignoreWordsWithNumbers; }
        protected internal bool IsIgnoreUrls() { return ignoreUrls; }
        protected internal bool IsIgnoreEmails() { return ignoreEmails; }
    }

    public class SuggestionBase {
        public SuggestionBase(string suggestion, int distance) { Suggestion = suggestion; Distance = distance; }
        public string Suggestion { get; private set; }
        /// <summary>
        /// Edit distance from the misspelled word, the primary sort key in GetSuggestions.
        /// </summary>
        public int Distance { get; private set; }
    }
    public class SuggestionCollection : List<SuggestionBase> { }

    /// <summary>A plain word list, one word a line.</summary>
    public class SpellCheckerDictionary {
        /// <summary>
        /// Case-insensitive, so 'Word' and 'word' are one entry and Contains matches either.
        /// </summary>
        protected readonly HashSet<string> Words = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        public SpellCheckerDictionary(string fileName) {
            FileName = fileName;
            // A missing file gives an empty dictionary. Lines are trimmed, blank lines are skipped
            // and duplicates merge.
            if(File.Exists(fileName))
                foreach(string line in File.ReadAllLines(fileName))
                    if(line.Trim().Length > 0) Words.Add(line.Trim());
        }
        public string FileName { get; private set; }
        public bool Contains(string word) { return Words.Contains(word); }
        public IEnumerable<string> WordList { get { return Words; } }
    }
    /// <summary>The user's own words: each added word is saved to the file at once.</summary>
    public class SpellCheckerCustomDictionary : SpellCheckerDictionary {
        public SpellCheckerCustomDictionary(string fileName) : base(fileName) { }
        public void AddWord(string word) {
            // Add returns false for a word already present in any letter case, so only a new word
            // rewrites the file. The file is written whole from the set.
            if(Words.Add(word)) File.WriteAllLines(FileName, new List<string>(Words).ToArray());
        }
    }

    public class SpellCheckerFormsManager {
        readonly SpellChecker spellChecker;
        SpellingFormBase spellingForm;
        SpellingFormHelper helper;
        public SpellCheckerFormsManager(SpellChecker spellChecker) { this.spellChecker = spellChecker; }
        /// <summary>
        /// The form of the control being checked, or null outside Check; in that case the dialog
        /// has no owner.
        /// </summary>
        public IWin32Window DialogOwner { get { return spellChecker.CheckedControl == null ? null : spellChecker.CheckedControl.FindForm(); } }
        public SpellingFormBase SpellingForm {
            get {
                // A new form is made when none exists, the old one is disposed, or
                // SpellingFormType has changed. A new helper is bound to it each time, so helper
                // always belongs to the current form. The type must derive from SpellingFormBase,
                // or the cast throws.
                if(spellingForm == null || spellingForm.IsDisposed || spellingForm.GetType() != spellChecker.SpellingFormType) {
                    spellingForm = (SpellingFormBase)Activator.CreateInstance(spellChecker.SpellingFormType);
                    spellingForm.SpellChecker = spellChecker;
                    helper = spellingForm.CreateHelper();
                }
                return spellingForm;
            }
        }
        // Shows the error in the spelling form and waits there until the user has chosen an operation.
        public void ShowSpellCheckForm(SearchStrategy strategy) {
            SpellingFormBase form = SpellingForm;
            helper.OnNewErrorFound(strategy.ActiveError);
            // Cleared so that the result comes from a choice made for this error.
            form.DialogResult = DialogResult.None;
            // Any result other than OK, such as closing the window, cancels the check unless the
            // strategy is already in the UserStop state.
            if(form.ShowDialog(DialogOwner) != DialogResult.OK && strategy.State != StrategyState.UserStop)
                strategy.DoSpellCheckOperation(SpellCheckOperation.Cancel, string.Empty);
        }
        public void HideSpellCheckForm(Type formType) {
            if(spellingForm != null && spellingForm.GetType() == formType && spellingForm.Visible) spellingForm.Hide();
        }
    }

    /// <summary>
    /// Checks the spelling of controls' text against its dictionaries, in a dialog (Check) or as the
    /// user types (SpellCheckMode.AsYouType on the controls of ParentContainer).
    /// </summary>
    public class SpellChecker : Component, ISpellCheckHandler {
        readonly List<SpellCheckerDictionary> dictionaries = new List<SpellCheckerDictionary>();
        readonly HashSet<string> ignoreList = new HashSet<string>();
        readonly OptionsSpelling optionsSpelling = new OptionsSpelling();
        readonly CheckAsYouTypeOptions checkAsYouTypeOptions = new CheckAsYouTypeOptions();
        readonly CheckAsYouTypeManager manager;
        readonly SpellCheckerFormsManager formsManager;
        SpellCheckMode spellCheckMode;
        Control parentContainer, checkedControl;
        FormFocusSpy focusSpy;
        /// <summary>
        /// Set only while Check runs; whether it is null tells the two AsYouType mode properties
        /// below apart.
        /// </summary>
        SearchStrategy searchStrategy;
        public SpellChecker() {
            manager = new CheckAsYouTypeManager(this);
            formsManager = new SpellCheckerFormsManager(this);
            SpellingFormType = typeof(SpellingForm);
        }
        public List<SpellCheckerDictionary> Dictionaries { get { return dictionaries; } }
        public HashSet<string> IgnoreList { get { return ignoreList; } }
        public OptionsSpelling OptionsSpelling { get { return optionsSpelling; } }
        public CheckAsYouTypeOptions CheckAsYouTypeOptions { get { return checkAsYouTypeOptions; } }
        public CheckAsYouTypeManager Manager { get { return manager; } }
        public SpellCheckerFormsManager FormsManager { get { return formsManager; } }
        public Control CheckedControl { get { return checkedControl; } }
        public SearchStrategy SearchStrategy { get { return searchStrategy; } }
        public Type SpellingFormType { get; set; }
        public bool ThreadChecking { get; set; }
        public bool IsOptionsRestoring { get; protected set; }
        public Control EditControl { get { return manager.EditControl; } }
        public bool IsCheckAsYouTypeMode { get { return spellCheckMode == SpellCheckMode.AsYouType && searchStrategy == null; } }
        public bool IsCheckAsYouTypeAndDialogMode { get { return spellCheckMode == SpellCheckMode.AsYouType && searchStrategy != null; } }
        public SpellCheckerCustomDictionary CustomDictionary {
            get {
                foreach(SpellCheckerDictionary dictionary in dictionaries)
                    if(dictionary is SpellCheckerCustomDictionary) return (SpellCheckerCustomDictionary)dictionary;
                return null;
            }
        }
        public Control ParentContainer {
            get { return parentContainer; }
            set { parentContainer = value; UpdateFocusSpy(); }
        }
        public SpellCheckMode SpellCheckMode {
            get { return spellCheckMode; }
            set { spellCheckMode = value; UpdateFocusSpy(); }
        }
        /// <summary>
        /// Runs whenever ParentContainer or SpellCheckMode is set. Any old spy is disposed, and a
        /// new one exists only in AsYouType mode with a container.
        /// </summary>
        void UpdateFocusSpy() {
            if(focusSpy != null) focusSpy.Dispose();
            focusSpy = null;
            if(spellCheckMode == SpellCheckMode.AsYouType && parentContainer != null) focusSpy = new FormFocusSpy(parentContainer, this);
        }
        public event FormShowingEventHandler CheckCompleteFormShowing;
        public void OnCheckCompleteFormShowing(FormShowingEventArgs e) {
            if(CheckCompleteFormShowing != null) CheckCompleteFormShowing(this, e);
        }
        /// <summary>
        /// Only TextBoxBase controls qualify, matching the cast in
        /// CheckAsYouTypeManager.CheckControl.
        /// </summary>
        public bool CanCheckControlQuiet(Control control) { return control is TextBoxBase; }
        public bool GetShowSpellCheckMenu(Control control) { return CanCheckControlQuiet(control); }
        public void SubscribeToTextEditEvent(Control control) { manager.Attach(control); }
        public void UnsubscribeFromTextEditEvent(Control control) { manager.Detach(control); }
        public void CheckControlWhenGotFocus(Control control) { manager.CheckControl(control); }

        public bool IsWordInDictionary(string word) {
            // A word is accepted if any dictionary holds it; with no dictionaries, every word is
            // reported.
            foreach(SpellCheckerDictionary dictionary in dictionaries)
                if(dictionary.Contains(word)) return true;
            return false;
        }
        public void AddToDictionary(string word) {
            SpellCheckerCustomDictionary custom = CustomDictionary;
            // Without a custom dictionary the word is stored nowhere.
            if(custom != null) custom.AddWord(word);
        }
        // Dictionary words near the word by edit distance, nearest first.
        public SuggestionCollection GetSuggestions(string word) {
            SuggestionCollection result = new SuggestionCollection();
            string lower = word.ToLowerInvariant();
            // The allowed distance is 1 for words of up to 4 letters and 2 beyond. For 'Teh',
            // 'ten' scores 1 and is offered as 'Ten', while 'the' scores 2 (two substitutions) and
            // is left out.
            int limit = word.Length <= 4 ? 1 : 2;
            foreach(SpellCheckerDictionary dictionary in dictionaries)
                foreach(string candidate in dictionary.WordList) {
                    // Lengths that differ by more than the limit cannot be within it, so their
                    // distance is not computed.
                    if(Math.Abs(candidate.Length - word.Length) > limit) continue;
                    int distance = EditDistance(lower, candidate.ToLowerInvariant());
                    // Compared in lower case. The same word from a second dictionary is skipped
                    // whatever its case.
                    if(distance > limit || result.Exists(s => string.Equals(s.Suggestion, candidate, StringComparison.OrdinalIgnoreCase))) continue;
                    // A capital first letter of the misspelled word is copied onto the suggestion.
                    string suggestion = char.IsUpper(word[0]) ? char.ToUpper(candidate[0]) + candidate.Substring(1) : candidate;
                    result.Add(new SuggestionBase(suggestion, distance));
                }
            // Nearest first; equal distances are ordered by ordinal string comparison.
            result.Sort((a, b) => a.Distance != b.Distance ? a.Distance.CompareTo(b.Distance) : string.CompareOrdinal(a.Suggestion, b.Suggestion));
            return result;
        }
        /// <summary>
        /// Levenshtein distance kept in two rows: previous holds row i-1 and current holds row i.
        /// The swap makes the finished row previous, which is why the answer is read from there.
        /// 'cat' to 'cut' gives 1.
        /// </summary>
        static int EditDistance(string a, string b) {
            int[] previous = new int[b.Length + 1], current = new int[b.Length + 1];
            for(int j = 0; j <= b.Length; j++) previous[j] = j;
            for(int i = 1; i <= a.Length; i++) {
                current[0] = i;
                for(int j = 1; j <= b.Length; j++)
                    current[j] = Math.Min(Math.Min(current[j - 1], previous[j]) + 1, previous[j - 1] + (a[i - 1] == b[j - 1] ? 0 : 1));
                int[] swap = previous; previous = current; current = swap;
            }
            return previous[b.Length];
        }

        // Checks the control's text in the spelling dialog; the chosen changes land in the control.
        public void Check(Control control) {
            TextBoxBase textBox = control as TextBoxBase;
            // The selection is checked first when it is non-empty and that option is on.
            // Otherwise, a caret past position 0 starts the check there if CheckFromCursorPos is
            // on. Anything else checks the whole text.
            bool selectionFirst = textBox != null && textBox.SelectionLength > 0 && optionsSpelling.IsCheckSelectedTextFirst();
            bool fromCursor = textBox != null && !selectionFirst && textBox.SelectionStart > 0 && optionsSpelling.IsCheckFromCursorPos();
            // The range ends at the selection end or, from the cursor, at the text end. A
            // 5-character selection at 10 gives 10..15; a caret at 10 in 50 characters gives
            // 10..50.
            SearchStrategy strategy = selectionFirst || fromCursor
                ? new PartTextSearchStrategy(this, null, textBox.SelectionStart, selectionFirst ? textBox.SelectionStart + textBox.SelectionLength : textBox.TextLength, fromCursor)
                : (SearchStrategy)new SimpleTextSearchStrategy(this, null);
            strategy.EditControl = control;
            strategy.Text = control.Text;
            checkedControl = control;
            searchStrategy = strategy;
            // finally clears the strategy and the checked control even if the check throws, so
            // IsCheckAsYouTypeMode and DialogOwner return to their idle values.
            try {
                strategy.Check();
            } finally {
                strategy.Dispose();
                searchStrategy = null;
                checkedControl = null;
            }
            // Words ignored or added in the dialog lose their underline.
            if(manager.EditControl == control) manager.NeedRecheck = true;
        }
        // Where the white space before start begins, as a deleted repeated word goes with its gap.
        internal static int GapStart(string text, int start) {
            while(start > 0 && char.IsWhiteSpace(text[start - 1])) start--;
            return start;
        }
        internal static void ReplaceText(Control control, int start, int length, string text) {
            TextBoxBase textBox = control as TextBoxBase;
            if(textBox == null) {
                // Controls that are not text boxes get their whole Text rebuilt: 'abcdef' with
                // start 2, length 2 and 'X' becomes 'abXef'.
                control.Text = control.Text.Substring(0, start) + text + control.Text.Substring(start + length);
                return;
            }
            // Selecting the span and assigning SelectedText replaces it in place.
            textBox.Select(start, length);
            textBox.SelectedText = text;
        }
        protected override void Dispose(bool disposing) {
            if(disposing) {
                // The spy and the as-you-type manager are released only on an explicit dispose;
                // the manager's Dispose detaches every control.
                if(focusSpy != null) focusSpy.Dispose();
                focusSpy = null;
                manager.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
