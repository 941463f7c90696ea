/*
 * Tests checking as the user types on a real form. Typing builds a checker in AsYouType mode over
 * a multiline TextBox inside a shown form and disposes both afterwards. ErrorsWhen returns the
 * manager's errors only once their count matches, so no assertion reads a partial result. The
 * tests cover a changed option causing a new check, menu commands that edit the text or the
 * checker's lists, and suggestions reused for a word already found.
 */
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraSpellChecker;
using DevExpress.XtraSpellChecker.Native;
using DevExpress.XtraSpellChecker.Rules;
using DevExpress.XtraSpellChecker.Strategies;
using Xunit;

namespace SpellChecker.Tests {
    public class AsYouTypeTests {
        static void Typing(System.Action<DevExpress.XtraSpellChecker.SpellChecker, TextBox> body) {
            Ui.Run(() => {
                DevExpress.XtraSpellChecker.SpellChecker checker = Ui.NewChecker();
                using(Form form = new Form()) {
                    TextBox box = new TextBox();
                    box.Multiline = true;
                    box.Width = 300;
                    form.Controls.Add(box);
                    checker.ParentContainer = form;
                    checker.SpellCheckMode = SpellCheckMode.AsYouType;
                    form.Show();
                    body(checker, box);
                }
                // The checker is disposed after the using block has closed the form.
                checker.Dispose();
            });
        }
        static SpellCheckErrorBase[] ErrorsWhen(DevExpress.XtraSpellChecker.SpellChecker checker, int count) {
            Ui.WaitFor(() => checker.Manager.Errors.Length == count);
            return checker.Manager.Errors;
        }

        [Fact]
        public void TypedErrorsAreMarkedAndAnOptionChangeChecksAgain() {
            Typing((checker, box) => {
                box.Text = "helo world the the";
                // The second "the" is a repeated-word error, listed after "helo" by position.
                Assert.Equal(new[] { "helo", "the" }, ErrorsWhen(checker, 2).Select(e => e.WrongWord));
                // Turning on IgnoreRepeatedWords must cause a new check that drops the repeat
                // error.
                checker.OptionsSpelling.IgnoreRepeatedWords = true;
                Assert.Equal("helo", ErrorsWhen(checker, 1)[0].WrongWord);

                new AsyncChecker(null, checker, checker.Manager).Dispose();
                TextBox late = new TextBox();
                box.Parent.Controls.Add(late);
                // After the switch to OnDemand, typing in a newly added box must leave EditControl
                // null.
                checker.SpellCheckMode = SpellCheckMode.OnDemand;
                late.Text = "helo";
                Assert.Null(checker.EditControl);
            });
        }

        [Fact]
        public void MenuCommandsChangeTheTextOrTheCheckersState() {
            Typing((checker, box) => {
                box.Text = "helo world";
                var commands = checker.Manager.CreateCommands(ErrorsWhen(checker, 1)[0]);
                // Suggestions come first, then Ignore, Ignore All and Add to Dictionary.
                Assert.Equal(new[] { "hello", "Ignore", "Ignore All", "Add to Dictionary" }, commands.Select(c => c.Caption));
                commands[0].DoCommand();
                Assert.Equal("hello world", box.Text);
                ErrorsWhen(checker, 0);

                box.Text = "zzx cat zzx";
                commands = checker.Manager.CreateCommands(ErrorsWhen(checker, 2)[0]);
                // With no suggestions, a disabled placeholder takes index 0, so Ignore is at 1 and
                // Ignore All at 2.
                Assert.IsType<WinSpellCheckerNoSuggestionsCommand>(commands[0]);
                Assert.False(commands[0].Enabled);
                commands[1].DoCommand();
                SpellCheckErrorBase left = ErrorsWhen(checker, 1)[0];
                // Ignore applies only to the "zzx" at 0, so the one at 8 stays, matching the
                // ignore-once key of start index and word.
                Assert.Equal(8, left.StartPosition.ActualIntPosition);
                checker.Manager.CreateCommands(left)[2].DoCommand();
                ErrorsWhen(checker, 0);

                box.Text = "cat wrld";
                // The last command is Add to Dictionary, which puts the word into the custom
                // dictionary.
                checker.Manager.CreateCommands(ErrorsWhen(checker, 1)[0]).Last().DoCommand();
                ErrorsWhen(checker, 0);
                Assert.True(checker.CustomDictionary.Contains("wrld"));

                box.Text = "the the cat";
                commands = checker.Manager.CreateCommands(ErrorsWhen(checker, 1)[0]);
                // A repeated-word error offers only Delete Repeated Word and Ignore; deleting
                // removes the second "the" together with the space before it.
                Assert.Equal(new[] { "Delete Repeated Word", "Ignore" }, commands.Select(c => c.Caption));
                commands[0].DoCommand();
                Assert.Equal("the cat", box.Text);
            });
        }

        [Fact]
        public void SuggestionsAreReusedForAWordAlreadyFound() {
            Typing((checker, box) => {
                box.Text = "wrld";
                Assert.Equal(new[] { "wild", "world" }, ErrorsWhen(checker, 1)[0].Suggestions.Select(s => s.Suggestion));
                checker.CustomDictionary.AddWord("wold");
                box.Text = "cat wrld";
                Ui.WaitFor(() => checker.Manager.Errors.Any(e => e.StartPosition.ActualIntPosition == 4));
                // The new error for "wrld" keeps the suggestions found before "wold" was added,
                // while a direct GetSuggestions call includes it.
                Assert.Equal(new[] { "wild", "world" }, checker.Manager.Errors[0].Suggestions.Select(s => s.Suggestion));
                Assert.Contains("wold", checker.GetSuggestions("wrld").Select(s => s.Suggestion));
            });
        }
    }
}
