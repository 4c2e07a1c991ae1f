// Stand-in for Excel's PageSetup (Microsoft.Office.Interop.Excel): the page settings that 005 mdlTypeIDE
// sets are written into the sheet's print setup through NPOI; settings that only steer Excel's
// printing dialog or the header/footer editor (PrintComments, PrintErrors, the odd/even and
// first-page header/footer texts and switches) keep their values.
using NPOI.SS.UserModel;

namespace Microsoft.Office.Interop.Excel
{
    public class PageSetup
    {
        readonly ISheet sheet;
        internal PageSetup(ISheet sheet) { this.sheet = sheet; }
        IPrintSetup Print => sheet.PrintSetup;

        public string LeftHeader { get => sheet.Header.Left; set => sheet.Header.Left = value; }
        public string CenterHeader { get => sheet.Header.Center; set => sheet.Header.Center = value; }
        public string RightHeader { get => sheet.Header.Right; set => sheet.Header.Right = value; }
        public string LeftFooter { get => sheet.Footer.Left; set => sheet.Footer.Left = value; }
        public string CenterFooter { get => sheet.Footer.Center; set => sheet.Footer.Center = value; }
        public string RightFooter { get => sheet.Footer.Right; set => sheet.Footer.Right = value; }

        // Points (Excel) to inches (the file).
        public double HeaderMargin { get => sheet.GetMargin(MarginType.HeaderMargin) * 72; set => sheet.SetMargin(MarginType.HeaderMargin, value / 72); }
        public double FooterMargin { get => sheet.GetMargin(MarginType.FooterMargin) * 72; set => sheet.SetMargin(MarginType.FooterMargin, value / 72); }

        public bool PrintHeadings { get => sheet.IsPrintRowAndColumnHeadings; set => sheet.IsPrintRowAndColumnHeadings = value; }
        public bool PrintGridlines { get => sheet.IsPrintGridlines; set => sheet.IsPrintGridlines = value; }
        public object PrintComments { get; set; } = -4142;
        /// <summary>
        /// Excel reads PrintQuality with no index as a two-element array of horizontal and vertical
        /// quality; this stub gives only the horizontal resolution, and setting it writes one
        /// number to both.
        /// </summary>
        public object PrintQuality { get => (int)Print.HResolution; set { Print.HResolution = System.Convert.ToInt16(value); Print.VResolution = System.Convert.ToInt16(value); } }
        public bool CenterHorizontally { get => sheet.HorizontallyCenter; set => sheet.HorizontallyCenter = value; }
        public bool CenterVertically { get => sheet.VerticallyCenter; set => sheet.VerticallyCenter = value; }
        // 1 xlPortrait, 2 xlLandscape
        public int Orientation { get => Print.Landscape ? 2 : 1; set => Print.Landscape = value == 2; }
        public bool Draft { get => Print.Draft; set => Print.Draft = value; }
        public int PaperSize { get => Print.PaperSize; set => Print.PaperSize = (short)value; }
        /// <summary>
        /// Excel reports xlAutomatic until a first page number is set. This getter gives the stored
        /// start page even while it is not in use, and setting it also turns that start page on.
        /// </summary>
        public int FirstPageNumber { get => Print.PageStart; set { Print.PageStart = (short)value; Print.UsePage = true; } }
        // 1 xlDownThenOver, 2 xlOverThenDown
        public int Order { get => Print.LeftToRight ? 2 : 1; set => Print.LeftToRight = value == 2; }
        public bool BlackAndWhite { get => Print.NoColor; set => Print.NoColor = value; }

        // False: the FitToPages settings apply; a number: percent scale.
        public object Zoom
        {
            get => sheet.FitToPage ? (object)false : Print.Scale;
            set
            {
                if (value is bool) sheet.FitToPage = !(bool)value;
                else { sheet.FitToPage = false; Print.Scale = System.Convert.ToInt16(value); }
            }
        }
        // False (0): as many pages as needed.
        public object FitToPagesWide { get => (int)Print.FitWidth; set => Print.FitWidth = value is bool ? (short)0 : System.Convert.ToInt16(value); }
        public object FitToPagesTall { get => (int)Print.FitHeight; set => Print.FitHeight = value is bool ? (short)0 : System.Convert.ToInt16(value); }

        public object PrintErrors { get; set; } = 0;
        public bool OddAndEvenPagesHeaderFooter { get; set; }
        public bool DifferentFirstPageHeaderFooter { get; set; }
        public bool ScaleWithDocHeaderFooter { get; set; } = true;
        public bool AlignMarginsHeaderFooter { get; set; } = true;
        public Page EvenPage { get; } = new Page();
        public Page FirstPage { get; } = new Page();
    }

    public class Page
    {
        public HeaderFooter LeftHeader { get; } = new HeaderFooter();
        public HeaderFooter CenterHeader { get; } = new HeaderFooter();
        public HeaderFooter RightHeader { get; } = new HeaderFooter();
        public HeaderFooter LeftFooter { get; } = new HeaderFooter();
        public HeaderFooter CenterFooter { get; } = new HeaderFooter();
        public HeaderFooter RightFooter { get; } = new HeaderFooter();
    }

    public class HeaderFooter
    {
        public string Text { get; set; } = "";
    }
}
