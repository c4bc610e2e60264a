''' <summary>
''' Modal dialog for editing the filter conditions of one grid column. Each condition is a row (an
''' operator and an operand) in an inner UltraGrid, and an AND or OR radio choice joins the rows.
''' ShowFilterDialog is the entry point. It binds an ArrayList of RowFilterCondition objects to the
''' inner grid, which is created on first use, and loads the column's ColumnFilter into it. It then
''' sets up the columns and drop-down lists and shows the form. On OK it writes the rows back into
''' the same ColumnFilter. Grid events keep a readable summary label and the OK, add and radio
''' buttons in step with the rows, and the operand drop-down is rebuilt before each opening to suit
''' that row's operator. activeColumn is set only while a ShowFilterDialog call is running.
''' </summary>
Public Class CustomRowFiltersDialog

#Region "Member Variables"

    ' Save off pointer to owner grid
    Private ownerGrid As UltraGrid = Nothing
    ''' <summary>
    ''' Filled once on first use by AddTextItemsToValueList and kept for the dialog's lifetime, so
    ''' the same RowFilterItem instances are reused. AddedValueListItem depends on that object
    ''' identity to avoid adding them twice.
    ''' </summary>
    Private regExSampleList As System.Collections.ArrayList = Nothing
    ''' <summary>
    ''' Row-selector image cached by GetDropDownImage. It is created at the size of the first
    ''' request and returned unchanged for every later request.
    ''' </summary>
    Private dropDownImage As System.Drawing.Image = Nothing

    ' Keep a reference to the grid inside this dialog.
    '
    Private filterGrid As UltraGrid = Nothing

    ''' <summary>
    ''' Operator list, built once by CreateOperatorValueList and reused each time the dialog is
    ''' shown.
    ''' </summary>
    Private operatorDropDown As ValueList = Nothing
    ''' <summary>
    ''' Operand list. CreateOperandValueList reuses the instance but clears and refills it on each
    ''' showing, and OnBeforeCellListDropDown adds or removes items just before each drop-down.
    ''' </summary>
    Private operandDropDown As ValueList = Nothing

    ''' <summary>
    ''' Column being filtered. It is set at the start of ShowFilterDialog and cleared when the
    ''' dialog closes. While it is Nothing, UpdateLabel produces an empty summary and
    ''' AddColumnsToValueList adds nothing.
    ''' </summary>
    Private activeColumn As UltraGridColumn = Nothing

#End Region

	''' <summary>
	''' Initializes a new <b>CustomRowFiltersDialog</b>.
	''' </summary>
	''' <param name="ownerGrid">An UltraGrid to be the owner of the dialog.</param>
	''' <remarks><p class="body">The <b>CustomRowFilterDialog</b> object allows you to create a custom filter with multiple filter conditions. You typically do not call the constructor directly to create a <b>CustomRowFiltersDialog</b> object. Instead, the dialog is automatically created for you when a user selects Custom from the drop-down list of the FilterRow object.</p></remarks>
	Public Sub New(ByVal ownerGrid As UltraGrid)

        ' Save off pointer to owner grid
        Me.ownerGrid = ownerGrid

        'Initialize the dialog box
        InitializeComponent()

        ' Button and radio captions come from localized resources, overriding whatever
        ' InitializeComponent set.
        Me.addConditionButton.Text = Infragistics.Shared.StringResources.GetString("FilterDialogAddConditionButtonText")
        Me.cancelDialogButton.Text = Infragistics.Shared.StringResources.GetString("FilterDialogCancelButtonText")
        Me.okButton.Text = Infragistics.Shared.StringResources.GetString("FilterDialogOkButtonText")
        Me.orRadioButton.Text = Infragistics.Shared.StringResources.GetString("FilterDialogOrRadioText")
        Me.andRadioButton.Text = Infragistics.Shared.StringResources.GetString("FilterDialogAndRadioText")

        ' Outside the designer the form is hidden after construction. It becomes visible only
        ' through ShowDialog in ShowFilterDialog.
        If Not Me.DesignMode Then
            Me.Hide()
        End If

    End Sub

    Private Sub CustomRowFiltersDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

#Region "Properties"

    ''' <summary>
    ''' On first access this creates the inner grid, docks it into gridPanel and limits it to a
    ''' single band laid out vertically. It also subscribes all of the dialog's grid handlers in the
    ''' same step, so every later use of Grid gets a grid that already raises events into this
    ''' dialog. Use this property rather than filterGrid so the grid is sure to exist.
    ''' </summary>
    Private ReadOnly Property Grid() As UltraGrid
        Get
            If Me.filterGrid Is Nothing Then
                Me.filterGrid = New UltraGrid
                Me.gridPanel.Controls.Add(Me.filterGrid)
                Me.filterGrid.Dock = System.Windows.Forms.DockStyle.Fill

                Me.filterGrid.DisplayLayout.ViewStyleBand = ViewStyleBand.Vertical
                Me.filterGrid.DisplayLayout.ViewStyle = ViewStyle.SingleBand

                Me.filterGrid.Visible = True

                ' To keep the code simple, attach to the events as soon as the grid is created.
                '
                AddHandler Me.filterGrid.AfterRowInsert, New RowEventHandler(AddressOf Me.OnAfterRowInsert)
                AddHandler Me.filterGrid.AfterRowsDeleted, New System.EventHandler(AddressOf Me.OnAfterRowsDeleted)
                AddHandler Me.filterGrid.BeforeSelectChange, New BeforeSelectChangeEventHandler(AddressOf Me.OnBeforeSelectChange)
                AddHandler Me.filterGrid.BeforeRowsDeleted, New BeforeRowsDeletedEventHandler(AddressOf Me.OnBeforeRowsDeleted)
                AddHandler Me.filterGrid.CellListSelect, New CellEventHandler(AddressOf Me.OnCellListSelect)
                AddHandler Me.filterGrid.AfterRowUpdate, New RowEventHandler(AddressOf Me.OnAfterRowUpdate)

                AddHandler Me.filterGrid.BeforeCellListDropDown, New CancelableCellEventHandler(AddressOf Me.OnBeforeCellListDropDown)
                AddHandler Me.filterGrid.CellChange, New CellEventHandler(AddressOf Me.OnCellChange)
            End If
            Return Me.filterGrid
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Normally returns the cell's committed value. For the active cell, while it is in edit mode
    ''' with uncommitted changes, it returns the editor's pending value instead. This lets the label
    ''' and drop-down logic react to a choice before it is committed.
    ''' </summary>
    Private Function GetCellValue(ByVal cell As UltraGridCell) As Object
        Dim cellValue As Object = cell.Value

        If cell Is Me.Grid.ActiveCell AndAlso cell.IsInEditMode AndAlso cell.DataChanged Then
            Try
                ' If reading the editor value throws, the committed value read above is kept.
                Dim val As Object = cell.Column.Editor.Value
                cellValue = val
            Catch
            End Try
        End If

        Return cellValue
    End Function

    ''' <summary>
    ''' Finds the item whose DataValue is the very same object, using Is rather than Equals, so
    ''' equal but separate objects do not match. Returns Nothing for a null or empty list.
    ''' </summary>
    Private Function AddedValueListItem(ByVal valueList As ValueList, ByVal dataValue As Object) As ValueListItem
        If Not valueList Is Nothing AndAlso Not valueList.ValueListItems Is Nothing AndAlso _
            valueList.ValueListItems.Count > 0 Then
            Dim i As Integer
            For i = 0 To valueList.ValueListItems.Count - 1
                If dataValue Is valueList.ValueListItems(i).DataValue Then
                    Return valueList.ValueListItems(i)
                End If
            Next i
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Adds every other column of the filtered column's band as an item. The item's data value is
    ''' the column and its text is the key in square brackets; for example, a column keyed Price
    ''' shows as [Price]. The filtered column itself is skipped, columns already present are not
    ''' added again, and BumpContentsVersion is called after each addition so the list redraws.
    ''' </summary>
    Private Sub AddColumnsToValueList(ByVal valueList As ValueList)
        ' Use ValueLists of DropDownManager framework instead of creating value lists
        ' at individual column levels.
        '
        If Not Me.activeColumn Is Nothing AndAlso Not Me.activeColumn.Band Is Nothing AndAlso _
            Not Me.activeColumn.Band.Columns Is Nothing Then
            Dim i As Integer
            For i = 0 To Me.activeColumn.Band.Columns.Count - 1
                Dim column As UltraGridColumn = Me.activeColumn.Band.Columns(i)
                If column Is Me.activeColumn Then
                    Continue For
                End If

                If Nothing Is Me.AddedValueListItem(valueList, column) Then
                    valueList.ValueListItems.Add(Me.activeColumn.Band.Columns(i), "[" + Me.activeColumn.Band.Columns(i).Key + "]")
                    valueList.BumpContentsVersion()
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Removes every item whose data value is an UltraGridColumn, which undoes
    ''' AddColumnsToValueList. The walk runs backwards so a removal does not shift items still
    ''' waiting to be checked.
    ''' </summary>
    Private Sub RemoveColumnsFromValueList(ByVal valueList As ValueList)
        If Not valueList Is Nothing AndAlso Not valueList.ValueListItems Is Nothing Then
            Dim i As Integer
            For i = valueList.ValueListItems.Count - 1 To 0 Step -1
                Dim item As ValueListItem = valueList.ValueListItems(i)
                Dim column As UltraGridColumn = TryCast(item.DataValue, UltraGridColumn)
                If Not column Is Nothing Then
                    valueList.ValueListItems.Remove(item)
                    valueList.BumpContentsVersion()
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Removes the sample pattern items, identified as RowFilterItem values of kind Text. Text
    ''' equals Literal in OperandKind, so Literal items are removed as well. The loop also runs
    ''' backwards for the same index reason.
    ''' </summary>
    Private Sub RemoveTextItemsFromValueList(ByVal valueList As ValueList)
        If Not valueList Is Nothing AndAlso Not valueList.ValueListItems Is Nothing Then
            Dim i As Integer
            For i = valueList.ValueListItems.Count - 1 To 0 Step -1
                Dim data As RowFilterItem = TryCast(valueList.ValueListItems(i).DataValue, RowFilterItem)
                If Not data Is Nothing AndAlso RowFilterItem.OperandKind.Text = data.OperandType Then
                    valueList.ValueListItems.RemoveAt(i)
                    valueList.BumpContentsVersion()
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Offers sample regular expressions as operand choices, intended for the Match operator.
    ''' </summary>
    Private Sub AddTextItemsToValueList(ByVal valueList As ValueList)
        ' Use ValueLists of DropDownManager framework instead of creating value lists
        ' at individual column levels.
        '
        If Me.regExSampleList Is Nothing Then
            Me.regExSampleList = New System.Collections.ArrayList

            ' Seven sample patterns. Each is wrapped once in a Text-kind RowFilterItem, whose
            ' ToString returns the pattern, and that string is also used as the item's display
            ' text.
            Dim list As String() = New String() {"^[A-Z]", "^[a-z]", "^[0-9]", "^[A-Za-z]", "^[^A-Za-z]", "^[^0-9]+$", "^[A-Za-z0-9][A-Za-z0-9_]*$"}

            Dim i As Integer
            For i = 0 To list.Length - 1
                Me.regExSampleList.Add(New RowFilterItem(RowFilterItem.OperandKind.Text, list(i)))
            Next i
        End If

        Dim j As Integer
        For j = 0 To Me.regExSampleList.Count - 1
            ' Checking by identity against the cached instances means opening the drop-down again
            ' does not add duplicates.
            If Nothing Is Me.AddedValueListItem(valueList, Me.regExSampleList(j)) Then
                valueList.ValueListItems.Add(Me.regExSampleList(j), Me.regExSampleList(j).ToString())
                valueList.BumpContentsVersion()
            End If
        Next j
    End Sub

    ''' <summary>
    ''' Parameter names do not match the items they control. addTextItems inserts the BlanksOperand item
    ''' with the blanks text, and addBlanks inserts the EmptyTextOperand item with the empty-text text.
    ''' </summary>
    Private Sub UpdateListItems(ByVal valueList As ValueList, ByVal addTextItems As Boolean, ByVal addBlanks As Boolean, ByVal addDBNull As Boolean)
        ' All special items are removed first, so each call rebuilds them from the flags alone and
        ' repeated drop-downs never pile up duplicates.
        Dim i As Integer
        For i = valueList.ValueListItems.Count - 1 To 0 Step -1
            Dim itm1 As ValueListItem = valueList.ValueListItems(i)
            If TypeOf itm1.DataValue Is BlanksOperand OrElse _
                TypeOf itm1.DataValue Is DBNullOperand OrElse _
                TypeOf itm1.DataValue Is EmptyTextOperand Then

                valueList.ValueListItems.Remove(i)

            End If
        Next i

        ' Each item is inserted at index 0, so the last one inserted ends up on top. With all
        ' three flags set, the order is BlanksOperand, DBNullOperand, EmptyTextOperand, followed by the remaining items.
        If addBlanks Then
            valueList.ValueListItems.Insert(0, New EmptyTextOperand(), EmptyTextItemText)
        End If

        If addDBNull Then
            valueList.ValueListItems.Insert(0, New DBNullOperand(), DBNullItemText)
        End If

        If addTextItems Then
            valueList.ValueListItems.Insert(0, New BlanksOperand(), BlanksItemText)
        End If
    End Sub

    ''' <summary>
    ''' Runs as the user types in any cell. When the operand cell holds non-empty text that is not
    ''' the blanks caption, the add-condition button is enabled. The label is refreshed on every
    ''' change, whatever the cell.
    ''' </summary>
    Private Sub OnCellChange(ByVal sender As Object, ByVal e As CellEventArgs)
        If Not e.Cell Is Nothing AndAlso "Operand".Equals(e.Cell.Column.Key) AndAlso e.Cell.IsInEditMode Then
            Dim cellGrid As UltraGrid = TryCast(e.Cell.Layout.Grid, UltraGrid)
            If Not cellGrid Is Nothing Then

                Dim editor As EmbeddableEditorBase = e.Cell.Column.Editor
                If Not editor Is Nothing AndAlso editor.IsInEditMode Then
                    Dim txt As String = Nothing
                    Try
                        ' Reading CurrentEditText can throw. In that case txt stays Nothing and
                        ' the button is left as it was.
                        txt = editor.CurrentEditText
                    Catch
                    End Try

                    If Not txt Is Nothing AndAlso txt.Length > 0 AndAlso Not (CustomRowFiltersDialog.BlanksItemText).Equals(txt) AndAlso Not Me.addConditionButton.Enabled Then
                        Me.addConditionButton.Enabled = True
                    End If
                End If
            End If
        End If

        Me.UpdateLabel()
    End Sub

    ''' <summary>
    ''' Rebuilds the operand list just before it opens, so its items match the operator in the same
    ''' row. Because GetCellValue is used, this includes an operator that has been picked but not
    ''' yet committed.
    ''' </summary>
    Private Sub OnBeforeCellListDropDown(ByVal sender As Object, ByVal e As CancelableCellEventArgs)

        '
        ' Use ValueLists of DropDownManager framework instead of creating value lists
        ' at individual column levels.
        '
        Dim operandColumn As UltraGridColumn = Me.Grid.DisplayLayout.Bands(0).Columns("Operand")
        Dim operatorColumn As UltraGridColumn = Me.Grid.DisplayLayout.Bands(0).Columns("Operator")

        If Not e Is Nothing AndAlso Not e.Cell Is Nothing AndAlso "Operand".Equals(e.Cell.Column.Key) Then
            Dim op As Object = Me.GetCellValue(e.Cell.Row.Cells("Operator"))

            Dim valueList As ValueList = TryCast(e.Cell.Column.ValueList, ValueList)
            ' With no ValueList on the operand column there is nothing to tailor, so the list
            ' opens as it is.
            If valueList Is Nothing Then
                Return
            End If


            Dim hidden As Boolean = False
            Dim addTextOperands As Boolean = False
            Dim addEmptyText As Boolean = False
            Dim addBlanks As Boolean = False
            Dim addDBNull As Boolean = False

            ' RowFilterCondition.Operator returns DBNull for a row whose operator was never set.
            ' DBNull fails this TypeOf test, so all flags stay False.
            If TypeOf op Is FilterComparisionOperator AndAlso System.Enum.IsDefined(GetType(FilterComparisionOperator), op) Then
                Dim comparisonOperator As FilterComparisionOperator = CType(op, FilterComparisionOperator)

                ' Lists per operator. Match gets only the sample patterns. Equals, NotEquals and
                ' GreaterThan get all three special items plus the other columns. LessThan and
                ' LessThanOrEqualTo get only the columns. GreaterThanOrEqualTo gets the EmptyTextOperand item
                ' plus the columns. Any other operator, or none, gets neither columns nor samples.
                Select Case comparisonOperator
                    Case FilterComparisionOperator.Match
                        addTextOperands = True

                    Case FilterComparisionOperator.Equals, FilterComparisionOperator.NotEquals
                        addEmptyText = True
                        addBlanks = True
                        addDBNull = True
                        hidden = True

                    Case FilterComparisionOperator.LessThan, FilterComparisionOperator.LessThanOrEqualTo
                        hidden = True

                    Case FilterComparisionOperator.GreaterThan
                        addEmptyText = True
                        addDBNull = True
                        addBlanks = True
                        hidden = True

                    Case FilterComparisionOperator.GreaterThanOrEqualTo
                        addBlanks = True
                        hidden = True

                End Select
            End If

            ' Arguments are matched by position, so addEmptyText lands in the parameter named
            ' addTextItems. For Equals this inserts the BlanksOperand item; for
            ' GreaterThanOrEqualTo only the EmptyTextOperand item is inserted.
            Me.UpdateListItems(valueList, addEmptyText, addBlanks, addDBNull)

            ' When hidden is set, the other columns are offered as operands. Otherwise any columns
            ' left from an earlier operator are removed.
            If hidden Then
                Me.AddColumnsToValueList(valueList)
            Else
                RemoveColumnsFromValueList(valueList)
            End If

            ' Sample patterns are present only while the operator is Match. Switching to another
            ' operator removes them the next time the list drops down.
            If addTextOperands Then
                Me.AddTextItemsToValueList(valueList)
            Else
                Me.RemoveTextItemsFromValueList(valueList)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Condition rows are deleted without the grid's usual confirmation prompt.
    ''' </summary>
    Private Sub OnBeforeRowsDeleted(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeRowsDeletedEventArgs)
        e.DisplayPromptMsg = False
    End Sub

    ''' <summary>
    ''' ShowFilterDialog sets header clicks to select. This cancels any selection change that would
    ''' include columns, so a header click cannot select a whole column.
    ''' </summary>
    Private Sub OnBeforeSelectChange(ByVal sender As Object, ByVal e As BeforeSelectChangeEventArgs)
        If Not e Is Nothing AndAlso Not e.NewSelections.Columns Is Nothing AndAlso e.NewSelections.Columns.Count > 0 Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the summary from all rows, then adjusts the OK, add and radio buttons. Rows with an
    ''' empty operator are skipped. Each remaining row adds caption, operator symbol and operand,
    ''' joined by AND or OR according to the radio buttons. For example, caption Price with rows
    ''' GreaterThan 10 and LessThan 20, and AND checked, gives "Price &gt; 10 AND Price &lt; 20".
    ''' </summary>
    Private Sub UpdateLabel()

        Dim newText As String = ""

        If Not Me.activeColumn Is Nothing AndAlso _
            Me.Grid.Rows.Count > 0 Then
            Dim row As UltraGridRow

            Dim i As Integer
            For i = 0 To Me.Grid.Rows.Count - 1
                row = Me.Grid.Rows(i)
                Dim op As Object = Me.GetCellValue(row.Cells("Operator"))

                If Not op Is Nothing AndAlso Not TypeOf op Is DBNull AndAlso Not (TypeOf op Is String AndAlso CType(op, String).Length = 0) Then

                    ' Starts from the cell's display text. This is replaced below whenever a value
                    ' is available, so DBNull, empty-text and blanks operands show their special
                    ' captions rather than raw values.
                    Dim opndStr As String = row.Cells("Operand").Text

                    Dim operand As Object = Me.GetCellValue(row.Cells("Operand"))
                    If Not operand Is Nothing Then
                        If TypeOf operand Is DBNull OrElse TypeOf operand Is DBNullOperand Then
                            opndStr = DBNullItemText
                        ElseIf TypeOf operand Is EmptyTextOperand Then
                            opndStr = ""
                        Else
                            opndStr = operand.ToString()
                        End If
                    End If

                    Dim index As Integer = 0
                    ' An empty operand is shown as two single quotes. For example, Equals with the
                    ' EmptyTextOperand item under caption Name gives "Name = ''".
                    If opndStr Is Nothing OrElse opndStr.Length = 0 Then
                        opndStr = "''"
                    End If

                    Dim operatorText As String = ""
                    If TypeOf op Is FilterComparisionOperator AndAlso System.Enum.IsDefined(GetType(FilterComparisionOperator), op) Then
                        ' The localized operator text is fetched first and then replaced by a
                        ' symbol for each operator listed below. It remains in the label only for
                        ' an operator that has no case here.
                        operatorText = Me.Grid.DisplayLayout.Bands(0).Columns("Operator").ValueList.GetText(op, index)

                        Dim compOp As FilterComparisionOperator = CType(op, FilterComparisionOperator)
                        Select Case compOp
                            Case FilterComparisionOperator.Equals
                                operatorText = "="
                            Case FilterComparisionOperator.GreaterThan
                                operatorText = ">"
                            Case FilterComparisionOperator.GreaterThanOrEqualTo
                                operatorText = ">="
                            Case FilterComparisionOperator.LessThan
                                operatorText = "<"
                            Case FilterComparisionOperator.LessThanOrEqualTo
                                operatorText = "<="
                            Case FilterComparisionOperator.Like
                                operatorText = "Like"
                            Case FilterComparisionOperator.Match
                                operatorText = "Match"
                            Case FilterComparisionOperator.NotEquals
                                operatorText = "!="
                        End Select

                        If newText.Length > 0 Then
                            newText += If(andRadioButton.Checked, " AND ", " OR ")
                        End If

                        newText += Me.activeColumn.Header.Caption + " " + operatorText + If(Not opndStr Is Nothing, " " + opndStr, "")

                    End If
                End If

            Next i

        End If

        ' OK is first enabled only when the summary is non-empty. The row-count checks below can
        ' override this.
        Me.conditionsLabel.Text = newText
        Me.okButton.Enabled = newText.Length > 0

        ' Change text of the ok button depending on whether or not there are filters.
        '
        If Me.Grid.Rows.Count <= 0 Then
            Me.okButton.Text = Infragistics.Shared.StringResources.GetString("FilterDialogOkButtonNoFiltersText")
            Me.okButton.Enabled = True
        Else
            Me.okButton.Text = Infragistics.Shared.StringResources.GetString("FilterDialogOkButtonText")
        End If

        If Me.Grid.Rows.Count <= 1 Then
            ' Either and/or filtering does not really make sense with only one condition.
            '
            Me.andRadioButton.Enabled = False
            Me.orRadioButton.Enabled = False
            Me.addConditionButton.Enabled = True

            ' Special case for a single row whose operand is the blanks item. Any operator other
            ' than Equals or NotEquals replaces the operand with DBNullOperand and returns before
            ' the radio updates. Equals forces OR and NotEquals forces AND, which are the pairings
            ' LoadFilter recognises when it folds three blank conditions back into one blanks row.
            If 1 = Me.Grid.Rows.Count Then
                Dim operandColumn As UltraGridColumn = Me.Grid.DisplayLayout.Bands(0).Columns("Operand")
                Dim operatorColumn As UltraGridColumn = Me.Grid.DisplayLayout.Bands(0).Columns("Operator")
                Dim op As Object = Me.GetCellValue(Me.Grid.Rows(0).Cells(operatorColumn))
                Dim operand As Object = Me.GetCellValue(Me.Grid.Rows(0).Cells(operandColumn))

                If TypeOf op Is FilterComparisionOperator AndAlso System.Enum.IsDefined(GetType(FilterComparisionOperator), op) Then
                    Dim operatorEnum As FilterComparisionOperator = CType(op, FilterComparisionOperator)
                    If TypeOf operand Is BlanksOperand Then
                        If FilterComparisionOperator.Equals <> operatorEnum AndAlso FilterComparisionOperator.NotEquals <> operatorEnum Then
                            Me.Grid.Rows(0).Cells(operandColumn).Value = New DBNullOperand()
                            Return
                        End If

                        Me.addConditionButton.Enabled = True

                        If FilterComparisionOperator.Equals = operatorEnum Then
                            Me.andRadioButton.Checked = False
                            Me.orRadioButton.Checked = True
                        ElseIf FilterComparisionOperator.NotEquals = operatorEnum Then
                            Me.orRadioButton.Checked = False
                            Me.andRadioButton.Checked = True
                        End If
                    End If
                End If
            End If
        Else
            ' With two or more rows, all three controls are enabled so the user can choose how the
            ' rows are joined.
            Me.addConditionButton.Enabled = True
            Me.andRadioButton.Enabled = True
            Me.orRadioButton.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Picking from a drop-down updates the label at once, before the row is committed.
    ''' </summary>
    Private Sub OnCellListSelect(ByVal sender As Object, ByVal e As CellEventArgs)
        If e.Cell.DataChanged AndAlso e.Cell.IsActiveCell AndAlso e.Cell.IsInEditMode Then
        End If

        Me.UpdateLabel()
    End Sub
    ''' <summary>
    ''' Row commits, inserts and deletions all lead to UpdateLabel, so the summary and buttons
    ''' follow the bound list.
    ''' </summary>
    Private Sub OnAfterRowUpdate(ByVal sender As Object, ByVal e As RowEventArgs)
        Me.UpdateLabel()
    End Sub

    Private Sub OnAfterRowInsert(ByVal sender As Object, ByVal e As RowEventArgs)
        Me.UpdateLabel()
    End Sub
    Private Sub OnAfterRowsDeleted(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.UpdateLabel()
    End Sub

    ''' <summary>
    ''' Builds the operator list once. Each pair holds a localized caption and an enum value; the
    ''' enum value becomes the item's data value and the caption its display text, in the order
    ''' shown. Later calls return the same instance.
    ''' </summary>
    Private Function CreateOperatorValueList() As ValueList

        If Me.operatorDropDown Is Nothing Then
            Me.operatorDropDown = New ValueList

            Dim list As Object()() = New Object()() {New Object() {Infragistics.Shared.StringResources.GetString("RowFilterDropDownEquals"), FilterComparisionOperator.Equals}, _
                                                     New Object() {Infragistics.Shared.StringResources.GetString("RowFilterDropDownNotEquals"), FilterComparisionOperator.NotEquals}, _
                                                     New Object() {Infragistics.Shared.StringResources.GetString("RowFilterDropDownLessThan"), FilterComparisionOperator.LessThan}, _
                                                     New Object() {Infragistics.Shared.StringResources.GetString("RowFilterDropDownLessThanOrEqualTo"), FilterComparisionOperator.LessThanOrEqualTo}, _
                                                     New Object() {Infragistics.Shared.StringResources.GetString("RowFilterDropDownGreaterThan"), FilterComparisionOperator.GreaterThan}, _
                                                     New Object() {Infragistics.Shared.StringResources.GetString("RowFilterDropDownGreaterThanOrEqualTo"), FilterComparisionOperator.GreaterThanOrEqualTo}, _
                                                     New Object() {Infragistics.Shared.StringResources.GetString("RowFilterDropDownLike"), FilterComparisionOperator.Like}, _
                                                     New Object() {Infragistics.Shared.StringResources.GetString("RowFilterDropDownMatch"), FilterComparisionOperator.Match}}

            Dim i As Integer
            For i = 0 To list.Length - 1
                Me.operatorDropDown.ValueListItems.Add(list(i)(1), list(i)(0).ToString())
            Next i
        End If

        Return Me.operatorDropDown
    End Function

    ''' <summary>
    ''' Resets the shared operand list to the three special items, in this order: blanks, empty
    ''' text, DBNull. OnBeforeCellListDropDown then reshapes it for each operator.
    ''' </summary>
    Private Function CreateOperandValueList(ByVal operandColumns As ColumnsCollection, ByVal activeColumn As UltraGridColumn) As ValueList
        If Me.operandDropDown Is Nothing Then
            Me.operandDropDown = New ValueList
        End If

        Me.operandDropDown.ValueListItems.Clear()

        Me.operandDropDown.ValueListItems.Add(New BlanksOperand(), BlanksItemText)
        Me.operandDropDown.ValueListItems.Add(New EmptyTextOperand(), EmptyTextItemText)
        Me.operandDropDown.ValueListItems.Add(New DBNullOperand(), DBNullItemText)

        Return Me.operandDropDown
    End Function


    ''' <summary>
    ''' Turns a ColumnFilter into condition rows. If the grid is already bound to an ArrayList, that
    ''' list is reused and cleared; otherwise a new list is made. The radio buttons copy the
    ''' filter's logical operator, and anything other than And selects OR.
    ''' </summary>
    Friend Sub LoadFilter(ByVal filter As ColumnFilter)

        Dim list As System.Collections.ArrayList = TryCast(Me.Grid.DataSource, System.Collections.ArrayList)
        If list Is Nothing Then
            list = New System.Collections.ArrayList()
        End If

        list.Clear()

        If FilterLogicalOperator.And = filter.LogicalOperator Then
            Me.orRadioButton.Checked = False
            Me.andRadioButton.Checked = True
        Else
            Me.andRadioButton.Checked = False
            Me.orRadioButton.Checked = True
        End If

        ' Convert filters that match any empty text filters to empty text filter row.
        '
        If 3 = filter.FilterConditions.Count Then
            Dim matched As Boolean = True

            Dim i As Integer
            For i = 0 To 3 - 1
                Dim cond As FilterCondition = filter.FilterConditions(i)

                ' A condition passes this test only when its operator pairs with the logical
                ' operator: Equals under OR, or NotEquals under AND.
                If (FilterLogicalOperator.Or <> filter.LogicalOperator OrElse FilterComparisionOperator.Equals <> cond.ComparisionOperator) AndAlso _
                    (FilterLogicalOperator.And <> filter.LogicalOperator OrElse FilterComparisionOperator.NotEquals <> cond.ComparisionOperator) Then
                    matched = False
                    Exit For
                End If

                If Not cond.CompareValue Is Nothing AndAlso Not TypeOf cond.CompareValue Is DBNull AndAlso _
                    Not (TypeOf cond.CompareValue Is String AndAlso CType(cond.CompareValue, String).Length = 0) Then

                    matched = False
                    Exit For
                End If
            Next i

            If matched Then
                Dim filterRow As New RowFilterCondition()
                filterRow.Operator = If(FilterLogicalOperator.Or = filter.LogicalOperator, FilterComparisionOperator.Equals, FilterComparisionOperator.NotEquals)
                filterRow.Operand = New BlanksOperand()

                list.Add(filterRow)
            End If
        End If

        'Add the conditions
        If list.Count <= 0 Then
            For Each cond As FilterCondition In filter.FilterConditions

                Dim filterRow As RowFilterCondition = New RowFilterCondition
                filterRow.Operator = cond.ComparisionOperator
                Dim cv As Object = cond.CompareValue
                ' Empty strings become the EmptyTextOperand item and DBNull becomes the DBNullOperand item, so they
                ' show as their special entries. A compare value of Nothing stays Nothing.
                If cv IsNot Nothing AndAlso TypeOf cv Is String AndAlso CType(cv, String).Length = 0 Then
                    cv = New EmptyTextOperand
                ElseIf cv IsNot Nothing AndAlso TypeOf cv Is DBNull Then
                    cv = New DBNullOperand
                End If
                filterRow.Operand = cv
                list.Add(filterRow)
            Next

        End If

        ' An empty filter still gets one blank row, so the user has a row to edit.
        If list.Count <= 0 Then
            list.Add(New RowFilterCondition())
        End If

        ' Setting the DataSource again and refreshing makes the grid show the reloaded rows,
        ' including when the same ArrayList instance was reused.
        Me.Grid.DataSource = list
        If Not Me.Grid.Rows Is Nothing Then
            Me.Grid.Rows.Refresh(RefreshRow.RefreshDisplay, False)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the ColumnFilter from the rows. Existing conditions are cleared first, and rows
    ''' without a defined operator are dropped. Each remaining row adds one condition, except a
    ''' blanks row, which adds three. The logical operator is taken from the radio buttons last.
    ''' </summary>
    Private Sub GetCompoundFilter(ByVal filter As ColumnFilter)
        Dim list As System.Collections.ArrayList = TryCast(Me.Grid.DataSource, System.Collections.ArrayList)

        filter.ClearConditions()

        ' Add the conditions
        If Not list Is Nothing AndAlso list.Count > 0 Then

            Dim i As Integer
            For i = 0 To list.Count - 1
                Dim row As RowFilterCondition = CType(list(i), RowFilterCondition)
                If TypeOf row.Operator Is FilterComparisionOperator AndAlso _
                    System.Enum.IsDefined(GetType(FilterComparisionOperator), row.Operator) Then

                    Dim comparisionOp As FilterComparisionOperator = _
                        CType(row.Operator, FilterComparisionOperator)

                    Dim operand As Object = row.Operand

                    ' A blanks row expands into three conditions with the same operator: one for
                    ' DBNull, one for the empty string and one for Nothing. LoadFilter recognises
                    ' this triple and folds it back into one row.
                    If TypeOf operand Is BlanksOperand Then

                        filter.FilterConditions.Add(comparisionOp, DBNull.Value)
                        filter.FilterConditions.Add(comparisionOp, "")
                        filter.FilterConditions.Add(comparisionOp, Nothing)

                    ElseIf TypeOf operand Is RowFilterItem Then
                        Dim frow As RowFilterItem = CType(operand, RowFilterItem)
                        If RowFilterItem.OperandKind.Text = frow.OperandType Then
                            filter.FilterConditions.Add(comparisionOp, frow.ToString())
                        ElseIf RowFilterItem.OperandKind.Expression = frow.OperandType Then
                            filter.FilterConditions.Add(comparisionOp, frow.ToString())
                        End If
                    Else
                        ' This mirrors LoadFilter: the EmptyTextOperand item writes an empty string, the
                        ' DBNullOperand item writes DBNull, and any other operand is written unchanged.
                        If TypeOf operand Is EmptyTextOperand Then
                            operand = ""
                        ElseIf TypeOf operand Is DBNullOperand Then
                            operand = DBNull.Value
                        End If

                        filter.FilterConditions.Add(comparisionOp, operand)
                    End If

                End If
            Next

        End If

        filter.LogicalOperator = If(Me.andRadioButton.Checked, FilterLogicalOperator.And, FilterLogicalOperator.Or)
    End Sub

    ''' <summary>
    ''' Creates a bitmap compatible with the grid's reference graphics and paints a normal
    ''' push-button face over its whole area with ControlPaint. The bitmap is cached, and later
    ''' calls return it whatever size they ask for. Both Graphics objects are disposed once used.
    ''' </summary>
    Private Function GetDropDownImage(ByVal width As Integer, ByVal height As Integer) As System.Drawing.Image
        If Not Me.dropDownImage Is Nothing Then
            Return Me.dropDownImage
        End If

        Dim gfx As System.Drawing.Graphics = DrawUtility.CreateReferenceGraphics(Me.Grid)
        Dim pic As New System.Drawing.Bitmap(width, height, gfx)
        gfx.Dispose()

        gfx = System.Drawing.Graphics.FromImage(pic)
        ControlPaint.DrawButton(gfx, 0, 0, pic.Size.Width, pic.Size.Height, ButtonState.Normal)
        gfx.Dispose()

        Me.dropDownImage = pic

        Return Me.dropDownImage

    End Function

    ''' <summary>
    ''' Shows the dialog modally for one column and, on OK, overwrites the filter passed in. Returns
    ''' None without showing anything when the column is Nothing or is not in its band's columns. It
    ''' also returns None when an exception escapes the steps below.
    ''' </summary>
    Friend Function ShowFilterDialog(ByVal column As UltraGridColumn, ByVal filter As ColumnFilter) As System.Windows.Forms.DialogResult
        If column Is Nothing Then
            Return System.Windows.Forms.DialogResult.None
        End If

        If column.Band Is Nothing OrElse Not column.Band.Columns.Contains(column) Then
            Return System.Windows.Forms.DialogResult.None
        End If

        Me.activeColumn = column

        Try

            Me.Text = Infragistics.Shared.StringResources.GetString("RowFilterDialogTitlePrefix") + " " + column.Header.Caption

            ' A one-row list is bound first. LoadFilter then picks up this same ArrayList from
            ' DataSource, clears it and refills it.
            Dim list As System.Collections.ArrayList = New System.Collections.ArrayList
            list.Add(New RowFilterCondition())
            Me.Grid.DataSource = list

            Me.LoadFilter(filter)

            ' OK starts disabled, and UpdateLabel below works out its real state.
            Me.okButton.Enabled = False

            Me.Grid.Text = _
                ""

            ' Cell edits are committed when a cell changes or loses focus. This makes
            ' AfterRowUpdate, and with it the label, follow the user's edits closely.
            Me.Grid.UpdateMode = UpdateMode.OnCellChangeOrLostFocus

            Me.Grid.DisplayLayout.Override.AllowColSizing = AllowColSizing.None
            Me.Grid.DisplayLayout.Override.HeaderClickAction = HeaderClickAction.Select
            Me.Grid.DisplayLayout.CaptionAppearance.TextHAlign = HAlign.Left
            Me.Grid.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Inset
            Me.Grid.DisplayLayout.Override.RowSpacingAfter = 2
            Me.Grid.DisplayLayout.MaxColScrollRegions = 1
            Me.Grid.DisplayLayout.MaxRowScrollRegions = 1

            Me.Grid.DisplayLayout.Bands(0).Columns("Operator").Header.Caption = Infragistics.Shared.StringResources.GetString("RowFilterDialogOperatorHeaderCaption")
            Me.Grid.DisplayLayout.Bands(0).Columns("Operand").Header.Caption = Infragistics.Shared.StringResources.GetString("RowFilterDialogOperandHeaderCaption")

            Me.Grid.DisplayLayout.Bands(0).Columns("Operator").ValueList = Me.CreateOperatorValueList()
            Me.Grid.DisplayLayout.Bands(0).Columns("Operator").Style = ColumnStyle.DropDownList
            Me.Grid.DisplayLayout.Bands(0).Columns("Operator").ButtonDisplayStyle = ButtonDisplayStyle.Always

            Me.Grid.DisplayLayout.Bands(0).Columns("Operand").ValueList = Me.CreateOperandValueList(column.Band.Columns, column)
            Me.Grid.DisplayLayout.Bands(0).Columns("Operand").ButtonDisplayStyle = ButtonDisplayStyle.Always
            ' Operand cells holding DBNull show this text. This includes rows whose operand was
            ' never set, because RowFilterCondition reports those as DBNull.
            Me.Grid.DisplayLayout.Bands(0).Columns("Operand").NullText = "(DBNull)"

            Me.Grid.DisplayLayout.AutoFitColumns = True
            Me.Grid.DisplayLayout.BorderStyle = UIElementBorderStyle.None
            Me.Grid.DisplayLayout.BorderStyleCaption = UIElementBorderStyle.None

            Me.Grid.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.None
            Me.Grid.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.InsetSoft
            Me.Grid.DisplayLayout.Override.BorderStyleHeader = UIElementBorderStyle.None

            Me.Grid.DisplayLayout.Override.RowSizing = RowSizing.Fixed
            ' Row selectors show the button image, one pixel smaller than the default selector
            ' width and the band's row height.
            Me.Grid.DisplayLayout.Override.RowSelectorAppearance.Image = Me.GetDropDownImage(UltraGridBand.DefaultRowSelectorWidth - 1, Me.Grid.DisplayLayout.Bands(0).RowHeightResolved - 1)

            Dim ownerForm As IWin32Window = Nothing
            ' Errors while finding the owner form are ignored, and the dialog is then shown
            ' without an owner.
            Try
                If Not Me.ownerGrid Is Nothing Then
                    ownerForm = Me.ownerGrid.FindForm()
                End If
            Catch
            End Try

            ' Call UpdateLabel to disable the OK button if the condition label is empty
            '
            Me.UpdateLabel()

            Dim dr As System.Windows.Forms.DialogResult
            If Not ownerForm Is Nothing Then
                dr = MyBase.ShowDialog(ownerForm)
            Else
                dr = MyBase.ShowDialog()
            End If

            ' activeColumn is cleared as soon as the modal loop ends, whatever the result.
            Me.activeColumn = Nothing

            ' Only OK commits. A pending edit in the active cell is ended first, so its value
            ' reaches the RowFilterCondition before GetCompoundFilter reads the list. Any other
            ' result leaves the filter untouched.
            If System.Windows.Forms.DialogResult.OK = dr Then

                ' End the edit only when OK is clicked.
                '
                Try
                    If Not Me.Grid Is Nothing Then
                        Dim cell As UltraGridCell = Me.Grid.ActiveCell
                        If Not cell Is Nothing AndAlso cell.IsInEditMode Then
                            cell.EndEditImpl(False, False)
                        End If
                    End If
                Catch
                End Try

                ' then we can apply the filter
                Me.GetCompoundFilter(filter)
            End If

            Return dr
        Catch
        End Try

        Return System.Windows.Forms.DialogResult.None
    End Function

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Appends an empty RowFilterCondition. Refreshing the display makes the grid show the new
    ''' item, because an ArrayList raises no change notifications. If nothing is bound yet, a new
    ''' one-row list is bound instead.
    ''' </summary>
    Private Sub OnAddConditionClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim list As System.Collections.ArrayList = _
            TryCast(Me.Grid.DataSource, System.Collections.ArrayList)

        If Not list Is Nothing Then
            list.Add(New RowFilterCondition())
            Me.Grid.Rows.Refresh(RefreshRow.RefreshDisplay, False)

        Else
            list = New System.Collections.ArrayList
            list.Add(New RowFilterCondition())
            Me.Grid.DataSource = list
        End If
    End Sub

    ''' <summary>
    ''' Switching between AND and OR changes the joining word in the label.
    ''' </summary>
    Private Sub OnRadioButtonCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.UpdateLabel()
    End Sub

#End Region

#Region "Class Variables"

    ''' <summary>
    ''' Captions for the three special operands, read from resources once when the class is first
    ''' used. The operand classes' ToString methods return them, and UpdateLabel and OnCellChange
    ''' compare against or display them.
    ''' </summary>
    Friend Shared BlanksItemText As String = Infragistics.Shared.StringResources.GetString("RowFilterDialogBlanksItem")

    Friend Shared DBNullItemText As String = Infragistics.Shared.StringResources.GetString("RowFilterDialogDBNullItem")

    Friend Shared EmptyTextItemText As String = Infragistics.Shared.StringResources.GetString("RowFilterDialogEmptyTextItem")

#End Region


End Class
