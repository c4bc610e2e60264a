Imports System.ComponentModel
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms
Imports Infragistics.Shared
Imports Infragistics.Win

''' <summary>
''' UltraCombo and UltraDropDown base class
''' </summary>
Public MustInherit Class UltraDropDownBase
    Inherits UltraGridBase
    Implements IValueList, ISelectionManager

#Region "Private/Internal Members"
    ' Private instance variables
    '
    Private m_displayMember As String = String.Empty
    ''' <summary>
    ''' -1 means the natural width from the band 0 headers. See DropDownWidth.
    ''' </summary>
    Private m_dropdownWidth As Integer = -1
    ''' <summary>
    ''' These defaults keep MinDropDownItems &lt;= MaxDropDownItems, and both setters enforce
    ''' that.
    ''' </summary>
    Private m_maxDropDownItems As Integer = 8
    Private m_minDropDownItems As Integer = 1
    Private m_valueMember As String = String.Empty

    ''' <summary>
    ''' The editor currently using this list. Activate sets it and DeActivate clears it.
    ''' Dropdown state and close-up go through its Control.
    ''' </summary>
    Private valueListOwner As IValueListOwner = Nothing

    ' Current selection
    Private m_selectedRow As UltraGridRow = Nothing

    ' Mouse button state - used to know whether the left mouse button is down
    ' while the dropdown is being dragged.
    Private mouseIsDown As Boolean = False

    ' Set when the list is dropped down so that the close up handler knows
    ' that the AfterCloseUp event has to be fired.
    Private firedCloseUp As Boolean = False
    ''' <summary>
    ''' True from a header press until the next mouse up.
    ''' </summary>
    Private isSelectingHeader As Boolean = False

    ' For ToolTip display
    Private m_tooltip As Infragistics.Win.ToolTip = Nothing
    Private m_includeVerticalScrollbar As Boolean = False
    Private m_includeHorizontalScrollbar As Boolean = False

    ''' <summary>
    ''' True while the selected item index is being assigned. Keeps the SelectedRow
    ''' setter from assigning the selected item index back.
    ''' </summary>
    Private internallyInitializing As Boolean = False
    ''' <summary>
    ''' True only while the SelectedRow setter is running.
    ''' </summary>
    Private isProcessingSelectedRowAssignment As Boolean = False
#End Region

    Protected Sub New()
    End Sub

#Region "Protected/Internal Methods"

    ' Fires the BeforeDropDown event and returns true if cancelled
    '
    Protected MustOverride Function FireBeforeDropDown() As Boolean

    ' Fires the AfterCloseUp event
    '
    Protected MustOverride Sub FireAfterCloseUp()

    ' Fires the AfterDropDown event
    '
    Protected MustOverride Sub FireAfterDropDown()

    ' Fires the RowSelected event
    '
    Protected Overridable Sub FireRowSelected(ByVal e As RowSelectedEventArgs)
    End Sub

    Private Sub DroppedDownControlCloseUpHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' AfterCloseUp fires only for a drop this control started. The owner is told about
        ' every close-up.
        If Me.firedCloseUp Then
            Me.firedCloseUp = False

            ' Fire the CloseUp event
            '
            Me.FireAfterCloseUp()
        End If

        If Me.valueListOwner IsNot Nothing Then
            Me.valueListOwner.OnCloseUp()
        End If
    End Sub

    Friend ReadOnly Property Owner() As IValueListOwner
        Get
            Return Me.valueListOwner
        End Get
    End Property

#End Region

#Region "IValueList Interface Implementation"
    ''' <summary>
    ''' Occurs when list has changed.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Public Event ListChanged As ValueListChangedEventHandler Implements IValueList.ListChanged

    Friend Sub RaiseListChanged()
        RaiseEvent ListChanged(Me, New ValueListChangedEventArgs())
    End Sub

    Private ReadOnly Property IValueList_SortByValue() As Boolean Implements IValueList.SortByValue
        Get
            ' If both display and value members are specified and they aren't the
            ' same, do not sort by value
            '
            Dim displayMemberExist As Boolean = Me.DisplayMember IsNot Nothing AndAlso Me.DisplayMember.Length > 0
            Dim valueMemberExist As Boolean = Me.ValueMember IsNot Nothing AndAlso Me.ValueMember.Length > 0
            ' Values are sorted by value unless both members are set and name different
            ' fields. With Display "Name" and Value "Id" this is False. With only Display
            ' "Name" it is True.
            If displayMemberExist Then
                If valueMemberExist AndAlso Not Me.DisplayMember.Equals(Me.ValueMember) Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Moves the selected item up or down by one item.
    ''' </summary>
    ''' <param name="up">If true, moves to the previous item. Otherwise, moves to the next item.</param>
    Private Sub IValueList_MoveNextItemPreviousItem(ByVal up As Boolean) Implements IValueList.MoveNextItemPreviousItem
        ' Any exception while moving is swallowed, leaving the selection as it was.
        Try
            Dim ithis As IValueList = Me

            Dim currentRow As UltraGridRow = Nothing

            ' A selected index outside the rows is treated as no selection.
            If ithis.SelectedItemIndex >= 0 AndAlso ithis.SelectedItemIndex < Me.Rows.Count Then
                currentRow = Me.Rows(ithis.SelectedItemIndex)
            End If

            Dim newRow As UltraGridRow = Nothing
            ' With no selection, the first visible row is chosen. Otherwise the offset moves
            ' over visible rows, so hidden rows are skipped. At either end newRow is Nothing
            ' and the selection stays.
            If currentRow Is Nothing Then
                newRow = Me.Rows.GetRowAtVisibleIndex(0)
            Else
                newRow = Me.Rows.GetRowAtVisibleIndexOffset(currentRow, If(up, -1, 1))
            End If

            If newRow IsNot Nothing Then
                ithis.SelectedItemIndex = newRow.Index
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub IValueList_Activate(ByVal owner As IValueListOwner) Implements IValueList.Activate
        ' Activating the current owner again is a no-op and keeps an open dropdown open.
        If Me.valueListOwner Is owner Then
            Return
        End If

        ' The previous owner's dropdown is closed before the owner is replaced, because
        ' CloseUp locates the dropdown through valueListOwner.Control.
        If Me.valueListOwner IsNot Nothing AndAlso DirectCast(Me, IValueList).IsDroppedDown Then
            DirectCast(Me, IValueList).CloseUp()
        End If

        Me.valueListOwner = owner
    End Sub

    Private Sub IValueList_CloseUp() Implements IValueList.CloseUp
        If Me.IsDroppedDown Then
            ' DropDownManager tracks dropdowns by the owner's control. With no owner, Nothing
            ' is passed.
            DropDownManager.CloseDropDown(If(Me.valueListOwner IsNot Nothing, Me.valueListOwner.Control, Nothing))
        End If
    End Sub

    Private Sub IValueList_DeActivate(ByVal owner As IValueListOwner) Implements IValueList.DeActivate
        ' Only the active owner can deactivate. The dropdown is closed before the reference is
        ' cleared, because CloseUp needs the owner's control.
        If Me.valueListOwner Is owner Then
            If DirectCast(Me, IValueList).IsDroppedDown Then
                DirectCast(Me, IValueList).CloseUp()
            End If

            Me.valueListOwner = Nothing
        End If
        ' if not, it might be a leftover reference that was not deactivated. we can ignore it.
    End Sub

    Private Function IValueList_GetText(ByVal index As Integer) As String Implements IValueList.GetText
        ' Throw an exception when index >= rows.Count
        '
        If index >= Me.Rows.Count Then
            Throw New IndexOutOfRangeException(StringResources.GetString("LE_Exception_273"))
        End If

        Me.EnsureBound2()

        ' Before the control is bound, or with no display field, the text is empty rather than
        ' an exception.
        If index < 0 OrElse
            Me.DisplayMemberResolved Is Nothing OrElse
            Me.DisplayMemberResolved.Length = 0 OrElse
            Not Me.IsInitializedWithDataSource Then
            Return String.Empty
        End If

        Dim ugColumn As UltraGridColumn = Me.DisplayLayout.Bands(0).Columns(Me.DisplayMemberResolved)

        If ugColumn Is Nothing Then
            Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_324", New Object() {Me.DisplayMemberResolved}), Me.DisplayMemberResolved)
        End If
        Return Me.Rows(index).GetCellText(ugColumn)
    End Function

    Private Sub IValueList_ScrollPageUpPageDown(ByVal up As Boolean) Implements IValueList.ScrollPageUpPageDown
        If Me.DisplayLayout.BandZero Is Nothing Then
            Return
        End If

        Dim row As UltraGridRow = Nothing

        If up Then
            ' Page up: the first press selects the top visible row. Only if that row is
            ' already selected does the list scroll a page and select the new top row.
            row = Me.ActiveRowScrollRegion.FirstVisibleRowInBand(Me.DisplayLayout.BandZero)

            If row IsNot Nothing AndAlso row.Selected Then
                Me.SelectedRow = Nothing
                Me.ActiveRowScrollRegion.Scroll(RowScrollAction.PageUp)
                Me.ActiveRowScrollRegion.VerifyRowVisibilityFlags()
                row = Me.ActiveRowScrollRegion.FirstVisibleRowInBand(Me.DisplayLayout.BandZero)
            End If
        Else
            ' get the last fully visible row. This will prevent rows from
            ' being hidden behind the scroll bar.
            '
            row = Me.ActiveRowScrollRegion.LastFullyVisibleRowInBand(Me.DisplayLayout.BandZero)

            ' Page down works the same way using the last fully visible row, which keeps the
            ' selection out from under the scrollbar.
            If Not Me.DisplayLayout.ViewStyleImpl.IsVirtual(row) AndAlso row.Selected Then
                Me.SelectedRow = Nothing
                Me.ActiveRowScrollRegion.Scroll(RowScrollAction.PageDown)
                Me.ActiveRowScrollRegion.VerifyRowVisibilityFlags()

                ' get the last fully visible row. This will prevent rows from
                ' being hidden behind the scroll bar.
                '
                row = Me.ActiveRowScrollRegion.LastFullyVisibleRowInBand(Me.DisplayLayout.BandZero)
            End If
        End If

        ' The owner is notified only when the selected row actually changed.
        If Me.SelectedRow IsNot row Then
            Me.SelectedRow = row

            ' Fire the event and let the application override it if it wants to.
            '
            Me.valueListOwner.OnSelectedItemChanged()
        End If
    End Sub

    Private Sub IValueList_MoveFirstItemLastItem(ByVal first As Boolean) Implements IValueList.MoveFirstItemLastItem
        If Me.Rows.Count = 0 Then
            Return
        End If

        If first Then
            Me.SelectedRow = Me.ActiveRowScrollRegion.FirstVisibleRowInBand(Me.DisplayLayout.BandZero)
        Else
            Me.SelectedRow = Me.ActiveRowScrollRegion.LastFullyVisibleRowInBand(Me.DisplayLayout.BandZero)
        End If
    End Sub

    Friend Sub EnsureBound2()
        ' Binds on first use when a data source and binding context exist but no binding
        ' manager has been created yet.
        If Me.BindingManager Is Nothing AndAlso Me.DataSource IsNot Nothing AndAlso Me.BindingContext IsNot Nothing Then
            Me.DataBind()
        End If

        If Me.ValueMember Is Nothing OrElse Me.ValueMember.Length = 0 Then
            If Me.DisplayLayout.Bands.Count > 0 AndAlso
                Me.DisplayLayout.Bands(0).Columns.Count > 0 Then
                ' With no value field set, the key of the first band 0 column becomes the
                ' value field. This goes through the property setter and raises its change
                ' notification.
                Me.ValueMember = Me.DisplayLayout.Bands(0).Columns(0).Key
            End If
        End If
    End Sub

    Friend ReadOnly Property IsInitializedWithDataSource() As Boolean
        Get
            ' Bound means a binding context exists and band 0 already has columns.
            Return Me.BindingContext IsNot Nothing AndAlso
                Me.DisplayLayout.Bands(0).Columns.Count > 0
        End Get
    End Property

    Private Function IValueList_GetText(ByVal val As Object, ByRef index As Integer) As String Implements IValueList.GetText
        Me.EnsureBound2()
        Dim column As UltraGridColumn = Nothing
        If Me.DisplayLayout.Bands(0).Columns.Exists(Me.ValueMemberResolved) Then
            column = Me.DisplayLayout.Bands(0).Columns(Me.ValueMemberResolved)
        End If

        Dim i As Integer

        ' A named value field that is missing from band 0 is an error only once the columns
        ' are bound. Before binding, the lookup simply finds nothing.
        If column Is Nothing AndAlso Me.ValueMemberResolved IsNot Nothing AndAlso
            Me.ValueMemberResolved.Length > 0 AndAlso
            Me.IsInitializedWithDataSource Then
            Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_324", New Object() {Me.ValueMemberResolved}), Me.ValueMemberResolved)
        End If

        ' first see if they passed an index
        If column IsNot Nothing Then
            ' The caller's index is tried first. It is kept when that row still holds the
            ' value, otherwise the first matching row wins. With no match, index becomes -1
            ' and the result is Nothing.
            If index >= 0 AndAlso index < Me.Rows.Count AndAlso EqualValues(Me.Rows(index).GetCellValue(column), val) Then
                Return DirectCast(Me, IValueList).GetText(index)
            End If

            For i = 0 To Me.Rows.Count - 1
                If EqualValues(Me.Rows(i).GetCellValue(column), val) Then
                    ' set by ref variable
                    index = i
                    Return DirectCast(Me, IValueList).GetText(i)
                End If
            Next
        End If

        index = -1
        Return Nothing
    End Function

    Private Function IValueList_GetValue(ByVal index As Integer) As Object Implements IValueList.GetValue
        ' Same rules as GetText(index): an index past the end throws, and a negative or
        ' unbound index returns Nothing.
        If index >= Me.Rows.Count Then
            Throw New IndexOutOfRangeException(StringResources.GetString("LE_Exception_273"))
        End If

        Me.EnsureBound2()

        If index < 0 OrElse
            Me.ValueMemberResolved Is Nothing OrElse
            Me.ValueMemberResolved.Length = 0 OrElse
            Not Me.IsInitializedWithDataSource Then
            Return Nothing
        End If

        Dim ugColumn As UltraGridColumn = Me.DisplayLayout.Bands(0).Columns(Me.ValueMemberResolved)

        If ugColumn Is Nothing Then
            Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_324", New Object() {Me.ValueMemberResolved}), Me.ValueMemberResolved)
        End If
        Return Me.Rows(index).GetCellValue(ugColumn)
    End Function

    Private Function IValueList_GetValue(ByVal text As String, ByRef index As Integer) As Object Implements IValueList.GetValue
        Dim column As UltraGridColumn = Nothing
        If Me.DisplayLayout.Bands(0).Columns.Exists(Me.DisplayMemberResolved) Then
            column = Me.DisplayLayout.Bands(0).Columns(Me.DisplayMemberResolved)
        End If

        Dim i As Integer

        If column Is Nothing AndAlso Me.DisplayMemberResolved IsNot Nothing AndAlso
            Me.DisplayMemberResolved.Length > 0 AndAlso
            Me.IsInitializedWithDataSource Then
            Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_324", New Object() {Me.DisplayMemberResolved}), Me.DisplayMemberResolved)
        End If

        ' first see if they passed an index
        If column IsNot Nothing Then
            ' Exact match on the display text, ignoring case. The caller's index is reused
            ' when it still matches. An empty text never matches, so it always returns Nothing
            ' with index -1.
            If index >= 0 AndAlso index < Me.Rows.Count AndAlso IsTextMatch(Me.Rows(index).GetCellText(column), text, False) Then
                Return DirectCast(Me, IValueList).GetValue(index)
            End If

            For i = 0 To Me.Rows.Count - 1
                If IsTextMatch(Me.Rows(i).GetCellText(column), text, False) Then
                    ' set by ref variable
                    index = i
                    Return DirectCast(Me, IValueList).GetValue(i)
                End If
            Next
        End If

        index = -1
        Return Nothing
    End Function

    Private Function IValueList_GetValue(ByVal text As String, ByRef index As Integer, ByVal startIndex As Integer, ByVal partialMatch As Boolean) As Object Implements IValueList.GetValue
        ' Without partialMatch, startIndex is ignored and the exact lookup is used.
        If Not partialMatch Then
            Return DirectCast(Me, IValueList).GetValue(text, index)
        End If

        Dim column As UltraGridColumn = Nothing
        If Me.DisplayLayout.Bands(0).Columns.Exists(Me.DisplayMemberResolved) Then
            column = Me.DisplayLayout.Bands(0).Columns(Me.DisplayMemberResolved)
        End If

        Dim currentText As String
        Dim i As Integer
        Dim rowText As String

        If column Is Nothing AndAlso Me.DisplayMemberResolved IsNot Nothing AndAlso
            Me.DisplayMemberResolved.Length > 0 AndAlso
            Me.IsInitializedWithDataSource Then
            Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_324", New Object() {Me.DisplayMemberResolved}), Me.DisplayMemberResolved)
        End If

        ' An empty list returns before startIndex is validated, so any startIndex is accepted
        ' there.
        If Me.Rows.Count <= 0 Then
            index = -1
            Return Nothing
        End If

        ' A negative start is treated as 0. A start at or past the row count throws.
        If startIndex < 0 Then
            startIndex = 0
        End If

        If startIndex >= Me.Rows.Count Then
            Throw New IndexOutOfRangeException(StringResources.GetString("LE_Exception_277"))
        End If

        ' first see if the passed index still matches
        If index > 0 AndAlso index >= startIndex AndAlso index < Me.Rows.Count Then
            currentText = Me.Rows(index).GetCellText(column)
            If IsTextMatch(text, currentText, partialMatch) Then
                Return DirectCast(Me, IValueList).GetValue(index)
            End If
        End If

        ' The first row from startIndex whose text starts with the typed text wins. Typing
        ' "ab" finds "Abc" but not "a".
        For i = startIndex To Me.Rows.Count - 1
            rowText = Me.Rows(i).GetCellText(column)
            If IsTextMatch(text, rowText, partialMatch) Then
                ' set by ref variable
                index = i
                Return DirectCast(Me, IValueList).GetValue(i)
            End If
        Next

        index = -1
        Return Nothing
    End Function

    ' Compares the two texts ignoring case. With partialMatch the second text
    ' only has to start with the first one.
    '
    Private Function IsTextMatch(ByVal text As String, ByVal candidate As String, ByVal partialMatch As Boolean) As Boolean
        ' Empty or Nothing text never matches anything.
        If text Is Nothing OrElse text.Length = 0 Then
            Return False
        End If

        If Not partialMatch Then
            Return 0 = String.Compare(text, candidate, True, CultureInfo.CurrentCulture)
        End If

        Dim textLength As Integer = text.Length
        Dim candidateLength As Integer = candidate.Length

        ' Equal lengths reduce a prefix test to a full comparison. A longer text can never be
        ' a prefix of a shorter candidate.
        If textLength = candidateLength Then
            Return IsTextMatch(text, candidate, False)
        End If

        ' Comparison is case-insensitive under the current culture and looks only at the first
        ' textLength characters of the candidate.
        Return textLength < candidateLength AndAlso 0 = String.Compare(candidate, 0, text, 0, textLength, True, CultureInfo.CurrentCulture)
    End Function

    Private ReadOnly Property IValueList_IsDroppedDown() As Boolean Implements IValueList.IsDroppedDown
        Get
            Return Me.IsDroppedDown
        End Get
    End Property

    Private Sub IValueList_ResolveItemAppearance(ByVal itemIndex As Integer, ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags) Implements IValueList.ResolveItemAppearance
        ' This range check and lookup use DisplayLayout.Rows, not Rows. Only the row's own
        ' appearance is merged.
        Dim rows As RowsCollection = Me.DisplayLayout.Rows

        If itemIndex < 0 OrElse
            itemIndex >= rows.Count Then
            Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_278"), StringResources.GetString("LE_ArgumentOutOfRangeException_364"))
        End If

        Dim row As UltraGridRow = Me.DisplayLayout.Rows(itemIndex)

        If row.HasAppearance Then
            row.Appearance.MergeData(appearance, requestedProps)
        End If

        ' no need to go through banding rules etc.
    End Sub

    Private Property IValueList_SelectedItemIndex() As Integer Implements IValueList.SelectedItemIndex
        Get
            If Me.m_selectedRow IsNot Nothing Then
                Return Me.m_selectedRow.Index
            End If

            Return -1
        End Get
        Set(ByVal value As Integer)
            ' Set before the SelectedRow assignment below, so the SelectedRow setter does not
            ' write this index back and recurse.
            Me.internallyInitializing = True

            Try
                ' if passed an index
                '
                If value >= 0 Then
                    ' An index past the rows is ignored instead of throwing an exception.
                    '
                    If value >= Me.Rows.Count Then
                        ' An index at or past Rows.Count is ignored. The Finally block still
                        ' clears internallyInitializing on this early return.
                        Return
                    End If

                    ' When SelectedRow is the caller, the row is already assigned. Only the
                    ' scroll and the owner notification below are still needed.
                    If Not Me.isProcessingSelectedRowAssignment Then
                        Me.SelectedRow = Me.Rows(value)
                    End If

                    ' if the drop down is visible then scroll the row into view
                    '
                    If DirectCast(Me, IValueList).IsDroppedDown Then
                        ' This reads the field, not value, so it scrolls to the row that is
                        ' actually selected after the assignment.
                        Me.ActiveRowScrollRegion.ScrollRowIntoView(Me.m_selectedRow)
                    End If

                    If Me.valueListOwner IsNot Nothing Then
                        ' Fire the event and let the application override it if it wants to.
                        '
                        Me.valueListOwner.OnSelectedItemChanged()
                    End If
                Else
                    Me.SelectedRow = Nothing
                End If
            Finally
                Me.internallyInitializing = False
            End Try
        End Set
    End Property

    Private ReadOnly Property IValueList_ItemCount() As Integer Implements IValueList.ItemCount
        Get
            Return Me.Rows.Count
        End Get
    End Property

    Private Function IValueList_DropDown(ByVal rectMain As Rectangle, ByVal index As Integer, ByVal value As String) As Boolean Implements IValueList.DropDown
        ' A cancelled BeforeDropDown returns False before any binding, selection or sizing
        ' takes place.
        If True = Me.FireBeforeDropDown() Then
            Return False
        End If

        Me.EnsureBound2()
        Me.ResetFirstDrawFlag()

        ' Set before dropping down so that the close-up handler fires AfterCloseUp exactly
        ' once for this drop. The handler clears it again.
        Me.firedCloseUp = True

        ' set the selected item index if possible
        '
        Dim iface As IValueList = Me

        ' set to the current value
        '
        If iface IsNot Nothing Then
            ' value is the text in the edit area, matched exactly and case-insensitively on
            ' the display column. index is only a hint and is updated ByRef. A matching row
            ' whose value cell is Nothing also counts as no match and clears the selection.
            ' This runs before sizing because CalculateDropDownWidthHeight measures rows
            ' starting near the selected index.
            If iface.GetValue(value, index) IsNot Nothing Then
                iface.SelectedItemIndex = index
            Else
                iface.SelectedItemIndex = -1
            End If
        End If

        Dim size As Size = Me.CalculateDropDownWidthHeight(rectMain)

        ' a list narrower than the edit area is right-aligned
        Dim isRightAligned As Boolean = size.Width < rectMain.Width

        Dim ptDropDown As Point

        If isRightAligned Then
            ptDropDown = New Point(rectMain.Right, rectMain.Bottom)
        Else
            ptDropDown = New Point(rectMain.Left, rectMain.Bottom)
        End If

        ' valueListOwner is dereferenced here, so Activate must have set an owner before
        ' DropDown is called.
        DropDownManager.DropDown(
            Me.valueListOwner.Control,
            Me.ControlForGridDisplay,
            Me.valueListOwner.EditControl,
            New EventHandler(AddressOf Me.DroppedDownControlCloseUpHandler),
            rectMain,
            size,
            ptDropDown,
            isRightAligned)

        If Me.DisplayLayout IsNot Nothing Then
            Me.DisplayLayout.BaseLayoutItemsDelayed(True, True)
        End If

        ' set the selected item index if possible
        '
        If iface IsNot Nothing Then
            ' Repeated after the dropdown is shown. IsDroppedDown is now true, so the index
            ' setter also scrolls the selected row into view.
            If iface.GetValue(value, index) IsNot Nothing Then
                iface.SelectedItemIndex = index
            Else
                iface.SelectedItemIndex = -1
            End If
        End If

        Me.FireAfterDropDown()
        Return True
    End Function

    Private ReadOnly Property IValueList_ShouldDisplayText() As Boolean Implements IValueList.ShouldDisplayText
        Get
            Return True
        End Get
    End Property

    Private ReadOnly Property IValueList_ShouldDisplayImage() As Boolean Implements IValueList.ShouldDisplayImage
        Get
            Return True
        End Get
    End Property

#End Region

#Region "ISelectionManager interface implementation"

    Private Function ActivateItem(ByVal item As ISelectableItem) As Boolean Implements ISelectionManager.ActivateItem
        ' Pressing on a column header starts a header operation rather than a selection. The
        ' flag suppresses drag scrolling and the commit on mouse up.
        If TypeOf item Is ColumnHeader Then
            Me.isSelectingHeader = True
            Return True
        End If
        Dim row As UltraGridRow = TryCast(item, UltraGridRow)
        Me.ActiveRow = row
        Return False
    End Function

    Private Sub ClearInitialSelection() Implements ISelectionManager.ClearInitialSelection
    End Sub

    Private Sub DoDragScrollHorizontal(ByVal offset As Integer) Implements ISelectionManager.DoDragScrollHorizontal
        Dim clientPt As Point = New Point(0, 0)
        If Not GetDragCurrentPosition(clientPt) Then
            Return
        End If

        Me.ActiveColScrollRegion.Scroll(clientPt, offset)
    End Sub

    Private Function DoesDragNeedScrollHorizontal(ByVal pt As Point, ByRef offset As Integer) As Boolean Implements ISelectionManager.DoesDragNeedScrollHorizontal
        If Me.isSelectingHeader Then
            Return False
        End If

        Return Me.ActiveColScrollRegion.ShouldScroll(pt, offset)
    End Function

    Private Function DoesDragNeedScrollVertical(ByVal pt As Point, ByRef offset As Integer) As Boolean Implements ISelectionManager.DoesDragNeedScrollVertical
        If Me.isSelectingHeader Then
            Return False
        End If

        Return Me.ActiveRowScrollRegion.ShouldScroll(pt, offset)
    End Function

    Private Sub DoDragScrollVertical(ByVal offset As Integer) Implements ISelectionManager.DoDragScrollVertical
        Dim clientPt As Point = New Point(0, 0)

        If Not GetDragCurrentPosition(clientPt) Then
            Return
        End If

        Me.ActiveRowScrollRegion.Scroll(clientPt, offset)
    End Sub

    Private Sub EnterSnakingMode(ByVal item As ISelectableItem) Implements ISelectionManager.EnterSnakingMode
    End Sub

    Private Function GetControl() As System.Windows.Forms.Control Implements ISelectionManager.GetControl
        Return Me.ControlForGridDisplay
    End Function

    Private Function GetPivotItem(ByVal item As ISelectableItem) As ISelectableItem Implements ISelectionManager.GetPivotItem
        Return Nothing
    End Function

    Private Function GetSelectionStrategy(ByVal item As ISelectableItem) As ISelectionStrategy Implements ISelectionManager.GetSelectionStrategy
        ' A fresh single-item strategy on each call, so at most one row is ever selected.
        Return New SelectionStrategySingle(Me)
    End Function

    Private Function IsItemSelectableWithCurrentSelection(ByVal item As ISelectableItem) As Boolean Implements ISelectionManager.IsItemSelectableWithCurrentSelection
        ' always return true since only one row can be selected
        Return True
    End Function

    Private Function IsMaxSelectedItemsExceeded(ByVal item As ISelectableItem) As Boolean Implements ISelectionManager.IsMaxSelectedItemsExceeded
        Return False
    End Function

    Private Function ItemNearestPoint(ByVal pt As Point, ByVal item As ISelectableItem) As ISelectableItem Implements ISelectionManager.ItemNearestPoint
        ' We need to resolve up nearest row

        If item Is Nothing Then
            Return Nothing
        End If

        Dim itemType As Type = item.GetType()
        Dim gridRow As VisibleRow = New VisibleRow(Me.ActiveRowScrollRegion)
        Dim header As VisibleHeader = New VisibleHeader(Me.ActiveColScrollRegion)

        ' Only rows, row subclasses and cells of exactly UltraGridCell look up the nearest
        ' row. Cells are still returned unchanged.
        If itemType Is GetType(UltraGridRow) OrElse
            itemType.IsSubclassOf(GetType(UltraGridRow)) OrElse
            itemType Is GetType(UltraGridCell) Then
            If Me.ActiveRowScrollRegion Is Nothing Then
                Return item
            End If
            gridRow = Me.ActiveRowScrollRegion.GetRowNearestPoint(pt, DirectCast(item, GridItemBase))
        End If

        If itemType Is GetType(UltraGridRow) OrElse
            itemType.IsSubclassOf(GetType(UltraGridRow)) Then
            If gridRow Is Nothing Then
                Return item
            End If
            Return gridRow.Row
        End If
        Return item
    End Function

    Private Sub OnDragEnd(ByVal reason As Boolean) Implements ISelectionManager.OnDragEnd
    End Sub

    Private Sub OnDragMove(ByRef msg As MouseMessageInfo) Implements ISelectionManager.OnDragMove
    End Sub

    Private Function OnDragStart(ByVal item As ISelectableItem, ByVal mouseDownPoint As Point) As Boolean Implements ISelectionManager.OnDragStart
        If TypeOf item Is ColumnHeader Then
            Return True
        End If
        Return False
    End Function

    Private Sub OnSelectionMouseUp(ByRef msg As MouseMessageInfo) Implements ISelectionManager.OnMouseUp
        ' A mouse up that ends a row selection commits it to the owner and then closes the
        ' list. A header operation does neither.
        If Not Me.isSelectingHeader Then
            If Me.valueListOwner IsNot Nothing Then
                Me.valueListOwner.OnSelectedItemChanged()
            End If

            DirectCast(Me, IValueList).CloseUp()
        End If

        ' reset the flag
        Me.isSelectingHeader = False
    End Sub

    Private Function SelectItem(ByVal item As ISelectableItem, ByVal deselectAllFirst As Boolean) As Boolean Implements ISelectionManager.SelectItem
        If Me.SelectedRow Is TryCast(item, UltraGridRow) Then
            Return False
        End If

        Me.SelectedRow = TryCast(item, UltraGridRow)

        Return False
    End Function

    Private Function SelectRange(ByVal item As ISelectableItem, ByVal clearTopItemSelection As Boolean) As Boolean Implements ISelectionManager.SelectRange
        Return False
    End Function

    Private Sub SetInitialSelection(ByVal item As ISelectableItem) Implements ISelectionManager.SetInitialSelection
    End Sub

    Private Sub SetPivotItem(ByVal item As ISelectableItem, ByVal setActive As Boolean) Implements ISelectionManager.SetPivotItem
    End Sub

    Private Sub TranslateItem(ByRef item As ISelectableItem) Implements ISelectionManager.TranslateItem
        ' The item must be an UltraGridCell. Any other type makes DirectCast throw.
        item = DirectCast(item, UltraGridCell).Row
    End Sub

    Private Function UnselectItem(ByVal item As ISelectableItem, ByVal setActive As Boolean) As Boolean Implements ISelectionManager.UnselectItem
        Return False
    End Function

    Private Function UnselectRange(ByVal item As ISelectableItem, ByVal clearTopItemSelection As Boolean) As Boolean Implements ISelectionManager.UnselectRange
        Return False
    End Function

#End Region

    ' Used by UltraDropDown
    Friend Property IsMouseDown() As Boolean
        Get
            Return Me.mouseIsDown
        End Get
        Set(ByVal value As Boolean)
            If Me.mouseIsDown <> value Then
                Me.mouseIsDown = value
            End If
        End Set
    End Property

    Friend ReadOnly Property IncludeVerticalScrollbar() As Boolean
        Get
            Return Me.m_includeVerticalScrollbar
        End Get
    End Property

    Friend ReadOnly Property IncludeHorizontalScrollbar() As Boolean
        Get
            Return Me.m_includeHorizontalScrollbar
        End Get
    End Property

#Region "CalculateDropDownWidthHeight"

    Private Function CalculateDropDownWidthHeight(ByVal rectMain As Rectangle) As Size
        ' Calculate whether the vertical and horizontal scrollbars are going to be
        ' shown so we can use it while calculating the width and height.
        Me.DisplayLayout.ColScrollRegions.CalculateExtent()
        Me.DisplayLayout.ColScrollRegions.CalculatePositionAndSize()

        ' Take the taskbar on the screen into consideration.
        Dim workArea As Rectangle = UIElement.GetDeskTopWorkArea(rectMain)

        ' The dropdown may display below or above the edit area.
        Dim maxHeight As Integer = Math.Max(workArea.Bottom - rectMain.Bottom, rectMain.Top - workArea.Top)

        'initialize the size to 0
        Dim sz As Size = New Size(0, 0)

        ' Set these to false. Then set them to true if they should
        ' be shown
        '
        Me.m_includeVerticalScrollbar = False
        Me.m_includeHorizontalScrollbar = False

        Select Case Me.DisplayLayout.Scrollbars
            Case Scrollbars.Vertical, Scrollbars.Both
                Me.m_includeVerticalScrollbar = True
        End Select

        Select Case Me.DisplayLayout.Scrollbars
            Case Scrollbars.Horizontal, Scrollbars.Both
                Me.m_includeHorizontalScrollbar = True
        End Select

        ' see how many items we are going to show.
        '
        Dim itemCount As Integer = DirectCast(Me, IValueList).ItemCount

        ' make sure we don't surpass the maxItems limit
        '
        itemCount = Math.Min(itemCount, Me.MaxDropDownItems)

        ' Honor the MinDropDownItems option.
        '
        itemCount = Math.Max(itemCount, Me.MinDropDownItems)

        ' If the layout scrollbars are automatic then the vertical scrollbar is going
        ' to be visible if the rows overflow.
        '
        If DirectCast(Me, IValueList).ItemCount > itemCount Then
            If Me.DisplayLayout.Scrollbars = Scrollbars.Automatic Then
                Me.m_includeVerticalScrollbar = True
            End If
        End If

        ' Natural width: band 0 header extent plus the vertical scrollbar and both borders.
        ' For example, 300 + 17 + 2 * 1 = 319.
        Dim maxwidth As Integer = Me.DisplayLayout.Bands(0).Header.OverallExtent

        If Me.m_includeVerticalScrollbar Then
            maxwidth += SystemInformation.VerticalScrollBarWidth
        End If

        ' width for the borders
        '
        maxwidth += 2 * Me.DisplayLayout.GetBorderThickness(Me.DisplayLayout.BorderStyleResolved)

        ' now see if our width is limited.
        '
        If Me.DropDownWidth > 0 Then
            sz.Width = Me.DropDownWidth
        ElseIf Me.DropDownWidth = 0 Then
            sz.Width = rectMain.Width
        Else
            sz.Width = maxwidth

            ' in case of a combo, we won't show the dropdown if
            ' there are no columns to display
            '
            If maxwidth <= 4 AndAlso TypeOf Me Is UltraCombo Then
                sz.Width = Me.Width
            End If
        End If

        ' we'll limit the dropdown width to be the width of the screen
        '
        If sz.Width > workArea.Width Then
            sz.Width = workArea.Width
        End If

        ' A list clipped narrower than its natural width needs an automatic horizontal
        ' scrollbar.
        If Me.DisplayLayout.Scrollbars = Scrollbars.Automatic AndAlso
            sz.Width < maxwidth Then
            Me.m_includeHorizontalScrollbar = True
        End If

        Dim height As Integer = 0
        Dim firstRowHasNoSpacing As Boolean = True

        ' Use the style that the band is using.
        Dim bandBorderStyle As UIElementBorderStyle = Me.DisplayLayout.Bands(0).BorderStyleRowResolved

        Dim rowBorderOverhang As Integer = Me.DisplayLayout.GetBorderThickness(bandBorderStyle)

        Dim rowsCounted As Integer = 0
        Dim prevRow As UltraGridRow = Nothing

        ' cycle through the visible rows tallying the height
        '
        Dim rowIndex As Integer = Math.Max(0, Math.Min(Me.Rows.Count - itemCount, DirectCast(Me, IValueList).SelectedItemIndex))

        While rowIndex < Me.Rows.Count AndAlso rowsCounted < itemCount
            Dim row As UltraGridRow = Me.Rows(rowIndex)

            ' Hidden rows add no height and do not count toward itemCount, but rowIndex still
            ' advances past them.
            If Not row.HiddenResolved Then
                height += row.TotalHeight

                If prevRow IsNot Nothing Then
                    ' Adjacent rows with no spacing between them share one border line, so one
                    ' border thickness is removed for each such pair.
                    If prevRow.RowSpacingAfterResolved <= 0 AndAlso row.RowSpacingBeforeResolved <= 0 AndAlso
                        Me.DisplayLayout.ShouldDrawBorder(bandBorderStyle) Then
                        height -= rowBorderOverhang
                    End If
                ElseIf row.RowSpacingBeforeResolved > 0 Then
                    firstRowHasNoSpacing = False
                End If

                prevRow = row

                rowsCounted += 1
            End If

            rowIndex += 1
        End While

        ' No visible row was measured, for example when there are no rows. The height is
        ' estimated instead. With itemCount 8, row height 20 and border 1, shared borders give
        ' 160 + 1 * 9 = 169, and separate borders give 160 + 2 * 8 = 176.
        If height <= 0 Then
            height = itemCount * Me.DisplayLayout.Bands(0).RowHeightResolved

            If Me.DisplayLayout.ShouldDrawBorder(bandBorderStyle) AndAlso
                Me.DisplayLayout.Bands(0).RowSpacingBeforeDefault < 1 AndAlso
                Me.DisplayLayout.Bands(0).RowSpacingAfterDefault < 1 Then
                height += rowBorderOverhang * (1 + itemCount)
            Else
                height += 2 * rowBorderOverhang * itemCount
            End If
        End If

        ' add the header height
        '
        If Me.DisplayLayout.Bands(0).Columns IsNot Nothing AndAlso
            Me.DisplayLayout.Bands(0).Columns.Count > 0 Then
            height += Me.DisplayLayout.Bands(0).GetTotalHeaderHeight(Not firstRowHasNoSpacing)
        End If

        sz.Height = height

        ' add room for the border
        sz.Height += 2 * Me.DisplayLayout.GetBorderThickness(Me.DisplayLayout.BorderStyleResolved)

        ' Add the horizontal scrollbar height if necessary
        '
        If Me.m_includeHorizontalScrollbar Then
            sz.Height += SystemInformation.HorizontalScrollBarHeight
        End If

        ' if our height exceeds our limit then set it at the max
        If sz.Height > maxHeight Then
            sz.Height = maxHeight

            ' If the scrollbars are automatic, include a vertical scrollbar
            ' and re-evaluate the width.
            '
            If Me.DisplayLayout.Scrollbars = Scrollbars.Automatic AndAlso
                Me.m_includeVerticalScrollbar = False Then
                sz.Width += SystemInformation.VerticalScrollBarWidth
                Me.m_includeVerticalScrollbar = True

                If sz.Width > workArea.Width Then
                    sz.Width = workArea.Width
                    Me.m_includeHorizontalScrollbar = True
                End If
            End If
        End If

        Return sz
    End Function

#End Region

#Region "DisplayMember"
    ''' <summary>
    ''' This is the field that will be displayed in the edit area.
    ''' </summary>
    <Description("This is the field that will be displayed in the edit area.")>
    <DefaultValue(CType(Nothing, String))>
    <Category("Data")>
    <Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")>
    Public Property DisplayMember() As String
        Get
            Return Me.m_displayMember
        End Get
        Set(ByVal value As String)
            Dim newvalue As String = Me.ParseField(value)

            If Me.m_displayMember <> newvalue Then
                Me.m_displayMember = newvalue
            End If

            ' The change is announced even when the parsed value is unchanged. ValueMember
            ' announces only real changes.
            MyBase.NotifyPropChange(PropertyIds.DisplayMember)
        End Set
    End Property

    Friend ReadOnly Property DisplayMemberResolved() As String
        Get
            ' Each member falls back to the other. If both are empty, the resolved name is
            ' empty.
            If Me.m_displayMember Is Nothing OrElse
                Me.m_displayMember.Length = 0 Then
                Return Me.m_valueMember
            End If

            Return Me.m_displayMember
        End Get
    End Property

    ''' <summary>
    '''  Returns true if any property other than the default value is set for the property
    ''' </summary>
    Protected Function ShouldSerializeDisplayMember() As Boolean
        Return Me.m_displayMember <> String.Empty
    End Function

    ''' <summary>
    '''  Resets the property to its default value
    ''' </summary>
    Public Sub ResetDisplayMember()
        Me.m_displayMember = String.Empty
    End Sub

#End Region

#Region "ToolTip"

    Friend ReadOnly Property HasTooltipTool() As Boolean
        Get
            Return Me.m_tooltip IsNot Nothing
        End Get
    End Property

    ' Override the base class property and return a ToolTip instance
    '
    Protected Friend Overrides ReadOnly Property TooltipTool() As Infragistics.Win.ToolTip
        Get
            If Me.DesignMode Then
                Return Nothing
            End If

            If Me.m_tooltip Is Nothing Then
                ' Created lazily and never in design mode. ScrollTipField is set only when the
                ' tooltip is created, so a later DisplayMember change does not update it.
                Me.m_tooltip = New Infragistics.Win.ToolTip(Me)

                Me.DisplayLayout.Bands(0).ScrollTipField = Me.DisplayMemberResolved
            End If
            Return Me.m_tooltip
        End Get
    End Property
#End Region

#Region "DropDownWidth"
    ''' <summary>
    ''' Sets/Gets the width of the dropdown list.
    ''' </summary>
    ''' <remarks>
    ''' <p class="body">The DropDownWidth sets the width of the list portion when it is
    ''' dropped down, independently of the width of the edit area itself. Values are as follows:
    ''' <ul class="body">
    ''' <li>value: 0 = the width is the same as the edit area</li>
    ''' <li>value: -1 = the width is the extent of the band 0 headers (default)</li>
    ''' <li>value: x = the width of the list in pixels</li>
    ''' </ul>
    ''' </p>
    ''' </remarks>
    <LocalizedDescription("LD_UltraDropDownBase_P_DropDownWidth")>
    <LocalizedCategory("LC_Behavior")>
    Public Property DropDownWidth() As Integer
        Get
            Return Me.m_dropdownWidth
        End Get
        Set(ByVal value As Integer)
            If Me.m_dropdownWidth <> value Then
                Me.m_dropdownWidth = value

                MyBase.NotifyPropChange(PropertyIds.DropDownWidth)
            End If
        End Set
    End Property

    ''' <summary>
    '''  Returns true if any property other than the default value is set for the property
    ''' </summary>
    Protected Function ShouldSerializeDropDownWidth() As Boolean
        Return Me.m_dropdownWidth <> -1
    End Function

    ''' <summary>
    '''  Resets the property to its default value
    ''' </summary>
    Public Sub ResetDropDownWidth()
        Me.m_dropdownWidth = -1
    End Sub

#End Region

#Region "MaxDropDownItems"
    ''' <summary>
    ''' Gets or sets the maximum number of visible rows in the dropdown list
    ''' (defined as an integer with a default of 8)
    ''' </summary>
    <LocalizedDescription("LD_UltraDropDownBase_P_MaxDropDownItems")>
    <LocalizedCategory("LC_Behavior")>
    Public Property MaxDropDownItems() As Integer
        Get
            Return Me.m_maxDropDownItems
        End Get
        Set(ByVal value As Integer)
            If Me.m_maxDropDownItems <> value Then
                ' The maximum can never be 0 and must stay at least MinDropDownItems. To move
                ' from (1, 8) to (10, 20), raise the maximum first.
                If 0 = value Then
                    Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_281"), StringResources.GetString("LE_ArgumentOutOfRangeException_365"))
                End If

                If value >= Me.m_minDropDownItems Then
                    Me.m_maxDropDownItems = value
                Else
                    Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_281"), StringResources.GetString("LE_ArgumentOutOfRangeException_283"))
                End If

                MyBase.NotifyPropChange(PropertyIds.MaxDropDownItems)
            End If
        End Set
    End Property

    ''' <summary>
    '''  Returns true if any property other than the default value is set for the property
    ''' </summary>
    Protected Function ShouldSerializeMaxDropDownItems() As Boolean
        Return Me.m_maxDropDownItems <> 8
    End Function

    ''' <summary>
    '''  Resets the property to its default value
    ''' </summary>
    Public Sub ResetMaxDropDownItems()
        Me.m_maxDropDownItems = 8
    End Sub

#End Region

#Region "MinDropDownItems"

    ''' <summary>
    '''  Returns/Sets the minimum number of rows that will appear in the dropped down list.
    ''' </summary>
    <LocalizedCategory("LC_Behavior")>
    <LocalizedDescription("LD_UltraDropDownBase_P_MinDropDownItems")>
    Public Property MinDropDownItems() As Integer
        Get
            Return Me.m_minDropDownItems
        End Get
        Set(ByVal value As Integer)
            If Me.m_minDropDownItems <> value Then
                ' The minimum can be 0 but never negative, and it cannot exceed
                ' MaxDropDownItems. To lower both, lower the minimum first.
                If value < 0 Then
                    Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_284"), StringResources.GetString("LE_ArgumentOutOfRangeException_366"))
                End If

                If value <= Me.m_maxDropDownItems Then
                    Me.m_minDropDownItems = value
                Else
                    Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_284"), StringResources.GetString("LE_ArgumentOutOfRangeException_286"))
                End If

                MyBase.NotifyPropChange(PropertyIds.MinDropDownItems)
            End If
        End Set
    End Property

    ''' <summary>
    '''  Returns true if any property other than the default value is set for the property
    ''' </summary>
    Protected Function ShouldSerializeMinDropDownItems() As Boolean
        Return Me.m_minDropDownItems <> 1
    End Function

    ''' <summary>
    '''  Resets the property to its default value
    ''' </summary>
    Public Sub ResetMinDropDownItems()
        Me.m_minDropDownItems = 1
    End Sub

#End Region

#Region "SelectedRow"
    ''' <summary>
    '''  Returns a reference to the currently selected row.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Browsable(False)>
    Public Property SelectedRow() As UltraGridRow
        Get
            Return Me.m_selectedRow
        End Get
        Set(ByVal value As UltraGridRow)
            ' Reentrancy guard. This setter assigns SelectedItemIndex, and that setter can
            ' assign SelectedRow back. isProcessingSelectedRowAssignment stops the row from
            ' being assigned a second time, and internallyInitializing stops the index from
            ' being written back. The Finally blocks reset both flags even when an exception
            ' is thrown.
            If Me.m_selectedRow IsNot value Then
                Me.isProcessingSelectedRowAssignment = True

                Try
                    Dim newrow As Integer = If(value IsNot Nothing, Me.Rows.IndexOf(value), -1)

                    ' A row from another collection is rejected before any selection state
                    ' changes, so a failed assignment leaves the old row selected.
                    If value IsNot Nothing AndAlso newrow < 0 Then
                        Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_287"), StringResources.GetString("LE_ArgumentException_367"))
                    End If

                    ' The old row is deselected before the field changes. At most one row
                    ' carries Selected = True.
                    If Me.m_selectedRow IsNot Nothing Then
                        Me.m_selectedRow.Selected = False
                    End If

                    Me.m_selectedRow = value
                    Me.ActiveRow = value

                    If Me.m_selectedRow IsNot Nothing Then
                        Me.m_selectedRow.Selected = True
                    End If

                    ' When the change came from outside, the index setter still runs so that
                    ' the row is scrolled into view and the owner is notified. With newrow =
                    ' -1 that setter assigns Nothing again, which is a no-op because
                    ' m_selectedRow is already Nothing.
                    If Not Me.internallyInitializing Then
                        DirectCast(Me, IValueList).SelectedItemIndex = newrow
                    End If

                    Dim args As RowSelectedEventArgs = New RowSelectedEventArgs(Me, Me.m_selectedRow)

                    Me.FireRowSelected(args)
                Finally
                    Me.isProcessingSelectedRowAssignment = False
                End Try
            End If
        End Set
    End Property
#End Region

#Region "IsDroppedDown"

    ''' <summary>
    ''' Returns true if the dropdown portion of the control is currently displayed.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property IsDroppedDown() As Boolean
        Get
            ' The dropped-down state is looked up by the owner's control. With no owner,
            ' Nothing is passed.
            Return DropDownManager.IsDroppedDown(If(Me.valueListOwner IsNot Nothing, Me.valueListOwner.Control, Nothing))
        End Get
    End Property
#End Region

#Region "ValueMember"
    ''' <summary>
    ''' This is the field that will be bound to the data.
    ''' </summary>
    <Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")>
    <Description("This is the field that will be bound to the data.")>
    <DefaultValue(CType(Nothing, String))>
    <Category("Data")>
    Public Property ValueMember() As String
        Get
            Return Me.m_valueMember
        End Get
        Set(ByVal value As String)
            Dim newvalue As String = Me.ParseField(value)

            If Me.m_valueMember <> newvalue Then
                Me.m_valueMember = newvalue

                MyBase.NotifyPropChange(PropertyIds.ValueMember)
            End If
        End Set
    End Property

    Friend ReadOnly Property ValueMemberResolved() As String
        Get
            If Me.m_valueMember Is Nothing OrElse
                Me.m_valueMember.Length = 0 Then
                Return Me.m_displayMember
            End If

            Return Me.m_valueMember
        End Get
    End Property

    ''' <summary>
    '''  Returns true if any property other than the default value is set for the property
    ''' </summary>
    Protected Function ShouldSerializeValueMember() As Boolean
        Return Me.m_valueMember <> String.Empty
    End Function

    ''' <summary>
    '''  Resets the property to its default value
    ''' </summary>
    Public Sub ResetValueMember()
        Me.m_valueMember = String.Empty
    End Sub

#End Region

#Region "ParseField"
    Private Function ParseField(ByVal fieldname As String) As String
        ' Only the part after the last dot is kept, so "Customers.Name" becomes "Name" and
        ' "Name" stays "Name". fieldname must not be Nothing, because Split is called on it.
        Dim splitString As String() = fieldname.Split(New Char() {"."c})

        Dim lastIndex As Integer = splitString.Length - 1

        Return splitString(lastIndex)
    End Function
#End Region

#Region "EqualValues"
    Private Function EqualValues(ByVal val1 As Object, ByVal val2 As Object) As Boolean
        ' DBNull.Value is a single instance, so two DBNull values are equal here. DBNull
        ' compared with anything else is not.
        If val1 Is val2 Then
            Return True
        End If
        If val1 Is Nothing OrElse val2 Is Nothing Then
            Return False
        End If
        If TypeOf val1 Is System.DBNull OrElse TypeOf val2 Is System.DBNull Then
            Return False
        End If

        ' values of the same type are compared directly
        '
        If val1.GetType() Is val2.GetType() Then
            Return val1.Equals(val2)
        End If

        ' otherwise compare them as strings
        '
        Dim s1 As String = val1.ToString()
        Dim s2 As String = val2.ToString()

        Return s1.Equals(s2)
    End Function
#End Region

#Region "GetDragCurrentPosition"
    Private Function GetDragCurrentPosition(ByRef clientPt As Point) As Boolean
        Dim mask As System.Windows.Forms.MouseButtons = System.Windows.Forms.MouseButtons.Left

        ' Drag scrolling continues only while the left button is held. The point is the cursor
        ' in client coordinates of ControlForGridDisplay.
        If (System.Windows.Forms.Control.MouseButtons And mask) <> mask Then
            Return False
        End If

        clientPt = Me.ControlForGridDisplay.PointToClient(System.Windows.Forms.Cursor.Position)

        Return True
    End Function
#End Region
End Class
