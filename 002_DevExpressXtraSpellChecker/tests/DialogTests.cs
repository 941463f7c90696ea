/*
 * Drives the spelling dialog while Check runs. A Windows Forms timer, started by Answer before
 * Check, polls the dialog, notes each wrong word and clicks the scripted buttons. Afterwards the
 * tests assert the text left in the box, the words shown and whether the completion event was
 * raised. CheckInForm wraps each test body in Ui.Run, with a text box on a shown form and a fresh
 * checker.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace SpellChecker.Tests {
    public class DialogTests {
        // Each time the spelling form waits for an answer, notes its wrong word and clicks the next named
        // button; a message box is answered Yes.
        static List<string> Answer(DevExpress.XtraSpellChecker.SpellChecker checker, params string[] buttons) {
            List<string> shown = new List<string>();
            Form form = checker.FormsManager.SpellingForm;
            Timer timer = new Timer();
            // The timer polls every 50 ms and only ticks while a message loop is running, such as
            // the one the dialog runs during Check.
            timer.Interval = 50;
            timer.Tick += delegate {
                // OpenForms is copied first because setting DialogResult on a modal form closes
                // it, which would change the collection during enumeration.
                foreach(Form open in Application.OpenForms.Cast<Form>().ToArray())
                    if(open.Modal && open.GetType().Name.Contains("MessageBox")) open.DialogResult = DialogResult.Yes;
                // A hidden form has no prompt to answer. A DialogResult other than None means a
                // click is already closing the form, so the same prompt is not answered twice.
                if(!form.Visible || form.DialogResult != DialogResult.None) return;
                // The first TextBox on the form is taken as the wrong word. After adding it,
                // shown.Count - 1 picks the matching button: the first word gives Count 1, which
                // picks buttons[0]. A prompt beyond the named buttons makes the index run past the
                // array inside the tick.
                shown.Add(form.Controls.OfType<TextBox>().First().Text);
                ((Button)form.Controls.Find(buttons[shown.Count - 1], false)[0]).PerformClick();
            };
            timer.Start();
            // The list is still empty here; it fills while Check runs, so callers read it only
            // after Check returns.
            return shown;
        }

        static void CheckInForm(string text, System.Action<DevExpress.XtraSpellChecker.SpellChecker, TextBox> body) {
            Ui.Run(() => {
                using(Form form = new Form()) {
                    TextBox box = new TextBox();
                    box.Text = text;
                    form.Controls.Add(box);
                    form.Show();
                    // The caret goes to the start with nothing selected, so the whole text is
                    // checked from the beginning.
                    box.Select(0, 0);
                    body(Ui.NewChecker(), box);
                }
            });
        }

        [Fact]
        public void DialogChangesLandInTheControlAndTheFinishIsReported() {
            CheckInForm("helo world the ct sat, ct on the mat", (checker, box) => {
                bool finished = false;
                // The handler records that the check finished. Handled is set to true so no
                // completion window needs answering.
                checker.CheckCompleteFormShowing += (sender, e) => { finished = true; e.Handled = true; };
                List<string> shown = Answer(checker, "btnChange", "btnChangeAll");
                checker.Check(box);
                // "helo" takes Change and becomes "hello". The first "ct" takes Change All, which
                // fixes both occurrences, so only two prompts appear.
                Assert.Equal("hello world the cat sat, cat on the mat", box.Text);
                Assert.Equal(new[] { "helo", "ct" }, shown);
                Assert.True(finished);
                Assert.False(checker.FormsManager.SpellingForm.Visible);
            });
        }

        [Fact]
        public void IgnoreStopsAtTheNextOccurrenceIgnoreAllDoesNotAndCancelEndsWithoutFinish() {
            CheckInForm("ct sat ct mat ct", (checker, box) => {
                int finished = 0;
                checker.CheckCompleteFormShowing += (sender, e) => { finished++; e.Handled = true; };
                List<string> shown = Answer(checker, "btnIgnore", "btnIgnoreAll");
                checker.Check(box);
                // Ignore skips only the first "ct", so the second prompts again. Ignore All then
                // covers the third, giving two prompts and one finish.
                Assert.Equal(new[] { "ct", "ct" }, shown);
                Assert.Equal(1, finished);

                box.Text = "the mat zzx";
                box.Select(0, 0);
                // A second checker, whose handler increments the same counter, shows whether
                // Cancel reaches completion.
                DevExpress.XtraSpellChecker.SpellChecker other = Ui.NewChecker();
                other.CheckCompleteFormShowing += (sender, e) => { finished++; e.Handled = true; };
                Answer(other, "btnCancel");
                other.Check(box);
                // The count staying at 1 and the unchanged text show that Cancel ends the check
                // without completing and without edits.
                Assert.Equal(1, finished);
                Assert.Equal("the mat zzx", box.Text);
                Assert.False(other.FormsManager.SpellingForm.Visible);
            });
        }
    

        [Fact]
        public void SelectionIsCheckedFirstThenTheRestAfterAsking() {
            CheckInForm("ct on zzx dog qqx", (checker, box) => {
                checker.CheckCompleteFormShowing += (sender, e) => e.Handled = true;
                // "ct on " is 6 characters, so the selection is "zzx". It is prompted first, then
                // after the Yes answer the rest follows: "qqx" after the selection, then "ct" from
                // the start.
                box.Select(6, 3);
                List<string> shown = Answer(checker, "btnIgnore", "btnIgnore", "btnIgnore");
                checker.Check(box);
                Assert.Equal(new[] { "zzx", "qqx", "ct" }, shown);
            });
        }
    }
}
