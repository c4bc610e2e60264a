using System;                                     
using System.Drawing;
using System.Drawing.Printing;                                      
using System.ComponentModel;
using System.Windows.Forms;
using SysaVo.ChartFX;      
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX
{
	///////////////////////////////////////////////////////////////////
	//
	//  Class:          Printer
	//  Description:    Class which holds settings for the Printing of
	//                  Charts.
    //                      

   /// <summary>
   /// Printer class.
   /// </summary>
   /// <include file='../../Include/ChartFx.Classes.Doc.xml' path='docs/doc[@for="Printer.Chart.Printer"]/*'/>
   public class Printer : IPersistable, IRequiresDisplayInfo
   {                                   
    ///////////////////////////////////////////////////////////////////
    // Variables
    //
    private Chart m_rChart;
    private bool m_fForceColors;
    private bool m_fUsePrinterResolution;
    private Orientation m_nOrientation;
    private PrintMargins m_margins;
    private LayoutFlag m_nLayoutFlag;
    private LayoutFlag m_nPrintLayoutFlag;
    private ChartTypeEx m_nChartType;
    private ChartStyle m_nStyle;
    private int[] m_rgnScrollState;
    private int m_nScrollStateY;
    private int m_nFromPage;
    private int m_nToPage;

    private PrintDocument m_document;
    private int m_nPage;
    private bool m_fPrintFirstRunPass;
    private bool m_fPrintAllPages;
    private bool m_fCompress;
    private bool m_fDrawBackground;

    ///////////////////////////////////////////////////////////////////
    // Construction & Destructor
    //    
    internal Printer()
    {
        // Half-inch margins on every side, matching the persisted default of 50.
        m_margins = new PrintMargins(50, 50, 50, 50);
    }

    internal Printer(Chart chart)
        : this()
    {
        m_rChart = chart;
    }

    void IRequiresDisplayInfo.SetDisplayInfo(IDisplayInfo di)
    {
        ChartDisplayInfo displayInfo = di as ChartDisplayInfo;
        if (displayInfo != null)
        {
            // Attaches a deserialized Printer to its chart; without it the print handlers would
            // dereference a null chart.
            m_rChart = displayInfo.OwnerChart;
        }
    }

    ///////////////////////////////////////////////////////////////////
    // Interface IPersistable implementation
    //    
    void IPersistable.Serialize(bool fWriting, IPersistBase p)
    {
        int nFileVersion = p.FileVersion;
        
        p.Serialize("ForceColors", ref m_fForceColors, false);
        p.Serialize("UsePrinterResolution", ref m_fUsePrinterResolution, false);
        p.Serialize("Compress", ref m_fCompress, false);
        
        m_nOrientation = (Orientation)p.Serialize("Orientation", m_nOrientation, Orientation.Auto);
        
        m_margins = (PrintMargins)p.Serialize("margins", m_margins, "MyMargins", ObjFlags.None);
        
        // DrawBackground exists only from file version 9; older files keep the current value.
        if (nFileVersion >= 9)
        {
            p.Serialize("DrawBackground", ref m_fDrawBackground, false);
        }
    }

    private void InitPrinter()
    {
        // Reuses an existing document, including one assigned through Document, so its settings
        // and handlers stay.
        if (m_document != null)
            return;

        m_document = new PrintDocument();
        if (m_rChart.m_rgTitles != null && m_rChart.m_rgTitles[0] != null)
        {
            m_document.DocumentName = m_rChart.m_rgTitles[0].Text;
        }
        else
        {
            m_document.DocumentName = m_rChart.GetResourceString("Chart");
        }

        // Auto leaves the printer's default orientation.
        if(m_nOrientation != Orientation.Auto)
           m_document.DefaultPageSettings.Landscape = (m_nOrientation == Orientation.LandScape);

        if(m_margins != null)
            m_document.DefaultPageSettings.Margins = m_margins;

        // The Document setter wires the same handlers to an assigned document.
        m_document.BeginPrint += new PrintEventHandler(PrintBegin);
        m_document.EndPrint += new PrintEventHandler(PrintEnd);
        m_document.PrintPage += new PrintPageEventHandler(PrintPage);
        m_fPrintAllPages = false;
    }

    /// <summary>
    /// Gets or sets the System.Drawing.Printing.PrintDocument to be used.
    /// </summary>
    /// <include file='../../Include/ChartFx.Classes.Doc.xml' path='docs/doc[@for="Printer.Document"]/*'/>
    public PrintDocument Document
    {
        get 
        {
            if (m_document == null)
                InitPrinter();

            return m_document; 
        }
        // Disposes the previous document; the assigned one is disposed after the next print,
        // preview or dialog call.
        set
        {
            if (m_document != null)
                m_document.Dispose();

            m_document = value;
            if (m_document != null)
            {
                m_document.BeginPrint += new PrintEventHandler(PrintBegin);
                m_document.EndPrint += new PrintEventHandler(PrintEnd);
                m_document.PrintPage += new PrintPageEventHandler(PrintPage);
            }
        }
    }

    /// <summary>
    /// Prints this chart to the Document.PrinterSettings.PrinterName.
    /// </summary>
    /// <include file='../../Include/ChartFx.Classes.Doc.xml' path='docs/doc[@for="Printer.Print"]/*'/>
    public void Print()
    {
        Print(0, 0);
    }

    /// <summary>
    /// Prints this chart within the specified page ranges
    /// to the Document.PrinterSettings.PrinterName.
    /// </summary>
    /// <include file='../../Include/ChartFx.Classes.Doc.xml' path='docs/doc[@for="Printer.Print++"]/*'/>
    /// <param name="fromPage">The lowest-numbered page within the Document to print.</param>
    /// <param name="toPage">The highest-numbered page within the Document to print.</param>
    public void Print(
        int fromPage,
        int toPage
        )
    {
        InitPrinter();

        // -1, -1 prints everything on one page (pages 1..1); other negative values keep the
        // printer's own range.
        if (fromPage == -1 && toPage == -1)
        {
            m_fPrintAllPages = true;
        }
		else
		{
			if(fromPage >= 0)
				m_document.PrinterSettings.FromPage = fromPage;

			if(toPage >= 0)
				m_document.PrinterSettings.ToPage = toPage;
		}

        m_document.Print();
        // The document is single-use: each print builds a fresh one so range and orientation
        // changes take effect.
        m_document.Dispose();
        m_document = null;
    }

    /// <summary>
    /// Displays a Windows System.Windows.Forms.PrintDialog dialog box
    /// and prints the document that has been specified in the
    /// Document property to the printer selected by the user.
    /// </summary>
    /// <include file='../../Include/ChartFx.Classes.Doc.xml' path='docs/doc[@for="Printer.PrintDialog"]/*'/>
    public DialogResult PrintDialog()
    {
        return PrintDialog(false);
    }

    /// <summary>
    /// Displays a Windows System.Windows.Forms.PrintDialog dialog box
    /// and prints the document that has been specified in the
    /// Document property to the printer selected by the user.
    /// </summary>
    /// <include file='../../Include/ChartFx.Classes.Doc.xml' path='docs/doc[@for="Printer.PrintDialog++"]/*'/>
    /// <param name="fromTo">
    /// True if the System.Windows.Forms.PrintDialog displays options
    /// that allow the user to specify a range of pages to print.
    /// </param>    
    public DialogResult PrintDialog(bool fromTo)
    {
        InitPrinter();

        DialogResult result;
        System.Windows.Forms.PrintDialog dlg = new System.Windows.Forms.PrintDialog();
        dlg.Document = m_document;
        dlg.AllowSomePages = fromTo;
        dlg.AllowSelection = true;

        result = dlg.ShowDialog();
        if (result == DialogResult.OK)
        {
            m_document = dlg.Document;
            // A Selection range maps to the single-page "all pages" mode; other ranges use the
            // dialog's From/To.
            m_fPrintAllPages = dlg.PrinterSettings.PrintRange == PrintRange.Selection;
            m_document.Print();
        }

        dlg.Dispose();
        // Runs on cancel too, so the next call starts from a fresh document.
        m_document.Dispose();
        m_document = null;

        return result;
    }

    /// <summary>
    /// Displays a print preview window before sending the output to the printer.
    /// </summary>
    /// <include file='../../Include/ChartFx.Classes.Doc.xml' path='docs/doc[@for="Printer.PrintPreview"]/*'/>
    public DialogResult PrintPreview()
    {
        InitPrinter();

        DialogResult result;
       PrintPreviewDialog previewDialog = new PrintPreviewDialog();
        previewDialog.Document = m_document;

        result = previewDialog.ShowDialog();

       previewDialog.Dispose();
        m_document.Dispose();
        m_document = null;

        return result;
    }

    /// <summary>
    /// Displays a Windows System.Windows.Forms.PageSetupDialog.
    /// </summary>
    /// <include file='../../Include/ChartFx.Classes.Doc.xml' path='docs/doc[@for="Printer.PageSetup"]/*'/>
    public DialogResult PageSetup()
    {
        DialogResult result;
        PageSetupDialog dlg = new PageSetupDialog();
        // A private PageSettings is edited; only margins and orientation are kept on OK, and a
        // choice of Auto becomes Portrait or Landscape.
        PageSettings ps = new PageSettings();
        if(m_margins != null)
            ps.Margins = m_margins; 
        if(m_nOrientation != Orientation.Auto)
           ps.Landscape = (m_nOrientation == Orientation.LandScape);

        dlg.PageSettings = ps;
        dlg.AllowPaper = false;
        dlg.AllowPrinter = false;

        result = dlg.ShowDialog();
        if (result == DialogResult.OK)
        {
            m_margins = new PrintMargins(ps.Margins);
            m_nOrientation = (ps.Landscape) ? Orientation.LandScape : Orientation.Portrait;
        }

        return result;
    }

    ///////////////////////////////////////////////////////////////////
    // Event methods
    //
    private void PrintBegin(object sender, PrintEventArgs e)
    {
        if(m_fPrintAllPages)
        {
            // In all-pages mode the whole chart is drawn once, so the range is fixed at page 1.
            m_nFromPage = m_nToPage = 1;
        }
        else
        {
            m_nFromPage = m_document.PrinterSettings.FromPage;
            m_nToPage = m_document.PrinterSettings.ToPage;

            if (m_nFromPage <= 0) 
            {
                m_nFromPage = 1;
            }
        }

        m_nChartType = m_rChart.m_nChartType;
        m_nStyle = m_rChart.m_nStyle;

        // Saves each X axis scroll position so PrintEnd can restore what paging changes; null axes
        // are skipped in both loops so indexes line up.
        m_rgnScrollState = new int[m_rChart.m_rgAxisX.Count];
            
        int k=0;
        foreach(Axis axis in m_rChart.m_rgAxisX)
        {
            if(axis!=null)
                m_rgnScrollState[k++] = axis.FirstTickIndex;
        }

        m_nScrollStateY = m_rChart.m_rgAxisY.FirstTickIndex;

        if(m_fCompress)
        {
            m_rChart.m_nStyle &= ~ChartStyle.Enhanced;
        }
        // Monochrome printers get the Mono chart type unless ForceColors is set; PrintEnd restores
        // the saved type.
        if(!m_document.PrinterSettings.SupportsColor && !m_fForceColors)
        {
            m_rChart.m_nChartType |= ChartTypeEx.Mono;
        }

        if(m_fUsePrinterResolution)
        {
            // Printer DPI replaces screen logic units while printing; zero means use the default.
            m_rChart.m_rDisplay.m_nLogX = m_document.DefaultPageSettings.PrinterResolution.X;
            m_rChart.m_rDisplay.m_nLogY = m_document.DefaultPageSettings.PrinterResolution.Y;
        }
        else
        {
            m_rChart.m_rDisplay.m_nLogX = m_rChart.m_rDisplay.m_nLogY = 0;
        }

        m_fPrintFirstRunPass = true;
    }

    private void PrintEnd(object sender, PrintEventArgs e)
    {
        // Undoes every change PrintBegin made to the chart, then flushes the layout so the screen
        // redraws correctly.
        m_rChart.m_rDisplay.m_nLogX = m_rChart.m_rDisplay.m_nLogY = 0;

        m_rChart.m_nChartType = m_nChartType;
        m_rChart.m_nStyle = m_nStyle;
        
        int k=0;
        foreach(Axis axis in m_rChart.m_rgAxisX)
        {
            if(axis!=null)
            {
                axis.FirstTickIndex = m_rgnScrollState[k++];
                axis.UpdateScaleBounds();
            }
        }  
        m_rChart.m_rgAxisY.FirstTickIndex = m_nScrollStateY;
        m_rChart.m_rgAxisY.UpdateScaleBounds();
        m_rChart.OnSetProp(SetPropFlag.FlushLayout);
    }

    private void PrintPage(object sender, PrintPageEventArgs e)
    {
        Rectangle currentPage;
        currentPage = e.MarginBounds;

        if(m_fUsePrinterResolution)
        {
            Rectangle marginBounds;
            e.Graphics.PageUnit = GraphicsUnit.Pixel;
            marginBounds = currentPage;
            // Margin bounds are in hundredths of an inch; at 600 dpi x=100 becomes 100*600/100 =
            // 600 pixels.
            currentPage.X = DrawHelpers.MultiplyDivide(marginBounds.X, m_rChart.m_rDisplay.m_nLogX, 100);
            currentPage.Width = DrawHelpers.MultiplyDivide(marginBounds.Width, m_rChart.m_rDisplay.m_nLogX, 100);
            currentPage.Y = DrawHelpers.MultiplyDivide(marginBounds.Y, m_rChart.m_rDisplay.m_nLogY, 100);
            currentPage.Height = DrawHelpers.MultiplyDivide(marginBounds.Height, m_rChart.m_rDisplay.m_nLogY, 100);
        }

        IGraphicsEx gex = new GraphicsEx(e.Graphics);
        PaintBar painter = PaintBar.PaintAll;
        if (m_fDrawBackground)
        {
            painter |= PaintBar.PaintImageOnPrint | PaintBar.PaintChartArea;
        }

        // Layout is computed once on the first page; later pages reuse m_nPrintLayoutFlag so every
        // page has the same layout.
        if(m_fPrintFirstRunPass)
        {
            m_fPrintFirstRunPass = false;
            m_rChart.OnSetProp(SetPropFlag.LayoutResetCache);

            m_rChart.m_rgCanvas.DrawCanvas(gex, ref currentPage, painter, out m_nPrintLayoutFlag, out m_nLayoutFlag);

            int nNumPages;

            if(m_rChart.m_rDisplay.m_nNumMark != 0)
            {
                // Pages hold m_nNumMark ticks each: 25 ticks with 10 per page gives (25+9)/10 + 1
                // = 4 pages.
                nNumPages = (m_rChart.m_rgAxisY.MajorTickCount + m_rChart.m_rDisplay.m_nNumMark - 1) / m_rChart.m_rDisplay.m_nNumMark + 1;
            }
            else
            {
                nNumPages = 0;
            }
                    
            // A zero or too large ToPage is clamped to the computed count; FromPage is then
            // clamped so at least one page prints.
            if(m_nToPage <= 0 || (m_nToPage > nNumPages))
                m_nToPage = nNumPages;

            if(m_nFromPage > m_nToPage)
                m_nFromPage = m_nToPage;

            m_nPage = m_nFromPage;
        }

        if(!m_fPrintAllPages)
        {                                                
            // Scrolls the Y axis to the first tick of the current page; StepSize sign is dropped
            // so a reversed axis still moves forward.
            m_rChart.m_rgAxisY.FirstTickIndex = (int)((m_nPage - 1) * m_rChart.m_rDisplay.m_nNumMark / Math.Abs(m_rChart.m_rgAxisY.StepSize));
            m_rChart.m_rgAxisY.UpdateScaleBounds();
        }

        m_rChart.m_rgCanvas.DrawChart(gex, ref currentPage, painter, m_nPrintLayoutFlag);                

        m_nPage++;

        // Stops once the page past m_nToPage is reached; in all-pages mode that is after page 1.
        e.HasMorePages = m_nPage <= m_nToPage;       
    }

    ///////////////////////////////////////////////////////////////////
    // Properties
    //
    /// <summary>
    /// Gets or sets a value that indicates whether unlisted
    /// colors in a printer's color map should be forcibly printed.
    /// </summary>
    /// <include file='../../Include/ChartFx.Classes.Doc.xml' path='docs/doc[@for="Printer.ForceColors"]/*'/>
    public bool ForceColors
    {
        get { return m_fForceColors; }
        set { m_fForceColors = value; }
    }

    /// <summary>
    /// Gets or sets a value that specifies whether the chart
    /// should be printed in Compressed.mode.
    /// </summary>
    /// <include file='../../Include/ChartFx.Classes.Doc.xml' path='docs/doc[@for="Printer.Compress"]/*'/>
    public bool Compress
    {
        get { return m_fCompress; }
        set { m_fCompress = value; }
    }

    /// <summary>
    /// Gets or sets a value that specifies whether the chart
    /// should be printed in printer resolution.
    /// </summary>
    /// <include file='../../Include/ChartFx.Classes.Doc.xml' path='docs/doc[@for="Printer.UsePrinterResolution"]/*'/>
    public bool UsePrinterResolution
    {
        get { return m_fUsePrinterResolution; }
        set { m_fUsePrinterResolution = value; }
    }

    /// <summary>
    /// Gets or sets the paper orientation for a chart printed
    /// via a System.Drawing.Printing.PrintDocument.
    /// </summary>
    /// <include file='../../Include/ChartFx.Classes.Doc.xml' path='docs/doc[@for="Printer.Orientation"]/*'/>
    public Orientation Orientation
    {
        get { return m_nOrientation; }
        set { m_nOrientation = value; }
    }

    /// <summary>
    /// Gets or sets the margins for a chart being printed via a
    /// System.Drawing.Printing.PrintDocument.
    /// </summary>
    /// <include file='../../Include/ChartFx.Classes.Doc.xml' path='docs/doc[@for="Printer.Margins"]/*'/>
    public Margins Margins
    {
        get { return m_margins; }
        set { m_margins = new PrintMargins(value); }
    }

    /// <summary>
    /// Gets or sets a value that specifies whether the chart
    /// should be printed with its background.
    /// </summary>
    /// <include file='../../Include/ChartFx.Classes.Doc.xml' path='docs/doc[@for="Printer.DrawBackground"]/*'/>
    public bool DrawBackground
    {
        get { return m_fDrawBackground; }
        set { m_fDrawBackground = value; }
    }

    /// <summary>
    /// Gets the page number currently being printed
    /// </summary>
    /// <include file='../../Include/ChartFx.Classes.Doc.xml' path='docs/doc[@for="Printer.CurrentPage"]/*'/>
    public int CurrentPage
    {
        get { return m_nPage; }
    }
}
}
