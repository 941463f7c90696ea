/*
 * Adapts a WinForms TextBoxBase to the spell checker's edit-control interface. It converts between
 * character positions (IntPosition) and client points, reports the visible text, and forwards
 * invalidation to the control. Text, FirstVisibleLine and the visible-line helpers can be called
 * off the UI thread. In that case they marshal to the control with BeginInvoke and wait for either
 * the result or the checker's ExitEvent, returning a fallback (empty string, 0 or false) if exit
 * fires first. GetVisibleText combines these helpers, and the per-font underline offsets are
 * cached in indents.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;
using DevExpress.XtraSpellChecker.Parser;
using DevExpress.Utils.Text;
namespace DevExpress.XtraSpellChecker.Native {
	public class TextBoxWrapper : IEditControlWrapper {
		TextBoxBase textBox = null;
		/// <summary>
		/// Per-Font cache of the vertical offset from GetIndentCore; GetPointByPositionCore adds it
		/// to Y.
		/// </summary>
		Hashtable indents = new Hashtable();
		AsyncChecker checker;
		private const int EM_GETFIRSTVISIBLELINE = 0x00CE;
		public TextBoxWrapper(TextBoxBase textBox, AsyncChecker checker) {
			this.textBox = textBox;
			this.checker = checker;
		}
		public TextBoxBase TextBox { get { return textBox; } }
		public bool Enabled {
			get { return TextBox.Enabled; }
		}
		public bool ReadOnly {
			get { return TextBox.ReadOnly; }
		}
		public Graphics GetGraphics() {
			return Graphics.FromHwnd(textBox.Handle);
		}
		/// <summary>
		/// Null maps to IntPosition.Null; any Position that is not an IntPosition becomes null
		/// through the as cast.
		/// </summary>
		protected IntPosition GetIntPositionInstance(Position pos) {
			if(pos == null) return IntPosition.Null;
			return pos as IntPosition;
		}
		public Point GetPointByLine(int lineNumber) {
			int pos = textBox.GetFirstCharIndexFromLine(lineNumber);
			return GetPointByPosition(new IntPosition(pos));
		}
		public int GetLineByPosition(Position pos) {
			return textBox.GetLineFromCharIndex(GetIntPositionInstance(pos).ActualIntPosition);
		}
		[DllImport("USER32.dll", EntryPoint = "SendMessage")]
        static extern int SendMessage(IntPtr hWnd, int Msg, IntPtr wParam, IntPtr lParam);
        [DllImport("user32.dll", EntryPoint = "SendMessage")]
        static extern int SendMessage(IntPtr hWnd, int msg, UInt32 wParam, UInt32 lParam);
		public Position CurrentPosition {
			get {
				return new IntPosition(TextBox.SelectionStart);
			}
		}
		/// <summary>
		/// On a cache miss it stores the computed value and recurses once, so the second pass
		/// returns the cached entry.
		/// </summary>
		protected virtual int GetIndent(Font font) {
			if(indents[font] != null) return Convert.ToInt32(indents[font]);
			indents[font] = GetIndentCore(font);
			return GetIndent(font);
		}
		/// <summary>
		/// Measures with a screen Graphics in Document units and disposes it even if the
		/// calculation throws.
		/// </summary>
		protected virtual int GetIndentCore(Font font) {
			Graphics gr = Graphics.FromHwnd(IntPtr.Zero);
			gr.PageUnit = GraphicsUnit.Document;
			try {
				return UnderlineTextPositionCalculator.CalculateUnderlinePosition(gr, font);
			} finally {
				gr.Dispose();
			}
		}
		/// <summary>
		/// True when pos is one past the last character, where the control has no character to
		/// locate.
		/// </summary>
		protected virtual bool NeedUpdatePointByLastLetter(int pos) {
			return pos == TextBox.Text.Length;
		}
		/// <summary>
		/// Worked case: with text "cat" and pos 3, posIndex becomes 2 and the point of 't' is
		/// shifted right by the width of 't', so it lands after the last letter. For empty text it
		/// returns Point.Empty.
		/// </summary>
		protected virtual Point GetPointByPositionCore(Position pos) {
			int posIndex = GetIntPositionInstance(pos).ActualIntPosition;
			int indentFromPrevWord = 0;
			if(NeedUpdatePointByLastLetter(posIndex)) {
				--posIndex;
				if(Text.Length > 0) {
					using(Graphics gr = GetGraphics())
						indentFromPrevWord = TextUtils.GetStringSize(gr, Text[Text.Length - 1].ToString(), TextBox.Font).Width;
				}
				else return Point.Empty;
			}
			Point res = textBox.GetPositionFromCharIndex(posIndex);
			res.Y += GetIndent(textBox.Font);
			res.X += indentFromPrevWord;
			return res;
		}
		protected delegate bool IsLineVisibleInvoker(int i);
		/// <summary>
		/// WaitAny returns 0 when the marshalled call completes first; if ExitEvent wins, the line
		/// is reported as not visible.
		/// </summary>
		protected bool ThreadSafeIsLineVisible(int i) {
			if(textBox.InvokeRequired) {
				IsLineVisibleInvoker invoker = new IsLineVisibleInvoker(IsLineVisible);
				IAsyncResult invokeResult = textBox.BeginInvoke(invoker, new object[] { i });
				if(WaitHandle.WaitAny(new WaitHandle[] { invokeResult.AsyncWaitHandle, checker.ExitEvent }) == 0)
					return Convert.ToBoolean(textBox.EndInvoke(invokeResult));
				return false;
			} else return IsLineVisible(i);
		}
		/// <summary>
		/// A line counts as visible when its first character's top lies above the control's height;
		/// a first index of -1 means the line does not exist.
		/// </summary>
		protected bool IsLineVisible(int i) {
			int firstChar = GetFirstCharIndexFromLine(i);
			if(firstChar == -1) return false;
			return textBox.GetPositionFromCharIndex(firstChar).Y < GetHeight();
		}
		/// <summary>
		/// The message result is treated as the line's first character index, with -1 for a line
		/// past the end.
		/// </summary>
		protected virtual int GetFirstCharIndexFromLine(int i) {
			return SendMessage(textBox.Handle, 0x00BB, new IntPtr(i), new IntPtr(0));
		}
		protected delegate int GetFirstCharIndexFromLineInvoker(int i);
		/// <summary>
		/// Returns 0 instead of the index when ExitEvent is signalled before the UI thread answers.
		/// </summary>
		protected int ThreadSafeGetFirstCharIndexFromLine(int i) {
			if(textBox.InvokeRequired) {
				GetFirstCharIndexFromLineInvoker invoker = new GetFirstCharIndexFromLineInvoker(GetFirstCharIndexFromLine);
				IAsyncResult invokeResult = textBox.BeginInvoke(invoker, new object[] { i });
				if(WaitHandle.WaitAny(new WaitHandle[] { invokeResult.AsyncWaitHandle, checker.ExitEvent }) == 0)
					return Convert.ToInt32(textBox.EndInvoke(invokeResult));
				return 0;
			} else return GetFirstCharIndexFromLine(i);
		}
		public virtual string GetVisibleText() {
			if(IsSingleLine)
				return Text;
			int first = FirstVisibleLine;
			int last = first;
			// The scan stops at the first line that is not visible, including a false result
			// caused by ExitEvent.
			for(int n = first; n < int.MaxValue; n++) {
				if(!ThreadSafeIsLineVisible(n)) {
					last = n;
					break;
				}
			}
			int firstIndex = ThreadSafeGetFirstCharIndexFromLine(first);
			int lastIndex = ThreadSafeGetFirstCharIndexFromLine(last);
			if(lastIndex == -1) lastIndex = Text.Length;
			return Text.Substring(firstIndex, lastIndex - firstIndex);
		}
		public Point GetPointByPosition(Position pos) {
			return GetPointByPositionCore(pos);
		}
		public void InvalidateRect(Rectangle rect) {
			TextBox.Invalidate(rect);
		}
		public Position GetPositionByPoint(Point p) {
			return new IntPosition(textBox.GetCharIndexFromPosition(p));
		}
		protected virtual int GetFirstVisibleLine() {
			return SendMessage(textBox.Handle, EM_GETFIRSTVISIBLELINE, (UInt32)0, (UInt32)0);
		}
		protected delegate int GetFirstVisibleLineInvoker();
		/// <summary>
		/// Uses the same marshal-and-wait pattern as the other helpers, giving 0 when exit is
		/// signalled.
		/// </summary>
		public int FirstVisibleLine {
			get {
				if(textBox.InvokeRequired) {
					GetFirstVisibleLineInvoker invoker = new GetFirstVisibleLineInvoker(GetFirstVisibleLine);
					IAsyncResult invokeResult = textBox.BeginInvoke(invoker, new object[] { });
					if(WaitHandle.WaitAny(new WaitHandle[] { invokeResult.AsyncWaitHandle, checker.ExitEvent }) == 0)
						return Convert.ToInt32(textBox.EndInvoke(invokeResult));
					return 0;
				}
				return SendMessage(textBox.Handle, EM_GETFIRSTVISIBLELINE, (UInt32)0, (UInt32)0);
			}
		}
		/// <summary>
		/// Character under the control's top-left client corner.
		/// </summary>
		public Position FirstVisibleIndex {
			get {
				return GetPositionByPoint(new Point(0, 0));
			}
		}
		public int GetWidth() {
			return TextBox.Width;
		}
		public int GetHeight() {
			return TextBox.Height;
		}
		public Position SelectionLength {
			get {
				return new IntPosition(TextBox.SelectionLength);
			}
		}
		protected delegate string TextBoxTextPropertyInvoker();
		/// <summary>
		/// The getter marshals and returns an empty string on exit, while the setter assigns the
		/// control's text directly.
		/// </summary>
		public string Text {
			get {
				if(TextBox.InvokeRequired) {
					IAsyncResult invokeResult = textBox.BeginInvoke(new TextBoxTextPropertyInvoker(GetTextBoxText));
					if(WaitHandle.WaitAny(new WaitHandle[] { invokeResult.AsyncWaitHandle, checker.ExitEvent }) == 0)
						return Convert.ToString(textBox.EndInvoke(invokeResult));
					return string.Empty;
				}
				return TextBox.Text;
			}
			set {
				TextBox.Text = value;
			}
		}
		string GetTextBoxText() {
			return TextBox.Text;
		}
		public Color GetBackColor() {
			return TextBox.BackColor;
		}
		/// <summary>
		/// True for single-line boxes, and for multiline boxes without word wrap.
		/// </summary>
		public bool CanScrollTextHorisontally {
			get { return !TextBox.Multiline || (TextBox.Multiline && !TextBox.WordWrap); }
		}
		public bool IsSingleLine {
			get { return !TextBox.Multiline; }
		}
		public Position GetFirstPositionOfLine(int line) {
			return new IntPosition(textBox.GetFirstCharIndexFromLine(line));
		}
	}
}
