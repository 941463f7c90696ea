/*
 * Checks plain strings against a small word list, using the search strategy the background checker
 * runs. The tests assert which words come back as errors, with their kind, positions and
 * suggestions. They also assert how the repeated-word and ignore options change that result.
 */
using System.Collections.Generic;
using System.Linq;
using DevExpress.XtraSpellChecker;
using DevExpress.XtraSpellChecker.Native;
using DevExpress.XtraSpellChecker.Rules;
using Xunit;

namespace SpellChecker.Tests {
    public class CheckTests {
        // The check of a text as the background checker runs it.
        static List<SpellCheckErrorBase> Check(DevExpress.XtraSpellChecker.SpellChecker checker, string text) {
            List<SpellCheckErrorBase> errors = new List<SpellCheckErrorBase>();
            AsyncSearchStrategy strategy = new AsyncSearchStrategy(checker, null);
            // Errors are collected from ActiveErrorChanged in the order they are raised, which the
            // tests read as text order.
            strategy.ActiveErrorChanged += (sender, e) => errors.Add(e.Error);
            strategy.Text = text;
            strategy.Check();
            // The strategy is disposed only after Check has raised all its errors; the collected
            // list stays valid after that.
            strategy.Dispose();
            return errors;
        }

        [Fact]
        public void UnknownWordsAreErrorsWithNearestSuggestionsFirst() {
            // The expected result leaves out "你好" and "mat". It reports "ct's" as one word with
            // its apostrophe.
            List<SpellCheckErrorBase> errors = Check(Ui.NewChecker(), "Hello wrlds, 你好 the ct's mat");
            Assert.Equal(new[] { "wrlds", "ct's" }, errors.Select(e => e.WrongWord));
            // "Hello " is 6 characters, so "wrlds" starts at 6 and finishes at 6 + 5 = 11.
            Assert.Equal(6, errors[0].StartPosition.ActualIntPosition);
            Assert.Equal(11, errors[0].FinishPosition.ActualIntPosition);
            // The nearest suggestion comes first: "worlds" needs one inserted letter, while "wild"
            // and "world" need more edits.
            Assert.Equal(new[] { "worlds", "wild", "world" }, errors[0].Suggestions.Select(s => s.Suggestion));
            Assert.IsAssignableFrom<NotInDictionaryWordError>(errors[0]);
        }

        [Fact]
        public void RepeatedWordIsAnErrorUnlessIgnored() {
            DevExpress.XtraSpellChecker.SpellChecker checker = Ui.NewChecker();
            SpellCheckErrorBase error = Check(checker, "the cat the the mat").Single();
            Assert.IsType<RepeatedWordError>(error);
            // Only the second "the" of the adjacent pair is reported: "the cat " is 8 characters
            // and "the " is 4 more, giving 12. The first "the" is not reported because "cat" comes
            // between it and the next one.
            Assert.Equal(12, error.StartPosition.ActualIntPosition);
            checker.OptionsSpelling.IgnoreRepeatedWords = true;
            Assert.Empty(Check(checker, "the cat the the mat"));
        }

        [Fact]
        public void IgnoreOptionsSkipTheWordsTheyName() {
            DevExpress.XtraSpellChecker.SpellChecker checker = Ui.NewChecker();
            const string text = "HELO iPhone cat9 http://www.exmple.com/x me@exmple.com 123";
            // With the default options every word here is skipped. "123" stays out of the list
            // even after the five options are turned off.
            Assert.Empty(Check(checker, text));
            checker.OptionsSpelling.IgnoreUpperCaseWords = false;
            checker.OptionsSpelling.IgnoreMixedCaseWords = false;
            checker.OptionsSpelling.IgnoreWordsWithNumbers = false;
            checker.OptionsSpelling.IgnoreUrls = false;
            checker.OptionsSpelling.IgnoreEmails = false;
            Assert.Equal(new[] { "HELO", "iPhone", "cat9", "http://www.exmple.com/x", "me@exmple.com" }, Check(checker, text).Select(e => e.WrongWord));
        }
    }
}
