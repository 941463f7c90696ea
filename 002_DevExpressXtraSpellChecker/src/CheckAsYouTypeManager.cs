/*
 * Keeps the spelling errors of one edited text box up to date while the user types, and draws and
 * acts on them. Attached controls report text changes and right clicks here. Each change copies
 * the text and raises NeedRecheck, which hands the text to a lazily made AsyncChecker.
 * OnCheckFinished then copies that checker's error list into errors and asks the control to
 * repaint. After each paint, the control's ErrorPainter calls DrawErrors. A right click over an
 * error builds a menu from CreateCommands, whose work CheckAsYouTypeOperationsManager performs on
 * the control's text. Only the control last passed to CheckControl is checked and drawn.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraSpellChecker.Native;
using DevExpress.XtraSpellChecker.Parser;
using DevExpress.XtraSpellChecker.Rules;
using DevExpress.XtraSpellChecker.Strategies;
namespace DevExpress.XtraSpellChecker {
    /// <summary>
    /// Checks the text of the edited control on the background checker whenever it changes,
    /// underlines the errors found and offers the fixing commands on a right click.
    /// </summary>
    public class CheckAsYouTypeManager : IDisposable {
        readonly SpellChecker spellChecker;
        readonly CheckAsYouTypeOperationsManager operationsManager;
        readonly Dictionary<string, string> changeAllList = new Dictionary<string, string>();
        /// <summary>
        /// Each attached control with the painter that draws over it; Detach and Dispose walk this
        /// key set.
        /// </summary>
        readonly Dictionary<Control, ErrorPainter> attached = new Dictionary<Control, ErrorPainter>();
        /// <summary>
        /// Result of the last finished check. It is replaced only under its own lock, because
        /// OnCheckFinished fills it while painting and clicks read it.
        /// </summary>
        readonly List<SpellCheckErrorBase> errors = new List<SpellCheckErrorBase>();
        AsyncChecker checker;
        TextBoxWrapper wrapper;
        Control editControl;
        string text = string.Empty;
        /// <summary>
        /// volatile, so a flag set by text and option changes is seen at once by OnCheckFinished
        /// when it decides whether to discard a result.
        /// </summary>
        volatile bool needRecheck;
        bool isDisposing;
        public CheckAsYouTypeManager(SpellChecker spellChecker) {
            this.spellChecker = spellChecker;
            operationsManager = new CheckAsYouTypeOperationsManager(this);
        }
        public SpellChecker SpellChecker { get { return spellChecker; } }
        public CheckAsYouTypeOperationsManager OperationsManager { get { return operationsManager; } }
        public Dictionary<string, string> ChangeAllList { get { return changeAllList; } }
        public Control EditControl { get { return editControl; } }
        public IEditControlWrapper EditControlWrapper { get { return wrapper; } }
        public bool IsDisposing { get { return isDisposing; } }
        /// <summary>
        /// Returns a copy taken under the lock, so a caller can loop over it while a new result
        /// replaces the list.
        /// </summary>
        public SpellCheckErrorBase[] Errors { get { lock(errors) return errors.ToArray(); } }
        AsyncChecker Checker {
            get { return checker ?? (checker = new AsyncChecker(new GetThreadResultCallBack(OnCheckFinished), spellChecker, this)); }
        }
        // Set when the text or an option changed; starts a check unless one is running, which then
        // stops and starts again.
        public bool NeedRecheck {
            get { return needRecheck; }
            set {
                needRecheck = value;
                // While a check is running only the flag is set; OnCheckFinished sees it and
                // starts over with the newest text, so one checker run is in flight at a time.
                if(value && editControl != null && !isDisposing && !Checker.IsWorking) StartCheck();
            }
        }
        void StartCheck() {
            // Cleared before starting, so a change during this run sets the flag again and forces
            // another pass.
            needRecheck = false;
            Checker.Text = text;
            Checker.DoWork();
        }
        void OnCheckFinished(object sender, EventArgs e) {
            if(isDisposing) return;
            // The result belongs to text that has changed since, so it is dropped and the current
            // text is checked instead of showing stale underlines.
            if(needRecheck) {
                StartCheck();
                return;
            }
            // Lock order is the checker's list first, then errors.
            lock(Checker.ErrorList.SyncRoot)
                lock(errors) {
                    errors.Clear();
                    foreach(SpellCheckErrorBase error in Checker.ErrorList) errors.Add(error);
                }
            Control control = editControl;
            // BeginInvoke queues Invalidate on the control's UI thread. The handle test is needed
            // because BeginInvoke throws on a control that has no window.
            if(control != null && control.IsHandleCreated) control.BeginInvoke(new MethodInvoker(control.Invalidate));
        }
        public SpellCheckErrorBase GetErrorByWord(string word) { return Checker.GetErrorByWord(word); }
        public void Attach(Control control) {
            if(attached.ContainsKey(control)) return;
            attached[control] = new ErrorPainter(this, control);
            control.TextChanged += OnTextChanged;
            control.MouseUp += OnMouseUp;
            // The first attached control becomes the checked one; the others wait for a text
            // change.
            if(editControl == null) CheckControl(control);
        }
        public void Detach(Control control) {
            ErrorPainter painter;
            if(!attached.TryGetValue(control, out painter)) return;
            attached.Remove(control);
            painter.Release();
            control.TextChanged -= OnTextChanged;
            control.MouseUp -= OnMouseUp;
            if(editControl == control) {
                editControl = null;
                wrapper = null;
                lock(errors) errors.Clear();
            }
        }
        public void CheckControl(Control control) {
            editControl = control;
            // The cast requires a TextBoxBase and throws for any other control.
            wrapper = new TextBoxWrapper((TextBoxBase)control, Checker);
            text = control.Text;
            NeedRecheck = true;
        }
        void OnTextChanged(object sender, EventArgs e) {
            // A change in another attached control switches checking to it, and CheckControl reads
            // its text and requests the check itself.
            if(sender != editControl) {
                CheckControl((Control)sender);
                return;
            }
            text = editControl.Text;
            NeedRecheck = true;
        }
        void OnMouseUp(object sender, MouseEventArgs e) {
            if(e.Button == MouseButtons.Right) ShowContextMenu((Control)sender, e.Location);
        }
        public SpellCheckErrorBase GetErrorAt(int position) {
            lock(errors)
                foreach(SpellCheckErrorBase error in errors)
                    if(error.StartPosition.ActualIntPosition <= position && position <= error.FinishPosition.ActualIntPosition) return error;
            return null;
        }
        public List<SpellCheckerCommand> CreateCommands(SpellCheckErrorBase error) {
            List<SpellCheckerCommand> commands = new List<SpellCheckerCommand>();
            // A repeated word offers only Delete and Ignore. Any other error offers its
            // suggestions, then Ignore, Ignore All and Add to Dictionary.
            bool repeated = error.RulesController.IsRepeatedWordError(error);
            if(repeated)
                commands.Add(new WinSpellCheckerDeleteCommand(operationsManager, spellChecker));
            else {
                foreach(SuggestionBase suggestion in error.Suggestions) {
                    // Caps the change items at SuggestionCount. With 3 suggestions and a count of
                    // 2, the menu gets 2 changes plus the 3 fixed items. A count of 0 breaks at
                    // once and yields the no-suggestions item.
                    if(commands.Count == spellChecker.CheckAsYouTypeOptions.SuggestionCount) break;
                    WinSpellCheckerChangeCommand change = new WinSpellCheckerChangeCommand(operationsManager, spellChecker);
                    change.Suggestion = suggestion.Suggestion;
                    commands.Add(change);
                }
                if(commands.Count == 0) commands.Add(new WinSpellCheckerNoSuggestionsCommand(operationsManager));
            }
            commands.Add(new WinSpellCheckerIgnoreCommand(operationsManager));
            if(!repeated) {
                commands.Add(new WinSpellCheckerIgnoreAllCommand(operationsManager));
                commands.Add(new WinSpellCheckerAddToDictionaryCommand(operationsManager));
            }
            // Every command, including the no-suggestions item, acts on the error's span and word.
            foreach(SpellCheckerCommand command in commands) {
                command.Start = error.StartPosition;
                command.Finish = error.FinishPosition;
                command.Word = error.WrongWord;
            }
            return commands;
        }
        public void ShowContextMenu(Control control, Point point) {
            if(control != editControl || wrapper == null) return;
            SpellCheckErrorBase error = GetErrorAt(wrapper.GetPositionByPoint(point).ActualIntPosition);
            if(error == null) return;
            ContextMenuStrip menu = new ContextMenuStrip();
            foreach(SpellCheckerCommand command in CreateCommands(error)) {
                // A per-iteration copy, so each Click handler keeps its own command rather than a
                // shared loop variable.
                SpellCheckerCommand current = command;
                ToolStripItem item = menu.Items.Add(command.Caption);
                item.Enabled = command.Enabled;
                item.Click += delegate { current.DoCommand(); };
            }
            menu.Show(control, point);
        }
        internal void DrawErrors(Control control) {
            TextBoxWrapper current = wrapper;
            if(control != editControl || current == null) return;
            // Errors found for an older, longer text may reach past the current end; those are
            // skipped below.
            int length = control.Text.Length;
            CheckAsYouTypeOptions options = spellChecker.CheckAsYouTypeOptions;
            using(Graphics g = current.GetGraphics())
            using(Pen pen = new Pen(options.Color)) {
                foreach(SpellCheckErrorBase error in Errors) {
                    if(error.FinishPosition.ActualIntPosition > length) continue;
                    Point a = current.GetPointByPosition(error.StartPosition);
                    Point b = current.GetPointByPosition(error.FinishPosition);
                    // When the start and finish points lie on different rows, the underline's end
                    // is taken as the start plus the measured width of the word.
                    if(b.Y != a.Y) b.X = a.X + DevExpress.Utils.Text.TextUtils.GetStringSize(g, error.WrongWord, control.Font).Width;
                    if(options.UnderlineStyle == UnderlineStyle.Line) {
                        g.DrawLine(pen, a.X, a.Y, b.X, a.Y);
                        continue;
                    }
                    // In wavy style, 2-pixel segments alternate direction. Offset 0 draws from a.Y
                    // down to a.Y+1, offset 2 from a.Y+1 back to a.Y, and offset 4 goes down
                    // again, giving a zigzag one pixel high.
                    for(int x = a.X; x < b.X; x += 2)
                        g.DrawLine(pen, x, a.Y + (x - a.X) % 4 / 2, x + 2, a.Y + 1 - (x - a.X) % 4 / 2);
                }
            }
        }
        public void Dispose() {
            // Set first, so OnCheckFinished and NeedRecheck do nothing during teardown.
            isDisposing = true;
            // The keys are copied because Detach removes entries, and changing a Dictionary while
            // enumerating it throws.
            foreach(Control control in new List<Control>(attached.Keys)) Detach(control);
            if(checker != null) checker.Dispose();
            checker = null;
        }
        // Draws the underlines after the control has painted itself.
        class ErrorPainter : NativeWindow {
            readonly CheckAsYouTypeManager manager;
            readonly Control control;
            /// <summary>
            /// Follows the control's handle events, so the painter reattaches when the control
            /// recreates its window and lets go when the window is destroyed. An existing handle is
            /// taken at once.
            /// </summary>
            public ErrorPainter(CheckAsYouTypeManager manager, Control control) {
                this.manager = manager;
                this.control = control;
                control.HandleCreated += OnHandleCreated;
                control.HandleDestroyed += OnHandleDestroyed;
                if(control.IsHandleCreated) AssignHandle(control.Handle);
            }
            void OnHandleCreated(object sender, EventArgs e) { AssignHandle(control.Handle); }
            void OnHandleDestroyed(object sender, EventArgs e) { ReleaseHandle(); }
            public void Release() {
                control.HandleCreated -= OnHandleCreated;
                control.HandleDestroyed -= OnHandleDestroyed;
                ReleaseHandle();
            }
            protected override void WndProc(ref Message m) {
                // The control paints first, so the underlines drawn afterwards lie on top instead
                // of being painted over.
                base.WndProc(ref m);
                if(m.Msg == 0x000F) manager.DrawErrors(control);
            }
        }
    }
    /// <summary>
    /// Carries out the menu commands on the checked control's text. After choices that change what
    /// counts as an error, it requests a recheck.
    /// </summary>
    public class CheckAsYouTypeOperationsManager : TextOperationsManager {
        readonly CheckAsYouTypeManager manager;
        public CheckAsYouTypeOperationsManager(CheckAsYouTypeManager manager) : base(manager.SpellChecker) { this.manager = manager; }
        public override void ReplaceWord(Position start, Position finish, string word) {
            // The length is finish minus start: replacing 'teh' at 4..7 with 'the' replaces 3
            // characters from position 4.
            SpellChecker.ReplaceText(manager.EditControl, start.ActualIntPosition, finish.ActualIntPosition - start.ActualIntPosition, word);
        }
        public void Delete(Position start, Position finish) {
            // The white space before the word is removed too. In 'the the', a repeated error at
            // 4..7 starts its cut at 3, leaving 'the'.
            int from = SpellChecker.GapStart(manager.EditControl.Text, start.ActualIntPosition);
            SpellChecker.ReplaceText(manager.EditControl, from, finish.ActualIntPosition - from, string.Empty);
        }
        public void AddToDictionary(Position start, Position finish, string word) {
            SpellChecker.AddToDictionary(word);
            // The text itself is unchanged, so only the recheck removes the underline of the added
            // word.
            manager.NeedRecheck = true;
        }
        public bool CanAddAddToDictionaryItem() { return SpellChecker.CustomDictionary != null; }
        public override void IgnoreOnce(Position start, Position finish, string word) {
            base.IgnoreOnce(start, finish, word);
            manager.NeedRecheck = true;
        }
        public override void IgnoreAll(string word) {
            base.IgnoreAll(word);
            manager.NeedRecheck = true;
        }
    }
}
