Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Infragistics.Win

' GridPrintController is used to manipulate printing related activities.
' It is responsible for calculating page counts and returning proper appearance data
' for headers and footers.
Partial Friend Class GridPrintController

    ' Width = number of pages across, Height = number of pages down
    Private pageCount_ As Size = Size.Empty
    Private grid_ As UltraGrid = Nothing
    ''' <summary>
    ''' Both arrays hold numberOfPagesToReserveMemoryFor entries; horizontal and vertical page
    ''' counts index them, so each count must stay below that capacity.
    ''' </summary>
    Private pageColumnOrigins_ As Long() = New Long(numberOfPagesToReserveMemoryFor - 1) {}
    Private logicalPages_ As PageSegment() = New PageSegment(numberOfPagesToReserveMemoryFor - 1) {}
    Private printDocument_ As System.Drawing.Printing.PrintDocument = Nothing
    Private currentPrintingPage_ As PrintPagePosition = Nothing
    Private printPageSize_ As Size = Size.Empty
    Private haveCalculatedPages_ As Boolean = False
    Private logPageInfo_ As LogicalPageLayoutInfo = Nothing
    Private calledFromPrint_ As Boolean = False
    Private defaultPageLayoutInfo_ As LogicalPageLayoutInfo = Nothing
    ''' <summary>
    ''' Zero until CalculateZoom sets it to 1 or less; page heights and widths are divided by
    ''' it, so CalculateZoom must run before any page calculation.
    ''' </summary>
    Private physicalPageZoom_ As Double = 0
    Private copyDocument_ As System.Drawing.Printing.PrintDocument = Nothing
    Private copyLogicalPageLayoutInfo_ As LogicalPageLayoutInfo = Nothing
    ''' <summary>
    ''' UseLandscapePrintStyle matches these names case-insensitively as substrings of the
    ''' printer name.
    ''' </summary>
    Private poorPrinters_ As String() = New String() {"HP LaserJet 4Si", "HP LaserJet 6L", "Hewlett Packard LaserJet 6L", "HP LaserJet 6L (PCL)", "HP DeskJet 870cxi"}
    Private useLandscapePrintStyle_ As Boolean = False
    Private printPreviewSettings_ As PrintPreviewSettings = Nothing
    Private invalidatePageDimensions_ As Boolean = True

    Friend Sub New(ByVal grid As UltraGrid)
        grid_ = grid
    End Sub

    ' wrap the print document so we can make use of several convenience 
    ' methods like the PageSize and PrintPage property.
    Friend Property PrintDocument() As System.Drawing.Printing.PrintDocument
        Get
            If printDocument_ Is Nothing Then
                printDocument_ = New System.Drawing.Printing.PrintDocument
                ' A new document starts with a page range of 1 to 1 and a minimum page of 1.
                printDocument_.PrinterSettings.FromPage = 1
                printDocument_.PrinterSettings.ToPage = 1
                printDocument_.PrinterSettings.MinimumPage = 1
            End If
            Return printDocument_
        End Get

        Set(ByVal Value As System.Drawing.Printing.PrintDocument)

            If printDocument_ IsNot Value Then
                printDocument_ = Value
            End If

            ' Account for the invalid values in the printer settings.
            ' Otherwise, the printing will fail on the printing document.
            If printDocument_.PrinterSettings.FromPage = 0 Then
                ' A zero FromPage or ToPage is raised to 1, so page-range arithmetic never
                ' starts from page 0.
                printDocument_.PrinterSettings.FromPage = 1
                printDocument_.PrinterSettings.MinimumPage = 1
            End If

            If printDocument_.PrinterSettings.ToPage = 0 Then
                printDocument_.PrinterSettings.ToPage = 1
            End If

            invalidatePageDimensions_ = True

        End Set

    End Property

    ' Flag to indicate the print was invoked through Print() method.
    Friend WriteOnly Property CalledFromPrint() As Boolean
        Set(ByVal Value As Boolean)
            If calledFromPrint_ <> Value Then
                calledFromPrint_ = Value
            End If
        End Set
    End Property

    ' Holding the information of the currently printing page. Pages are printed
    ' left to right and then top to bottom.
    Friend Property CurrentPrintingPage() As PrintPagePosition

        Get

            If Me.currentPrintingPage_ Is Nothing Then
                Me.currentPrintingPage_ = New PrintPagePosition(0, 0)
            End If

            Return Me.currentPrintingPage_

        End Get

        Set(ByVal Value As PrintPagePosition)

            If Me.currentPrintingPage_ IsNot Value Then
                Me.currentPrintingPage_ = Value
            End If

        End Set

    End Property

    Friend Function GetLogicalPage(ByVal index As Integer) As PageSegment

        Return Me.logicalPages_(index)

    End Function

    ' stores the layout origin of the first column on each horizontal page
    Private Sub SetPageColumnOrigin(ByVal index As Integer, ByVal origin As Long)

        Me.pageColumnOrigins_(index) = origin

    End Sub

    Private Function GetPageColumnOrigin(ByVal index As Integer) As Long

        Return Me.pageColumnOrigins_(index)

    End Function

    ' Perform the actual page calculations: determines the first row
    ' of every vertical page.
    Private Sub CalculatePagesInternal()

        ' With no rows one empty page is still added, so headers and footers print on a single
        ' page.
        If Me.grid_.PrintLayout.Rows.Count <= 0 Then
            Me.AddLogicalPage(Nothing)
            Return
        End If

        Dim lastRow As UltraGridRow = Me.grid_.PrintLayout.Rows(0)
        Dim savedScrollRegion As RowScrollRegion = Me.grid_.PrintLayout.RowScrollRegions(0)

        Dim lastPageHit As Boolean = True

        ' False means the event handler cancelled the page or the requested range is already
        ' covered.
        lastPageHit = Me.AddLogicalPage(lastRow)

        If Not lastPageHit Then

            Return

        End If

        Do
            Dim pageFooterHeight As Double

            ' A height of -1 means no header or footer text, which reserves no space.
            If LogicalPageLayoutInfoHolder.PageFooterHeight = -1 Then
                pageFooterHeight = 0
            Else
                pageFooterHeight = LogicalPageLayoutInfoHolder.PageFooterHeight
            End If

            Dim pageHeaderHeight As Double

            If LogicalPageLayoutInfoHolder.PageHeaderHeight = -1 Then
                pageHeaderHeight = 0
            Else
                pageHeaderHeight = LogicalPageLayoutInfoHolder.PageHeaderHeight
            End If

            ' The border is counted twice, once on each side of the header or footer.
            pageHeaderHeight = pageHeaderHeight + 2 * grid_.PrintLayout.GetBorderWidth(LogicalPageLayoutInfoHolder.PageHeaderBorderStyle)
            pageFooterHeight = pageFooterHeight + 2 * grid_.PrintLayout.GetBorderWidth(LogicalPageLayoutInfoHolder.PageFooterBorderStyle)

            ' Heights are divided by the zoom to get unzoomed layout units, because printing
            ' scales the Graphics by the same zoom. A 1000-high page at zoom 0.5 is 2000
            ' units; with a 40 header and 20 footer, 1940 remain for rows.
            pageHeaderHeight = pageHeaderHeight / physicalPageZoom_
            pageFooterHeight = pageFooterHeight / physicalPageZoom_

            ' Get the physical height of the printable region
            Dim pageContentHeight As Double = Me.PhysicalPageMarginBoundsSize.Height

            ' Scale the page's physical height to model units
            pageContentHeight = pageContentHeight / physicalPageZoom_

            ' Subtract off the heights reserved by the page header and footer.
            pageContentHeight = pageContentHeight - (pageFooterHeight + pageHeaderHeight)

            ' The row area starts below the header and ends above the footer.
            savedScrollRegion.Origin = CInt(Fix(pageHeaderHeight))
            savedScrollRegion.Height = CInt(Fix(pageContentHeight))

            ' Each pass lays rows out from the first row of the page most recently added.
            savedScrollRegion.InitRowScrollRegion(lastRow)
            savedScrollRegion.RecreateAllRows()
            savedScrollRegion.SynchWithScrollbar()

            ' No row fits in the content area at all, so the pass ends with an empty page.
            If savedScrollRegion.VisibleRows.Count = 0 Then
                Me.AddLogicalPage(Nothing)
                Return
            End If

            Dim countHit As Integer = 0

            Dim i As Int32

            For i = 0 To savedScrollRegion.VisibleRows.Count - 1
                countHit = countHit + 1

                lastRow = savedScrollRegion.VisibleRows(i).Row

                ' The first row that extends past the content area starts the next vertical
                ' page. When every visible row fits, lastPageHit stays False and the loop
                ' ends.
                If savedScrollRegion.VisibleRows(i).Bottom > savedScrollRegion.Extent Then

                    lastPageHit = Me.AddLogicalPage(lastRow)

                    ' An overflowing first row is taller than a whole page; the scan continues
                    ' from the following row so the loop still advances, and ends if no row
                    ' follows.
                    If countHit = 1 Then
                        i = i + 1
                        If i < savedScrollRegion.VisibleRows.Count Then 'then we are dealing with a row that is too big
                            lastRow = savedScrollRegion.VisibleRows(i).Row
                        Else
                            lastPageHit = False
                        End If
                    End If

                    Exit For

                Else
                    lastPageHit = False
                End If
            Next

        Loop While lastPageHit

    End Sub

    ' Calculate the horizontal pages (groups of columns that fit on one page).
    Private Sub CalculatePageColumns()
        Me.calculateColumnWidthsForPrint(True)
    End Sub

    ' Determine the zoom factor if LogicalPageLayoutInfo.FitWidthToPages is set to a valid value
    Private Sub CalculateZoom()

        ' Set a flag to reset the page dimensions
        invalidatePageDimensions_ = True

        Dim fitPagesWidth As Integer = logPageInfo_.FitWidthToPages

        ' Reset Zoom back to the initial state (100%).
        physicalPageZoom_ = 1

        ' FitWidthToPages of zero or less keeps the zoom at 1.
        If fitPagesWidth > 0 Then

            ' get the physical layout extent after zoom is reset
            Dim physicalWidth As Double = grid_.PrintLayout.BandsOverallExtent

            ' get the physical size of a printable page
            Dim pageSize As Size = PhysicalPageMarginBoundsSize

            ' get the physical width of 'fitPagesWidth' pages
            Dim physicalPageWidths As Double = pageSize.Width * fitPagesWidth

            ' if width of layout is wider than FitWidthToPages, zoom out the layout
            If Me.calculateColumnWidthsForPrint(False) > physicalPageWidths Then

                ' Calculate the zoom level to fit the layout to the page width
                Me.physicalPageZoom_ = physicalPageWidths / physicalWidth

                ' Ensure that layout is completely zoomed to fit horizontally
                physicalWidth = Me.calculateColumnWidthsForPrint(False)
                ' The first estimate can still be too wide because column breaks pad each page
                ' to its full width, so the zoom drops in steps of 0.001 until the layout
                ' fits. For a 3000-wide layout and two 800-wide pages, the estimate is 1600 /
                ' 3000 = 0.533.
                While physicalWidth > physicalPageWidths
                    physicalPageZoom_ = physicalPageZoom_ - 0.001
                    physicalWidth = Me.calculateColumnWidthsForPrint(False)
                End While

            End If

        End If

    End Sub

    ' Accessor to the DefaultLayoutInfo
    Friend ReadOnly Property DefaultLayoutInfo() As LogicalPageLayoutInfo
        Get
            If Me.defaultPageLayoutInfo_ Is Nothing Then
                Me.defaultPageLayoutInfo_ = New LogicalPageLayoutInfo(Me.grid_)
            End If

            Return Me.defaultPageLayoutInfo_
        End Get
    End Property

    ' Accessor to the PrintPreviewSettings
    Friend ReadOnly Property PrintPreviewSettings() As PrintPreviewSettings
        Get
            If Me.printPreviewSettings_ Is Nothing Then
                printPreviewSettings_ = New Global.Infragistics.Win.UltraWinGrid.PrintPreviewSettings
            End If

            Return Me.printPreviewSettings_
        End Get
    End Property

    ' Calculates the zoom and the number of pages.
    Private Sub Preprint()
        ' Add the wait cursor
        Dim originalCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' CalculateZoom reads FitWidthToPages from the refreshed layout info, so this must
        ' come first.
        Me.RefreshLogicalPageLayoutInfo()

        Me.CalculateZoom()

        ' This resets the page counts to 1 across and 0 down; CalculatePagesInternal then
        ' counts the vertical pages.
        Me.CalculatePageColumns()

        Me.CalculatePagesInternal()

        ' flag that pages have been calculated
        haveCalculatedPages_ = True

        ' Remove the wait cursor
        System.Windows.Forms.Cursor.Current = originalCursor
    End Sub

    Private ReadOnly Property HasCalculatedPageDimensions() As Boolean
        Get
            Return haveCalculatedPages_
        End Get
    End Property

    Private ReadOnly Property LogicalPageLayoutInfoHolder() As LogicalPageLayoutInfo
        Get
            If logPageInfo_ Is Nothing Then
                logPageInfo_ = New LogicalPageLayoutInfo(grid_)
            End If

            Return logPageInfo_
        End Get
    End Property

    Friend ReadOnly Property CurrentPrintingLogicalPageInfo() As PageSegment
        Get
            Return Me.GetLogicalPage(currentPrintingPage_.PageRow)
        End Get
    End Property

    ' Copies the default layout info into the layout info used for the next logical page.
    Private Sub RefreshLogicalPageLayoutInfo()

        ' Without a default layout info, the holder is replaced with one holding the defaults.
        If defaultPageLayoutInfo_ Is Nothing Then
            logPageInfo_ = New LogicalPageLayoutInfo(grid_)
            Return
        End If

        If LogicalPageLayoutInfoHolder IsNot Nothing Then
            ' Each page gets a fresh copy of the defaults, so changes an event handler makes
            ' to one page don't carry over to the next.
            logPageInfo_ = defaultPageLayoutInfo_.CopyLayout()
        End If

    End Sub

    ' Adds a vertical page starting at the specified row. Returns false if no more
    ' pages should be calculated.
    Private Function AddLogicalPage(ByVal row As UltraGridRow) As Boolean

        Me.RefreshLogicalPageLayoutInfo()

        ' The page number passed to the event is the 1-based vertical page index.
        Dim args As CancelableLogicalPrintPageEventArgs = New CancelableLogicalPrintPageEventArgs(printDocument_, logPageInfo_, pageCount_.Height + 1)

        Me.grid_.FireEvent(GridEventIds.InitializeLogicalPrintPage, args)

        If args.Cancel Then
            Return False
        End If

        ' Heights are measured after the event, so header and footer text set by a handler is
        ' included.
        Me.calculatePageHeadersAndFooters()

        Me.logicalPages_(pageCount_.Height) = New PageSegment(row, logPageInfo_)
        Me.pageCount_.Height += 1

        If Me.PrintDocument.PrinterSettings.PrintRange = PrintRange.AllPages Then
            Return True
        End If

        ' The page is recorded before this check. With 3 pages across and ToPage 7, two
        ' vertical pages give 6 and continue; a third gives 9 and stops.
        Return pageCount_.Height * pageCount_.Width <= printDocument_.PrinterSettings.ToPage

    End Function

    ' If PageFooterHeight or PageHeaderHeight are -1, then this indicates that
    ' they have not been calculated yet. If they are -1, then calculate them
    ' here.
    Private Sub calculatePageHeadersAndFooters()

        Dim linesSize As Size = Size.Empty

        ' Only a height still at -1 with non-empty text is measured; an explicitly set height
        ' is kept. Empty text leaves -1, which counts as zero.
        If Me.logPageInfo_.PageFooterHeight = -1 AndAlso Not Me.logPageInfo_.PageFooter Is Nothing AndAlso Me.logPageInfo_.PageFooter.Length <> 0 Then

            Dim pageFooterAppearance As AppearanceData = New AppearanceData
            Dim requiredProps As AppearancePropFlags = CType(8589934591L, AppearancePropFlags)
            Me.MergeAppearance(pageFooterAppearance, requiredProps, Me.logPageInfo_.PageFooterAppearance)

            linesSize = Me.grid_.PrintLayout.GetTextSize(pageFooterAppearance, Me.logPageInfo_.PageFooter)

            Me.logPageInfo_.PageFooterHeight = linesSize.Height

            ' Four units are added to the measured text height.
            Me.logPageInfo_.PageFooterHeight = Me.logPageInfo_.PageFooterHeight + 4

        End If

        If logPageInfo_.PageHeaderHeight = -1 AndAlso Not Me.logPageInfo_.PageHeader Is Nothing AndAlso Me.logPageInfo_.PageHeader.Length <> 0 Then

            Dim pageHeaderAppearance As AppearanceData = New AppearanceData
            Dim requiredProps As AppearancePropFlags = CType(8589934591L, AppearancePropFlags)
            Me.MergeAppearance(pageHeaderAppearance, requiredProps, Me.logPageInfo_.PageHeaderAppearance)

            linesSize = Me.grid_.PrintLayout.GetTextSize(pageHeaderAppearance, Me.logPageInfo_.PageHeader)

            Me.logPageInfo_.PageHeaderHeight = linesSize.Height

            Me.logPageInfo_.PageHeaderHeight = Me.logPageInfo_.PageHeaderHeight + 4
        End If

    End Sub

    ' Merges in the page header appearance of the layout info
    ' for the current logical page.
    Friend Sub GetHeaderAppearance(ByRef resolvedAppData As AppearanceData, ByRef resolvedAppDataFlags As AppearancePropFlags)

        Me.MergeAppearance(resolvedAppData, resolvedAppDataFlags, Me.CurrentPrintingLogicalPageInfo.LogicalPageLayoutInfo.PageHeaderAppearance)

    End Sub

    ' Merges in the page footer appearance of the layout info
    ' for the current logical page.
    Friend Sub GetFooterAppearance(ByRef resolvedAppData As AppearanceData, ByRef resolvedAppDataFlags As AppearancePropFlags)

        Me.MergeAppearance(resolvedAppData, resolvedAppDataFlags, Me.CurrentPrintingLogicalPageInfo.LogicalPageLayoutInfo.PageFooterAppearance)

    End Sub

    ' Merges in the specified appearance and resolves the remaining
    ' properties from the print layout.
    Friend Sub MergeAppearance(ByRef resolvedAppData As AppearanceData, ByRef resolvedAppDataFlags As AppearancePropFlags, ByVal appearance As Appearance)

        Dim request As AppearanceMergeRequest = New AppearanceMergeRequest(GetType(UltraGridLayout), resolvedAppDataFlags)

        ' The supplied appearance is merged first, so its values take precedence over the
        ' print layout.
        If Not appearance Is Nothing Then
            CType(appearance, AppearanceBase).MergeData(resolvedAppData, request.RequestedProps)
        End If

        ' When no properties remain requested, the print layout is not consulted.
        If request.RequestedProps = 0 Then
            Return
        End If

        Me.grid_.PrintLayout.ResolvePrintAppearances(resolvedAppData, request)
    End Sub

    ' Shows the page setup dialog box.
    Friend Function ShowPageSetup() As System.Windows.Forms.DialogResult

        Dim pageSetupDlg As PageSetupDialog = New PageSetupDialog
        pageSetupDlg.Document = Me.PrintDocument

        Return pageSetupDlg.ShowDialog()

    End Function

    ' This displays the print dialog.  The user can select the printer that they want
    ' to print to from here. Also, they can select the print settings here.
    Friend Function ShowPrintDialog() As System.Windows.Forms.DialogResult
        Dim printDlg As PrintDialog
        printDlg = New PrintDialog
        printDlg.Document = Me.PrintDocument
        ' Allowing some pages makes FromPage and ToPage apply to printing.
        printDlg.AllowSomePages = True
        printDlg.AllowPrintToFile = False
        Return printDlg.ShowDialog()

    End Function

    ' This displays the print preview window so that the grid can be viewed
    ' on the screen before it is printed.
    Friend Sub ShowPrintPreview()
        invalidatePageDimensions_ = True
        Dim printPreview As PrintPreviewDialog

        printPreview = New PrintPreviewDialog
        printPreview.Document = Me.PrintDocument

        ' This reads the field, so it does not create settings; the position checks below use
        ' the property, which does.
        If Not Me.printPreviewSettings_ Is Nothing AndAlso Not Me.printPreviewSettings_.Zoom = -1.0 AndAlso Not printPreview.PrintPreviewControl Is Nothing Then
            printPreview.PrintPreviewControl.Zoom = Me.printPreviewSettings_.Zoom
        End If

        ' 400 by 500 is used unless a saved size replaces it.
        printPreview.Height = 500
        printPreview.Width = 400

        ' Setting only one of Left or Top still switches to manual placement; the other
        ' coordinate keeps the form's value.
        If Not Me.PrintPreviewSettings.DialogLeft = -1 OrElse Not Me.PrintPreviewSettings.DialogTop = -1 Then
            printPreview.StartPosition = FormStartPosition.Manual
        End If

        If Not Me.PrintPreviewSettings.DialogLeft = -1 Then
            printPreview.Left = Me.PrintPreviewSettings.DialogLeft
        End If
        If Not Me.PrintPreviewSettings.DialogTop = -1 Then
            printPreview.Top = Me.PrintPreviewSettings.DialogTop
        End If
        If Not Me.PrintPreviewSettings.DialogHeight = -1 Then
            printPreview.Height = Me.PrintPreviewSettings.DialogHeight
        End If
        If Not Me.PrintPreviewSettings.DialogWidth = -1 Then
            printPreview.Width = Me.PrintPreviewSettings.DialogWidth
        End If

        printPreview.ShowDialog()

    End Sub

    ' resets the print page counter to the initial settings (first page)
    Private Sub ResetPrintPageCounter()

        If Me.PrintDocument.PrinterSettings.PrintRange = PrintRange.AllPages Then

            Me.CurrentPrintingPage.Reset()
            Return

        End If

        ' reset the page to the desired page
        ResetPrintPageCounter(Me.CurrentPrintingPage, Me.PrintDocument.PrinterSettings.FromPage)

    End Sub

    Private Sub ResetPrintPageCounter(ByVal pageCounter As PrintPagePosition, ByVal pageNumberTo As Integer)

        If pageNumberTo = 1 Then

            pageCounter.PageColumn = 0
            pageCounter.PageRow = 0
            Return

        End If

        ' The 1-based page number converts to a zero-based position, across first. With 3
        ' pages across, page 5 is index 4: column 1, row 1. pageCount_.Width must be above
        ' zero, which holds once page columns are calculated.
        pageNumberTo = pageNumberTo - 1

        pageCounter.PageColumn = pageNumberTo Mod Me.pageCount_.Width
        pageCounter.PageRow = pageNumberTo \ Me.pageCount_.Width

    End Sub

    ' Returns the width of the widest band. If isCreatingPageInfo is true, the
    ' horizontal pages are recorded for the widest band.
    Private Function calculateColumnWidthsForPrint(ByVal isCreatingPageInfo As Boolean) As Double

        If Me.grid_.PrintLayout IsNot Nothing Then

            Dim band As UltraGridBand = Nothing
            Dim widestBand As UltraGridBand = Nothing
            Dim maxBandWidth As Double = 0
            Dim curPageWidth As Double = 0
            Dim curBandWidth As Double = 0

            Dim i As Integer
            Dim totalBands As Integer

            totalBands = Me.grid_.PrintLayout.Bands.Count
            ' Every band is measured without recording page breaks, only to find the widest.
            For i = 0 To totalBands - 1
                band = CType(Me.grid_.PrintLayout.Bands.GetItem(i), UltraGridBand)
                curPageWidth = 0
                curBandWidth = 0
                Me.calculateBandSizeForPrint(curPageWidth, curBandWidth, band, False)
                If curBandWidth > maxBandWidth Then

                    maxBandWidth = curBandWidth
                    widestBand = band

                End If
            Next

            ' width will be incremented every time a group of columns starts a new horizontal page
            Me.pageCount_.Width = 1
            ' The counts are reset on every call, including the zoom search, so the page
            ' columns are recalculated afterwards.
            Me.pageCount_.Height = 0

            curPageWidth = 0
            curBandWidth = 0
            ' Only the widest band's column breaks define the horizontal pages. If every band
            ' is hidden, widestBand is Nothing and the counts stay at 1 across, 0 down.
            Me.calculateBandSizeForPrint(curPageWidth, curBandWidth, widestBand, isCreatingPageInfo)

            ' Return the widest band width
            Return maxBandWidth

        End If

        Return 0

    End Function

    ' Calculates the width of a band, moving columns that don't fit
    ' onto the next horizontal page.
    Private Sub calculateBandSizeForPrint(ByRef currPageWidth As Double, ByRef currBandWidth As Double, ByVal band As UltraGridBand, ByVal isCreatingPageInfo As Boolean)
        ' if any of the parameters are invalid then don't do anything
        If band Is Nothing OrElse band.Columns Is Nothing _
            OrElse Me.grid_.PrintLayout Is Nothing OrElse Me.grid_.PrintLayout.Bands Is Nothing Then

            Return

        End If

        Dim pageSize As Size = Me.PhysicalPageMarginBoundsSize

        ' don't calculate anything for hidden bands.
        If band.HiddenResolved Then

            Return

        End If

        Dim headerCollection As HeadersCollection = band.OrderedHeaders

        Dim calcBandWidth As Boolean = True

        Dim sr As ColScrollRegionsCollection = Me.grid_.PrintLayout.GetColScrollRegionsSynced(False)

        sr.UpdateMetrics()

        If Not headerCollection Is Nothing Then
            Dim i As Int32
            Dim iExtent As Int32

            For i = 0 To headerCollection.Count - 1

                iExtent = headerCollection(i).Extent

                If Not headerCollection(i) Is Nothing AndAlso Not headerCollection(i).Hidden Then

                    If calcBandWidth Then

                        ' The first visible column also carries the band's row area and
                        ' origin. All widths are scaled by the zoom so they can be compared
                        ' with the physical page width.
                        Dim newCurBandWidth As Double = band.PreRowAreaExtent + band.GetOrigin() + currPageWidth + iExtent
                        newCurBandWidth = newCurBandWidth * Me.physicalPageZoom_

                        If newCurBandWidth <= pageSize.Width Then

                            currPageWidth = currPageWidth + newCurBandWidth
                            currBandWidth = currBandWidth + newCurBandWidth

                        Else

                            Me.adjustLastXandMapMyPoints(currPageWidth, currBandWidth, headerCollection(i).OverallOrigin, iExtent, isCreatingPageInfo)

                        End If

                        calcBandWidth = False

                    Else

                        Dim newCurrBandWidth As Double = iExtent
                        newCurrBandWidth = newCurrBandWidth * Me.physicalPageZoom_

                        ' A column that doesn't fit starts a new horizontal page.
                        If currPageWidth + newCurrBandWidth <= pageSize.Width Then

                            currPageWidth = currPageWidth + newCurrBandWidth
                            currBandWidth = currBandWidth + newCurrBandWidth

                        Else

                            Me.adjustLastXandMapMyPoints(currPageWidth, currBandWidth, headerCollection(i).OverallOrigin, iExtent, isCreatingPageInfo)

                        End If

                    End If

                End If
            Next

        End If

    End Sub

    ' The column doesn't fit on the current page: pad the band width to the end
    ' of the page and start a new horizontal page with this column.
    Private Sub adjustLastXandMapMyPoints(ByRef currPageWidth As Double, ByRef currBandWidth As Double, ByVal address As Long, ByVal extent As Double, ByVal isCreatingPageInfo As Boolean)

        ' The band width is padded up to the page edge. On an 800-wide page with 700 used and
        ' a 150 column, the band grows by 100, then by 150, and the new page holds 150.
        currBandWidth = currBandWidth + (Me.PhysicalPageMarginBoundsSize.Width - currPageWidth)
        currPageWidth = currPageWidth + (Me.PhysicalPageMarginBoundsSize.Width - currPageWidth)

        extent = extent * Me.physicalPageZoom_

        currPageWidth = currPageWidth + extent
        currBandWidth = currBandWidth + extent

        ' Create the page information
        If isCreatingPageInfo Then

            ' Only the recording pass writes origins, starting at index 1; column page 0 keeps
            ' origin 0.
            Me.SetPageColumnOrigin(Me.pageCount_.Width, address)
            Me.pageCount_.Width += 1

        End If

        ' The new horizontal page starts with just this column.
        currPageWidth = extent

    End Sub

    ' Prints the current page.
    Friend Sub OnPrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)

        ' Cache the Graphics object for later use.
        Dim g As Graphics = e.Graphics

        If Me.physicalPageZoom_ <> 1.0 Then
            ' The zoom is applied through PageScale, so the layout draws in unzoomed units.
            g.PageScale = CSng(physicalPageZoom_)
        End If

        ' Set the printing flag to true.
        Me.grid_.IsPrinting = True

        ' Get the rectangle for the current page.
        Dim rect As Rectangle = e.MarginBounds
        ' scale rect.X, rect.Y, rect.Width and rect.Height by PageZoom
        If Me.physicalPageZoom_ <> 1.0 Then
            ' Margin bounds are divided by the zoom to match the scaled Graphics: an 800-wide
            ' margin at zoom 0.5 gives the layout 1600 units.
            rect.X = CInt(Fix(rect.X / physicalPageZoom_))
            rect.Y = CInt(Fix(rect.Y / physicalPageZoom_))
            rect.Width = CInt(Fix(rect.Width / physicalPageZoom_))
            rect.Height = CInt(Fix(rect.Height / physicalPageZoom_))
        End If

        Me.grid_.PrintLayout.UIElement.Rect = rect

        ' Scrolling the column region to the stored origin shows only that horizontal page's
        ' columns.
        Dim firstColX As Long = Me.GetPageColumnOrigin(Me.CurrentPrintingPage.PageColumn)

        Dim logicalPage As PageSegment = Me.GetLogicalPage(Me.CurrentPrintingPage.PageRow)
        Me.grid_.PrintLayout.RowScrollRegions(0).InitRowScrollRegion(logicalPage.FirstRow)
        Me.grid_.PrintLayout.RowScrollRegions(0).RecreateAllRows()

        ' set the ScrollRegion's first column
        Me.grid_.PrintLayout.ColScrollRegions(0).Position = CInt(firstColX)

        ' make sure only those columns supposed to be displayed on the current page
        ' are visible.
        Me.grid_.PrintLayout.ColScrollRegions(0).SynchWithScrollbar()

        Me.grid_.PrintLayout.UIElement.Print(g, Me.useLandscapePrintStyle_)

        Me.grid_.IsPrinting = False

        ' IncrementCurrentPageCoordinates has to run after the page is drawn, because it moves
        ' the position to the next page.
        e.HasMorePages = Me.IncrementCurrentPageCoordinates()

        If Not e.HasMorePages Then
            ' After the last page the counter returns to the first requested page and clipping
            ' is cleared, ready for the next print or preview.
            Me.ResetPrintPageCounter()
            Me.useLandscapePrintStyle_ = False
        End If

    End Sub

    ' Moves to the next page: left to right, then top to bottom. Returns whether
    ' there is a page left to print.
    Private Function IncrementCurrentPageCoordinates() As Boolean
        Dim morePages As Boolean = False

        Me.CurrentPrintingPage.PageColumn = Me.CurrentPrintingPage.PageColumn + 1

        ' Past the last column the position wraps to the next row; past the last row nothing
        ' is left to print.
        If Me.CurrentPrintingPage.PageColumn >= Me.pageCount_.Width Then

            Me.CurrentPrintingPage.PageColumn = 0

            Me.CurrentPrintingPage.PageRow = Me.CurrentPrintingPage.PageRow + 1

            If Me.CurrentPrintingPage.PageRow < Me.pageCount_.Height Then
                morePages = Me.CanPrintPageNumber()
            End If
        Else
            morePages = Me.CanPrintPageNumber()
        End If

        Return morePages
    End Function

    Friend Sub OnBeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)

        If Me.calledFromPrint_ Then

            ' The snapshot is taken before BeforePrint, so changes that handlers make to page
            ' settings force the pages to be recalculated.
            Me.savePrintPageProperties()

            Dim cancelPreprintArgs As CancelablePrintEventArgs = New CancelablePrintEventArgs(Me.PrintDocument, Me.DefaultLayoutInfo)

            Me.grid_.FireEvent(GridEventIds.BeforePrint, cancelPreprintArgs)

            If cancelPreprintArgs.Cancel Then

                e.Cancel = True
                Return

            End If

            If Me.haveCalculatedPages_ AndAlso Me.PrintPagePropertiesHaveChanged() Then

                Me.haveCalculatedPages_ = False

            End If

            Me.useLandscapePrintStyle_ = Me.UseLandscapePrintStyle()

        End If

        If Not Me.HasCalculatedPageDimensions Then

            Me.Preprint()

            ' From now on every begin-print raises BeforePrint and checks for changed
            ' settings.
            Me.calledFromPrint_ = True

        End If

        ' Each print or preview starts at the first page of the requested range.
        Me.ResetPrintPageCounter()

    End Sub

    ' Returns whether the print output should be clipped.
    Private Function UseLandscapePrintStyle() As Boolean

        Dim returnValue As Boolean = False
        If Me.defaultPageLayoutInfo_.ClippingOverride = ClippingOverride.Default Then

            ' If this is one of the printers known to return an incorrect
            ' printable area from its printer settings, clip the print output
            Dim i As Int32

            For i = 0 To Me.poorPrinters_.Length - 1

                ' Both names are upper-cased with the current culture before the substring
                ' match.
                Dim printerName As String = Me.printDocument_.PrinterSettings.PrinterName.ToUpper(System.Globalization.CultureInfo.CurrentCulture)
                Dim builtIn As String = Me.poorPrinters_(i).ToUpper(System.Globalization.CultureInfo.CurrentCulture)

                If (printerName.IndexOf(builtIn) <> -1) Then
                    returnValue = True

                End If
            Next

        ElseIf Me.defaultPageLayoutInfo_.ClippingOverride = ClippingOverride.Yes Then

            returnValue = True

        End If

        Return returnValue
    End Function

    ' Saves a snapshot of the page settings.
    Private Sub savePrintPageProperties()
        Me.copyLogicalPageLayoutInfo_ = New LogicalPageLayoutInfo(Me.grid_)
        Me.copyDocument_ = New System.Drawing.Printing.PrintDocument

        Me.copyLogicalPageLayoutInfo_.FitWidthToPages = Me.DefaultLayoutInfo.FitWidthToPages
        Me.copyLogicalPageLayoutInfo_.PageFooter = Me.defaultPageLayoutInfo_.PageFooter
        Me.copyLogicalPageLayoutInfo_.PageFooterBorderStyle = Me.defaultPageLayoutInfo_.PageFooterBorderStyle
        Me.copyLogicalPageLayoutInfo_.PageFooterHeight = Me.defaultPageLayoutInfo_.PageFooterHeight
        Me.copyLogicalPageLayoutInfo_.PageHeader = Me.defaultPageLayoutInfo_.PageHeader
        Me.copyLogicalPageLayoutInfo_.PageHeaderBorderStyle = Me.defaultPageLayoutInfo_.PageHeaderBorderStyle
        Me.copyLogicalPageLayoutInfo_.PageHeaderHeight = Me.defaultPageLayoutInfo_.PageHeaderHeight
        Me.copyDocument_.DefaultPageSettings = CType(Me.PrintDocument.DefaultPageSettings.Clone, PageSettings)

    End Sub

    Private Function PrintPagePropertiesHaveChanged() As Boolean
        Return Me.copyLogicalPageLayoutInfo_.FitWidthToPages <> Me.defaultPageLayoutInfo_.FitWidthToPages OrElse _
           Me.copyLogicalPageLayoutInfo_.PageFooter <> Me.defaultPageLayoutInfo_.PageFooter OrElse _
           Me.copyLogicalPageLayoutInfo_.PageFooterBorderStyle <> Me.defaultPageLayoutInfo_.PageFooterBorderStyle OrElse _
           Me.copyLogicalPageLayoutInfo_.PageFooterHeight <> Me.defaultPageLayoutInfo_.PageFooterHeight OrElse _
           Me.copyLogicalPageLayoutInfo_.PageHeader <> Me.defaultPageLayoutInfo_.PageHeader OrElse _
           Me.copyLogicalPageLayoutInfo_.PageHeaderBorderStyle <> Me.defaultPageLayoutInfo_.PageHeaderBorderStyle OrElse _
           Me.copyLogicalPageLayoutInfo_.PageHeaderHeight <> Me.defaultPageLayoutInfo_.PageHeaderHeight OrElse _
           Me.defaultPageLayoutInfo_.HasAppearanceChanged OrElse _
           Me.copyDocument_.DefaultPageSettings.Bounds <> Me.PrintDocument.DefaultPageSettings.Bounds OrElse _
           Me.copyDocument_.DefaultPageSettings.Landscape <> Me.PrintDocument.DefaultPageSettings.Landscape OrElse _
           Not Me.copyDocument_.DefaultPageSettings.Margins.Equals(Me.PrintDocument.DefaultPageSettings.Margins) OrElse _
           Not Me.copyDocument_.DefaultPageSettings.PaperSize Is Me.PrintDocument.DefaultPageSettings.PaperSize
    End Function

    ' Returns true if the next page to be printed should actually be printed, otherwise returns false.
    Private Function CanPrintPageNumber() As Boolean
        If Me.PrintDocument.PrinterSettings.PrintRange = PrintRange.AllPages Then
            Return True
        End If

        Return (Me.CurrentPrintingPageNumber <= Me.PrintDocument.PrinterSettings.ToPage)
    End Function

    ' Gets the page number of the next page to be printed.
    Friend ReadOnly Property CurrentPrintingPageNumber() As Integer
        Get
            ' The 1-based number counts across first: with 3 pages across, column 1 and row 2
            ' give 1 + 1 + 6 = 8.
            Return Me.currentPrintingPage_.PageColumn + 1 + Me.currentPrintingPage_.PageRow * Me.pageCount_.Width
        End Get
    End Property

    ' Gets the total number of pages that will be printed.
    Friend ReadOnly Property TotalNumberOfPages() As Integer
        Get
            ' With a page range, calculation can stop early, so this counts only the pages
            ' that were calculated.
            Return Me.pageCount_.Height * Me.pageCount_.Width
        End Get
    End Property

    Private Shared numberOfPagesToReserveMemoryFor As Integer = 10000

End Class

' This class keeps track of the page being printed with zero-based indexing.
Friend Class PrintPagePosition
    ''' <summary>
    ''' Both indices are zero-based.
    ''' </summary>
    Public PageColumn As Integer = 0
    Public PageRow As Integer = 0

    Friend Sub New(ByVal x As Integer, ByVal y As Integer)
        Me.PageColumn = x
        Me.PageRow = y
    End Sub

    Friend Sub Reset()
        Me.PageColumn = 0
        Me.PageRow = 0
    End Sub
End Class
