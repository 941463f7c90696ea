/*
 * Declares the callback that a finished background check reports through, and the contract for
 * moving between text positions and points in an edit control.
 */
using System;
using System.Drawing;
using DevExpress.XtraSpellChecker.Parser;
namespace DevExpress.XtraSpellChecker.Native {
    public delegate void GetThreadResultCallBack(object sender, EventArgs e);
    public interface IEditControlWrapper {
        string Text { get; set; }
        Graphics GetGraphics();
        Point GetPointByPosition(Position pos);
        Position GetPositionByPoint(Point p);
        void InvalidateRect(Rectangle rect);
    }
}
