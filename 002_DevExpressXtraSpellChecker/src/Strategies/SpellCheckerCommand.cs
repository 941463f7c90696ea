/*
 * Holds the decisions made on a text being checked as the user types, and the menu commands that
 * act on one error. Each command carries the word and its Start and Finish and calls into a
 * TextOperationsManager; DoCommand runs it only when Enabled is true. The manager records
 * ignore-once entries by start index and word and adds ignore-all words to the checker's
 * IgnoreList; IsException reports either. Each access locks the collection it touches.
 */
using System.Collections.Generic;
using DevExpress.XtraSpellChecker.Parser;
namespace DevExpress.XtraSpellChecker.Strategies {
    /// <summary>
    /// Changes and ignore decisions on a checked text; the as-you-type manager applies them to its control.
    /// </summary>
    public abstract class TextOperationsManager {
        readonly SpellChecker spellChecker;
        /// <summary>
        /// The key is the start index and the exact word, and the finish is not part of it, so the
        /// same word at another index is still an error.
        /// </summary>
        readonly HashSet<KeyValuePair<int, string>> ignoredOnce = new HashSet<KeyValuePair<int, string>>();
        protected TextOperationsManager(SpellChecker spellChecker) { this.spellChecker = spellChecker; }
        public SpellChecker SpellChecker { get { return spellChecker; } }
        public abstract void ReplaceWord(Position start, Position finish, string word);
        public virtual void IgnoreOnce(Position start, Position finish, string word) {
            lock(ignoredOnce) ignoredOnce.Add(new KeyValuePair<int, string>(start.ActualIntPosition, word));
        }
        public virtual void IgnoreAll(string word) {
            lock(spellChecker.IgnoreList) spellChecker.IgnoreList.Add(word);
        }
        /// <summary>
        /// The IgnoreList is checked first. After IgnoreOnce at 8 for "zzx", a "zzx" at 8 is an
        /// exception and one at 0 is not.
        /// </summary>
        public virtual bool IsException(Position start, Position finish, string word) {
            lock(spellChecker.IgnoreList)
                if(spellChecker.IgnoreList.Contains(word)) return true;
            lock(ignoredOnce) return ignoredOnce.Contains(new KeyValuePair<int, string>(start.ActualIntPosition, word));
        }
    }
    public abstract class SpellCheckerCommand {
        readonly TextOperationsManager operationsManager;
        protected SpellCheckerCommand(TextOperationsManager operationsManager) { this.operationsManager = operationsManager; }
        protected TextOperationsManager OperationsManager { get { return operationsManager; } }
        public Position Start { get; set; }
        public Position Finish { get; set; }
        public string Word { get; set; }
        public abstract string Caption { get; }
        public virtual bool Enabled { get { return true; } }
        public void DoCommand() {
            if(Enabled) DoCommandCore();
        }
        protected abstract void DoCommandCore();
    }
    public class SpellCheckerChangeCommand : SpellCheckerCommand {
        public SpellCheckerChangeCommand(TextOperationsManager operationsManager) : base(operationsManager) { }
        public string Suggestion { get; set; }
        public override string Caption { get { return Suggestion; } }
        /// <summary>
        /// A null suggestion becomes an empty string, which replaces the word with nothing.
        /// </summary>
        protected override void DoCommandCore() { OperationsManager.ReplaceWord(Start, Finish, Suggestion ?? string.Empty); }
    }
    public class SpellCheckerNoSuggestionsCommand : SpellCheckerCommand {
        public SpellCheckerNoSuggestionsCommand(TextOperationsManager operationsManager) : base(operationsManager) { }
        public override string Caption { get { return string.Empty; } }
        /// <summary>
        /// Never enabled, so DoCommand does nothing; the command only fills the place where
        /// suggestions would go.
        /// </summary>
        public override bool Enabled { get { return false; } }
        protected override void DoCommandCore() { }
    }
}
