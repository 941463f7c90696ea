/*
 * Defines text positions and a plain-text word finder. FindWord scans from a start index for the
 * next checkable token and returns its half-open span. At each word start it tries a whole URL or
 * e-mail chunk before an ordinary word.
 */
using System;
namespace DevExpress.XtraSpellChecker.Parser {
    public class Position {
        readonly int value;
        protected Position(int value) { this.value = value; }
        /// <summary>
        /// Position.Null and IntPosition.Null are the same object, holding -1.
        /// </summary>
        public static Position Null { get { return IntPosition.Null; } }
        public int ActualIntPosition { get { return value; } }
    }
    public class IntPosition : Position {
        public static new readonly IntPosition Null = new IntPosition(-1);
        public IntPosition(int value) : base(value) { }
    }
    public interface ISpellCheckTextController {
        string Text { get; set; }
        bool FindWord(int from, int end, out int start, out int finish);
    }
    /// <summary>
    /// Splits plain text into words: runs of letters and digits with inner apostrophes, or whole
    /// URLs and e-mail addresses; CJK characters belong to no word.
    /// </summary>
    public class SimpleTextController : ISpellCheckTextController {
        string text = string.Empty;
        public string Text { get { return text; } set { text = value ?? string.Empty; } }
        public static bool IsCjk(char c) {
            return (c >= 0x2E80 && c <= 0x9FFF) || (c >= 0xAC00 && c <= 0xD7AF) || (c >= 0xF900 && c <= 0xFAFF) || (c >= 0xFF00 && c <= 0xFFEF);
        }
        /// <summary>
        /// char.IsLetterOrDigit accepts CJK letters, so they are excluded here.
        /// </summary>
        static bool IsWordChar(char c) { return char.IsLetterOrDigit(c) && !IsCjk(c); }
        static bool IsApostrophe(char c) { return c == '\'' || c == '\u2019'; }
        public static bool IsUrl(string s) {
            return s.StartsWith("http://", StringComparison.OrdinalIgnoreCase) || s.StartsWith("https://", StringComparison.OrdinalIgnoreCase)
                || s.StartsWith("ftp://", StringComparison.OrdinalIgnoreCase) || s.StartsWith("www.", StringComparison.OrdinalIgnoreCase);
        }
        public static bool IsEmail(string s) {
            int at = s.IndexOf('@');
            return at > 0 && s.IndexOf('.', at) > at + 1;
        }
        public bool FindWord(int from, int end, out int start, out int finish) {
            // A from value below 0 starts at 0, and an end past the text stops at its length.
            end = Math.Min(end, text.Length);
            int i = Math.Max(from, 0);
            while(i < end) {
                // The URL and e-mail tests run only where a chunk of non-space text begins, so an
                // address inside a longer chunk is not found.
                if(i == 0 || char.IsWhiteSpace(text[i - 1])) {
                    int chunkEnd = i;
                    while(chunkEnd < end && !char.IsWhiteSpace(text[chunkEnd])) chunkEnd++;
                    string chunk = text.Substring(i, chunkEnd - i).TrimEnd('.', ',', ';', ':', '!', '?', ')', '"', '\'');
                    if(IsUrl(chunk) || IsEmail(chunk)) {
                        start = i;
                        finish = i + chunk.Length;
                        return true;
                    }
                }
                if(IsWordChar(text[i])) {
                    start = i;
                    while(i < end && (IsWordChar(text[i]) || (IsApostrophe(text[i]) && i + 1 < end && IsWordChar(text[i + 1]) && i > start))) i++;
                    finish = i;
                    return true;
                }
                i++;
            }
            // When no word is found, both out values equal the clamped end.
            start = finish = end;
            return false;
        }
    }
}
