// Stand-in for the UI library's rich text editor (DevExpress.XtraRichEdit and its .UI, .Design and
// .Forms.Design item types): RichEditControl is a RichTextBox that loads and saves RTF and plain text.
using System;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraRichEdit {
    public enum DocumentFormat { Undefined, PlainText, Rtf, Html, OpenXml, Doc }
    public enum RichEditViewType { Simple, Draft, PrintLayout }
    public class BeforeExportEventArgs : EventArgs { }
    public class BeforeImportEventArgs : EventArgs { }
    public class TxtExportOptions { public bool ExportFinalParagraphMark { get; set; } = true; }
    public class ExportOptions { public TxtExportOptions Txt { get; } = new TxtExportOptions(); }
    public class RichEditControlOptions { public ExportOptions Export { get; } = new ExportOptions(); }
    public class RichEditControl : RichTextBox {
        public RichEditControlOptions Options { get; } = new RichEditControlOptions();
        // The RichTextBox writes a character above 0xFF as \' with four hex digits, which no reader
        // takes; each such escape becomes \uN? here, matched in order with the text's characters.
        public new string Rtf {
            get {
                string rtf = base.Rtf, text = Text;
                StringBuilder result = new StringBuilder(rtf.Length);
                int next = 0;
                for(int i = 0; i < rtf.Length; i++) {
                    if(rtf[i] == '\\' && i + 1 < rtf.Length && rtf[i + 1] == '\\') { result.Append("\\\\"); i++; continue; }
                    if(rtf[i] != '\\' || i + 1 >= rtf.Length || rtf[i + 1] != '\'') { result.Append(rtf[i]); continue; }
                    while(next < text.Length && text[next] < 128) next++;
                    char c = next < text.Length ? text[next++] : '?';
                    if(c <= 0xFF) { result.Append(rtf, i, 4); i += 3; continue; }
                    AppendUnicode(result, c);
                    i += 1 + ((int)c).ToString("X2").Length;
                }
                // It also ends the last line with a paragraph mark that the text does not have.
                string fixedRtf = result.ToString();
                int last = fixedRtf.LastIndexOf("\\par");
                if(last >= 0 && fixedRtf.IndexOf('\\', last + 4) < 0) fixedRtf = fixedRtf.Remove(last, 4);
                return fixedRtf;
            }
            // The RichTextBox raises no TextChanged here and reads \' bytes without the file's code page.
            set {
                base.Rtf = DecodeCodePage(value);
                OnTextChanged(EventArgs.Empty);
            }
        }
        static void AppendUnicode(StringBuilder rtf, char c) { rtf.Append("\\u").Append((short)c).Append('?'); }
        static string DecodeCodePage(string rtf) {
            Match codePage = Regex.Match(rtf, @"\\ansicpg(\d+)");
            if(!codePage.Success) return rtf;
            Encoding encoding = Encoding.GetEncoding(int.Parse(codePage.Groups[1].Value));
            return Regex.Replace(rtf, @"(?<!\\)(?:\\'[0-9a-fA-F]{2})+", run => {
                byte[] bytes = new byte[run.Length / 4];
                for(int i = 0; i < bytes.Length; i++) bytes[i] = Convert.ToByte(run.Value.Substring(i * 4 + 2, 2), 16);
                StringBuilder result = new StringBuilder();
                foreach(char c in encoding.GetString(bytes)) AppendUnicode(result, c);
                return result.ToString();
            });
        }
        /// <summary>
        /// Stores the value and leaves the display as it is, unlike DevExpress, where setting it
        /// switches the control to that view.
        /// </summary>
        public RichEditViewType ActiveViewType { get; set; }
        public event EventHandler ContentChanged;
        public event EventHandler EmptyDocumentCreated;
        protected override void OnTextChanged(EventArgs e) {
            base.OnTextChanged(e);
            if(ContentChanged != null) ContentChanged(this, e);
        }
        public void CreateNewDocument() {
            Clear();
            if(EmptyDocumentCreated != null) EmptyDocumentCreated(this, EventArgs.Empty);
        }
        /// <summary>
        /// Any format but Rtf, including Html, OpenXml and Doc, is read here as plain text, unlike
        /// DevExpress, which imports each of those formats.
        /// </summary>
        public void LoadDocument(string fileName, DocumentFormat format) {
            if(format == DocumentFormat.Rtf) Rtf = File.ReadAllText(fileName, Encoding.Default);
            else Text = File.ReadAllText(fileName);
        }
        /// <summary>
        /// Any format but Rtf is written here as plain UTF-8 text, so Html, OpenXml and Doc also
        /// give a text file, unlike DevExpress, which exports in the format asked for.
        /// </summary>
        public void SaveDocument(string fileName, DocumentFormat format) {
            if(format == DocumentFormat.Rtf) { File.WriteAllText(fileName, Rtf, Encoding.ASCII); return; }
            string text = Text.Replace("\n", Environment.NewLine);
            if(Options.Export.Txt.ExportFinalParagraphMark) text += Environment.NewLine;
            File.WriteAllText(fileName, text, Encoding.UTF8);
        }
    }
}
namespace DevExpress.XtraRichEdit.Design {
    public class RepositoryItemRichEditStyleEdit : RepositoryItemComboBox { }
    public class RepositoryItemRichEditFontSizeEdit : RepositoryItemComboBox { }
}
namespace DevExpress.XtraRichEdit.Forms.Design {
    public class RepositoryItemBorderLineStyle : RepositoryItemComboBox { }
    public class RepositoryItemBorderLineWeight : RepositoryItemComboBox { }
}
namespace DevExpress.XtraRichEdit.UI {
    /// <summary>
    /// Each item here is a bare BarButtonItem with no command attached, so clicking it does
    /// nothing, unlike DevExpress, where these items run their editing command on the linked
    /// RichEditControl.
    /// </summary>
    public class AddSpacingAfterParagraphItem : BarButtonItem { }
    public class AddSpacingBeforeParagraphItem : BarButtonItem { }
    public class ChangeFontBackColorItem : BarButtonItem { }
    public class ChangeFontColorItem : BarButtonItem { }
    public class ChangeFontNameItem : BarButtonItem { }
    public class ChangeFontSizeItem : BarButtonItem { }
    public class ChangeParagraphLineSpacingItem : BarButtonItem { }
    public class ChangeRangeEditingPermissionsItem : BarButtonItem { }
    public class ChangeSectionColumnsItem : BarButtonItem { }
    public class ChangeSectionLineNumberingItem : BarButtonItem { }
    public class ChangeSectionPageMarginsItem : BarButtonItem { }
    public class ChangeSectionPageOrientationItem : BarButtonItem { }
    public class ChangeStyleItem : BarButtonItem { }
    public class ChangeTableBorderColorItem : BarButtonItem { }
    public class ChangeTableBorderLineStyleItem : BarButtonItem { }
    public class ChangeTableBorderLineWeightItem : BarButtonItem { }
    public class ChangeTableBordersItem : BarButtonItem { }
    public class ChangeTableCellsShadingItem : BarButtonItem { }
    public class ChangeTextCaseItem : BarButtonItem { }
    public class CheckSpellingItem : BarButtonItem { }
    public class ClearFormattingItem : BarButtonItem { }
    public class ClipboardRibbonPageGroup : RibbonPageGroup { }
    public class ClosePageHeaderFooterItem : BarButtonItem { }
    public class CommonRibbonPageGroup : RibbonPageGroup { }
    public class CopyItem : BarButtonItem { }
    public class CutItem : BarButtonItem { }
    public class DecreaseIndentItem : BarButtonItem { }
    public class DeleteTableColumnsItem : BarButtonItem { }
    public class DeleteTableElementsItem : BarButtonItem { }
    public class DeleteTableItem : BarButtonItem { }
    public class DeleteTableRowsItem : BarButtonItem { }
    public class DocumentProofingRibbonPageGroup : RibbonPageGroup { }
    public class DocumentProtectionRibbonPageGroup : RibbonPageGroup { }
    public class DocumentViewsRibbonPageGroup : RibbonPageGroup { }
    public class EditPageFooterItem : BarButtonItem { }
    public class EditPageHeaderItem : BarButtonItem { }
    public class EditingRibbonPageGroup : RibbonPageGroup { }
    public class FileRibbonPage : RibbonPage { }
    public class FileSaveItem : BarButtonItem { }
    public class FindItem : BarButtonItem { }
    public class FontRibbonPageGroup : RibbonPageGroup { }
    public class FontSizeDecreaseItem : BarButtonItem { }
    public class FontSizeIncreaseItem : BarButtonItem { }
    public class GoToNextHeaderFooterItem : BarButtonItem { }
    public class GoToPageFooterItem : BarButtonItem { }
    public class GoToPageHeaderItem : BarButtonItem { }
    public class GoToPreviousHeaderFooterItem : BarButtonItem { }
    public class HeaderFooterRibbonPageGroup : RibbonPageGroup { }
    public class HeaderFooterToolsDesignCloseRibbonPageGroup : RibbonPageGroup { }
    public class HeaderFooterToolsDesignNavigationRibbonPageGroup : RibbonPageGroup { }
    public class HeaderFooterToolsDesignOptionsRibbonPageGroup : RibbonPageGroup { }
    public class HeaderFooterToolsDesignRibbonPage : RibbonPage { }
    public class HeaderFooterToolsRibbonPageCategory : System.ComponentModel.Component { }
    public class HomeRibbonPage : RibbonPage { }
    public class IllustrationsRibbonPageGroup : RibbonPageGroup { }
    public class IncreaseIndentItem : BarButtonItem { }
    public class InsertBookmarkItem : BarButtonItem { }
    public class InsertBreakItem : BarButtonItem { }
    public class InsertColumnBreakItem : BarButtonItem { }
    public class InsertEquationsCaptionItems : BarButtonItem { }
    public class InsertFiguresCaptionItems : BarButtonItem { }
    public class InsertHyperlinkItem : BarButtonItem { }
    public class InsertMergeFieldItem : BarButtonItem { }
    public class InsertPageBreakItem : BarButtonItem { }
    public class InsertPageCountItem : BarButtonItem { }
    public class InsertPageNumberItem : BarButtonItem { }
    public class InsertPictureItem : BarButtonItem { }
    public class InsertRibbonPage : RibbonPage { }
    public class InsertSectionBreakEvenPageItem : BarButtonItem { }
    public class InsertSectionBreakNextPageItem : BarButtonItem { }
    public class InsertSectionBreakOddPageItem : BarButtonItem { }
    public class InsertSymbolItem : BarButtonItem { }
    public class InsertTableColumnToLeftItem : BarButtonItem { }
    public class InsertTableColumnToRightItem : BarButtonItem { }
    public class InsertTableItem : BarButtonItem { }
    public class InsertTableOfEquationsItems : BarButtonItem { }
    public class InsertTableOfFiguresItems : BarButtonItem { }
    public class InsertTableOfTablesItems : BarButtonItem { }
    public class InsertTableRowAboveItem : BarButtonItem { }
    public class InsertTableRowBelowItem : BarButtonItem { }
    public class InsertTablesCaptionItems : BarButtonItem { }
    public class LinksRibbonPageGroup : RibbonPageGroup { }
    public class MakeTextLowerCaseItem : BarButtonItem { }
    public class MakeTextUpperCaseItem : BarButtonItem { }
    public class MergeTableCellsItem : BarButtonItem { }
    public class PageLayoutRibbonPage : RibbonPage { }
    public class PageSetupRibbonPageGroup : RibbonPageGroup { }
    public class PagesRibbonPageGroup : RibbonPageGroup { }
    public class ParagraphRibbonPageGroup : RibbonPageGroup { }
    public class PasteItem : BarButtonItem { }
    public class PasteSpecialItem : BarButtonItem { }
    public class PrintItem : BarButtonItem { }
    public class PrintPreviewItem : BarButtonItem { }
    public class ProtectDocumentItem : BarButtonItem { }
    public class QuickPrintItem : BarButtonItem { }
    public class RedoItem : BarButtonItem { }
    public class RemoveSpacingAfterParagraphItem : BarButtonItem { }
    public class RemoveSpacingBeforeParagraphItem : BarButtonItem { }
    public class ReplaceItem : BarButtonItem { }
    public class ResetTableCellsAllBordersItem : BarButtonItem { }
    public class ReviewRibbonPage : RibbonPage { }
    /// <summary>
    /// An empty component with no Control property, so nothing binds the bar items to a
    /// RichEditControl, unlike DevExpress, where this controller links the items to the editor they
    /// act on.
    /// </summary>
    public class RichEditBarController : System.ComponentModel.Component { }
    public class SelectTableCellItem : BarButtonItem { }
    public class SelectTableColumnItem : BarButtonItem { }
    public class SelectTableElementsItem : BarButtonItem { }
    public class SelectTableItem : BarButtonItem { }
    public class SelectTableRowItem : BarButtonItem { }
    public class SetDoubleParagraphSpacingItem : BarButtonItem { }
    public class SetLandscapePageOrientationItem : BarButtonItem { }
    public class SetModerateSectionPageMarginsItem : BarButtonItem { }
    public class SetNarrowSectionPageMarginsItem : BarButtonItem { }
    public class SetNormalSectionPageMarginsItem : BarButtonItem { }
    public class SetParagraphHeadingLevelItem : BarButtonItem { }
    public class SetPortraitPageOrientationItem : BarButtonItem { }
    public class SetSectionLineNumberingContinuousItem : BarButtonItem { }
    public class SetSectionLineNumberingNoneItem : BarButtonItem { }
    public class SetSectionLineNumberingRestartNewPageItem : BarButtonItem { }
    public class SetSectionLineNumberingRestartNewSectionItem : BarButtonItem { }
    public class SetSectionOneColumnItem : BarButtonItem { }
    public class SetSectionThreeColumnsItem : BarButtonItem { }
    public class SetSectionTwoColumnsItem : BarButtonItem { }
    public class SetSesquialteralParagraphSpacingItem : BarButtonItem { }
    public class SetSingleParagraphSpacingItem : BarButtonItem { }
    public class SetWideSectionPageMarginsItem : BarButtonItem { }
    public class ShowAllFieldCodesItem : BarButtonItem { }
    public class ShowAllFieldResultsItem : BarButtonItem { }
    public class ShowColumnsSetupFormItem : BarButtonItem { }
    public class ShowDeleteTableCellsFormItem : BarButtonItem { }
    public class ShowFontFormItem : BarButtonItem { }
    public class ShowInsertTableCellsFormItem : BarButtonItem { }
    public class ShowLineNumberingFormItem : BarButtonItem { }
    public class ShowLineSpacingFormItem : BarButtonItem { }
    public class ShowParagraphFormItem : BarButtonItem { }
    public class ShowRibbonPageGroup : RibbonPageGroup { }
    public class ShowSplitTableCellsForm : BarButtonItem { }
    public class ShowTablePropertiesFormItem : BarButtonItem { }
    public class SplitTableItem : BarButtonItem { }
    public class StylesRibbonPageGroup : RibbonPageGroup { }
    public class SwitchToDraftViewItem : BarButtonItem { }
    public class SwitchToPrintLayoutViewItem : BarButtonItem { }
    public class SwitchToSimpleViewItem : BarButtonItem { }
    public class SymbolsRibbonPageGroup : RibbonPageGroup { }
    public class TableAlignmentRibbonPageGroup : RibbonPageGroup { }
    public class TableCellSizeRibbonPageGroup : RibbonPageGroup { }
    public class TableDesignRibbonPage : RibbonPage { }
    public class TableDrawBordersRibbonPageGroup : RibbonPageGroup { }
    public class TableLayoutRibbonPage : RibbonPage { }
    public class TableMergeRibbonPageGroup : RibbonPageGroup { }
    public class TableRowsAndColumnsRibbonPageGroup : RibbonPageGroup { }
    public class TableStylesRibbonPageGroup : RibbonPageGroup { }
    public class TableTableRibbonPageGroup : RibbonPageGroup { }
    public class TableToolsRibbonPageCategory : System.ComponentModel.Component { }
    public class TablesRibbonPageGroup : RibbonPageGroup { }
    public class ToggleBulletedListItem : BarButtonItem { }
    public class ToggleDifferentFirstPageItem : BarButtonItem { }
    public class ToggleDifferentOddAndEvenPagesItem : BarButtonItem { }
    public class ToggleFontBoldItem : BarButtonItem { }
    public class ToggleFontDoubleStrikeoutItem : BarButtonItem { }
    public class ToggleFontDoubleUnderlineItem : BarButtonItem { }
    public class ToggleFontItalicItem : BarButtonItem { }
    public class ToggleFontStrikeoutItem : BarButtonItem { }
    public class ToggleFontSubscriptItem : BarButtonItem { }
    public class ToggleFontSuperscriptItem : BarButtonItem { }
    public class ToggleFontUnderlineItem : BarButtonItem { }
    public class ToggleLinkToPreviousItem : BarButtonItem { }
    public class ToggleMultiLevelListItem : BarButtonItem { }
    public class ToggleNumberingListItem : BarButtonItem { }
    public class ToggleParagraphAlignmentCenterItem : BarButtonItem { }
    public class ToggleParagraphAlignmentJustifyItem : BarButtonItem { }
    public class ToggleParagraphAlignmentLeftItem : BarButtonItem { }
    public class ToggleParagraphAlignmentRightItem : BarButtonItem { }
    public class ToggleParagraphSuppressLineNumbersItem : BarButtonItem { }
    public class ToggleShowHorizontalRulerItem : BarButtonItem { }
    public class ToggleShowTableGridLinesItem : BarButtonItem { }
    public class ToggleShowVerticalRulerItem : BarButtonItem { }
    public class ToggleShowWhitespaceItem : BarButtonItem { }
    public class ToggleTableAutoFitContentsItem : BarButtonItem { }
    public class ToggleTableAutoFitItem : BarButtonItem { }
    public class ToggleTableAutoFitWindowItem : BarButtonItem { }
    public class ToggleTableCellsAllBordersItem : BarButtonItem { }
    public class ToggleTableCellsBottomBorderItem : BarButtonItem { }
    public class ToggleTableCellsBottomCenterAlignmentItem : BarButtonItem { }
    public class ToggleTableCellsBottomLeftAlignmentItem : BarButtonItem { }
    public class ToggleTableCellsBottomRightAlignmentItem : BarButtonItem { }
    public class ToggleTableCellsInsideBorderItem : BarButtonItem { }
    public class ToggleTableCellsInsideHorizontalBorderItem : BarButtonItem { }
    public class ToggleTableCellsInsideVerticalBorderItem : BarButtonItem { }
    public class ToggleTableCellsLeftBorderItem : BarButtonItem { }
    public class ToggleTableCellsMiddleCenterAlignmentItem : BarButtonItem { }
    public class ToggleTableCellsMiddleLeftAlignmentItem : BarButtonItem { }
    public class ToggleTableCellsMiddleRightAlignmentItem : BarButtonItem { }
    public class ToggleTableCellsOutsideBorderItem : BarButtonItem { }
    public class ToggleTableCellsRightBorderItem : BarButtonItem { }
    public class ToggleTableCellsTopBorderItem : BarButtonItem { }
    public class ToggleTableCellsTopCenterAlignmentItem : BarButtonItem { }
    public class ToggleTableCellsTopLeftAlignmentItem : BarButtonItem { }
    public class ToggleTableCellsTopRightAlignmentItem : BarButtonItem { }
    public class ToggleTableFixedColumnWidthItem : BarButtonItem { }
    public class ToggleTextCaseItem : BarButtonItem { }
    public class ToggleViewMergedDataItem : BarButtonItem { }
    public class UndoItem : BarButtonItem { }
    public class UnprotectDocumentItem : BarButtonItem { }
    public class ViewRibbonPage : RibbonPage { }
    public class ZoomInItem : BarButtonItem { }
    public class ZoomOutItem : BarButtonItem { }
    public class ZoomRibbonPageGroup : RibbonPageGroup { }
}
