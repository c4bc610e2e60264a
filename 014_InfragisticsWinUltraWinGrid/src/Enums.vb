Imports System.ComponentModel

''' <summary>
''' Determines how a row can be activated.
''' </summary>
''' <seealso cref="UltraGridCell.Activation"/>
''' <seealso cref="CellClickAction"/>
Public Enum Activation

    ''' <summary>
    ''' Activation of the cell and its editor are as configured.
    ''' </summary>
	AllowEdit = 0

	''' <summary>
    ''' Cell can be activated, but none of the cell's editor's 
    ''' components can be modified.
    ''' </summary>
	ActivateOnly = 1

	''' <summary>
    ''' Cell cannot be activated or modified.
    ''' </summary>
	Disabled = 2

	''' <summary>
    ''' Neither the cell nor any of the cell's editor's components can be modified. 
    ''' The cell can receive input focus.
    ''' </summary>
	NoEdit = 3

End Enum

''' <summary>
''' Full is 0, so it is the value of an uninitialized field.
''' </summary>
Public Enum AddNewBoxStyle
    Full = 0

	''' <summary>
    ''' The add-new row will collapse into a thin bar.
    ''' </summary>
	Compact = 1

End Enum

''' <summary>
''' [Default] is 0, which is the value of an uninitialized field. The same holds for every enum here
''' that starts with [Default].
''' </summary>
Public Enum AllowAddNew
    [Default] = 0

	''' <summary>
    ''' "Add New Row" UIElements will be displayed that allow the user to add a new row.
    ''' </summary>
	Yes = 1

	''' <summary>
    ''' New rows cannot be added by the user.
    ''' </summary>
	No = 2

	''' <summary>
    ''' Goes to the next row in the Rows collection or to the first
    ''' child row if the active row is the last root level row
    ''' </summary>
	TabRepeat = 3

End Enum

Public Enum AllowColMoving
    [Default] = 0
    NotAllowed = 1

	''' <summary>
    ''' May be moved as long as the band headings remain intact.
    ''' </summary>
	WithinGroup = 2

    WithinBand = 3
End Enum

Public Enum AllowColSizing
    [Default] = 0
    None = 1
    Synchronized = 2
    Free = 3
End Enum

Public Enum AllowColSwapping
    [Default] = 0
    NotAllowed = 1

	''' <summary>
    ''' May be swapped as long as the band headings remain intact.
    ''' </summary>
	WithinGroup = 2

    WithinBand = 3
End Enum

Public Enum AllowGroupMoving
    [Default] = 0
    NotAllowed = 1
    WithinBand = 2
End Enum

Public Enum AllowGroupSwapping
    [Default] = 0
    NotAllowed = 1
    WithinBand = 2
End Enum

Public Enum AllowRowSummaries
    [Default] = 0

	''' <summary>
    ''' Row summaries are allowed.
    ''' </summary>
	[True] = 1

	''' <summary>
    ''' Row summaries are not allowed.
    ''' </summary>
	[False] = 2

	''' <summary>
    ''' Row summaries will be allowed if the data type of the column can be summed (The column must either be a numeric or a sortable type).
    ''' </summary>
	BasedOnDataType = 3

End Enum

''' <summary>
''' PreRowArea is 0 and so is the value an unset field holds.
''' </summary>
Public Enum BandOrigin
    ''' <summary>
    ''' The Band Heading and its contents are to be considered separate from the PreRowArea.
    ''' </summary>
	PreRowArea = 0

    ''' <summary>
    ''' The Band Heading will be secondary to the row selectors.
    ''' </summary>
	RowSelector = 1

    ''' <summary>
    ''' The Band Heading will be secondary to the Pre-Row Area and the Row Selectors.
    ''' </summary>
	RowCellArea = 2
End Enum

Public Enum ButtonDisplayStyle
    OnMouseEnter = 0
    Always = 1
    OnCellActivate = 2
    OnRowActivate = 3
End Enum

''' <summary>
''' In VisibleRow.CalculateHeight, VariableHeight and Compressed let a card area be clipped to the
''' region. The other styles round down to a whole number of card rows.
''' </summary>
Public Enum CardStyle
    MergedLabels = 0
    StandardLabels = 1
    VariableHeight = 2
    Compressed = 3
End Enum

''' <summary>
''' Bracketed because Case is a Visual Basic keyword. Unchanged is 0.
''' </summary>
Public Enum [Case]
    ''' <summary>
    ''' Default. Inactive.
    ''' </summary>
    Unchanged = 0

    ''' <summary>
    ''' Text is converted to lowercase
    ''' </summary>
    Lower = 1

    ''' <summary>
    ''' Text is converted to uppercase. 
    ''' </summary>
    Upper = 2
End Enum

Public Enum CellClickAction
    ''' <summary>
    ''' Cells in the Activation.AllowEdit state are activated and edited with a single click; cells in the ActivateOnly state are selected and turn the row they belong to activated. Otherwise, the default action is the same as CellSelect. 
    ''' </summary>
    [Default] = 0

    ''' <summary>
    ''' Clicking on cells in the Activation.AllowEdit state activates those cells and turns them into edit mode.
    ''' </summary>
    Edit = 1

    ''' <summary>
    ''' Clicking on a cell selects its parent row and activates it.
    ''' </summary>
    RowSelect = 2

    ''' <summary>
    ''' Clicking on Cells that can be activated selects, and optionally activates based upon the Activation rules, the Cell and Row containing the cell.
    ''' </summary>
    CellSelect = 3
End Enum

Public Enum ChildRow
    First = 0
    Last = 1
End Enum

Public Enum ClippingOverride
    [Auto] = 0
    Yes = 1
    No = 2
    [Default] = [Auto]
End Enum

''' <summary>
''' The values 4 and 5 are not defined. Left is 6 and Right is 7, so casting 4 or 5 gives an unnamed
''' value.
''' </summary>
Public Enum ColScrollAction
    LineLeft = 0
    LineRight = 1
    PageLeft = 2
    PageRight = 3

    ''' <summary>
    ''' Update this region's left border to the position specified. 
    ''' If width is 0 then bottom of column scroll region 0 is scrolled
    ''' to position. Otherwise no change on scroll region 0.
    ''' </summary>
	Left = 6

    ''' <summary>
    ''' Update this region's right border to the position specified. 
    ''' If width is 0 then bottom of column scroll region 0 is scrolled
    ''' to position. Otherwise no change on scroll region 0.
    ''' </summary>
	Right = 7

End Enum

Public Enum ColumnStyle
    [Default] = 0

	''' <summary>
    ''' The column appears to contain an editable text box.
    ''' </summary>
	Edit = 1

    EditButton = 2

	''' <summary>
    ''' The column will contain one of three boolean options (Null, True or False) to edit from a list.
    ''' </summary>
	CheckBox = 3

    TriStateCheckBox = 4

	''' <summary>
    ''' The column appears to contain an editable text box along with a dropdown button.
    ''' </summary>
	DropDown = 5

    DropDownList = 6

    DropDownValidate = 7

    Button = 8

    DropDownCalendar = 9
End Enum

Public Enum ComboEventIds
    MouseEnterElement = 0
    MouseLeaveElement = 1
    AfterDropDown = 2
    AfterCloseUp = 3
    BeforeDropDown = 4
    InitializeLayout = 5
    InitializeRow = 6
    RowSelected = 7
    ValueChanged = 8
    ''' <summary>
    ''' LastEventId equals ValueChanged (8) and is hidden from the editor. It marks the highest id,
    ''' so a new event must update it.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    LastEventId = 8
End Enum

''' <summary>
''' Unspecified is 4, not 0, so an uninitialized field reads as CellUpdate.
''' </summary>
Public Enum DataErrorSource
    ''' <summary>
    ''' The error source was cell data updating.
    ''' </summary>
	CellUpdate = 0

    RowUpdate = 1
    RowAdd = 2
    RowDelete = 3
    Unspecified = 4
End Enum

Public Enum DropDownEventIds
    MouseEnterElement = 0
    MouseLeaveElement = 1
    AfterDropDown = 2
    AfterCloseUp = 3
    BeforeDropDown = 4
    InitializeLayout = 5
    InitializeRow = 6
    RowSelected = 7
    TextChanged = 8
    ''' <summary>
    ''' LastEventId equals TextChanged (8) and must move when an event is added.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    LastEventId = 8
End Enum

''' <summary>
''' Values start at 1, so an uninitialized ErrorType holds no named value.
''' </summary>
Public Enum ErrorType
    ''' <summary>
    ''' Error caused by incompatible data entry, like a character in a numeric cell.
    ''' Only the data is invalid, the mask was followed as far as it was satisfied.
    ''' </summary>
	Data = 1

    ''' <summary>
    ''' Error caused by the user inputing a character that does not fit the input mask
    ''' </summary>
	Mask = 2

    ''' <summary>
    ''' No type was specified.
    ''' </summary>
	Generic = 3
End Enum

''' <summary>
''' AllEvents is 0, so it is the value of an uninitialized field.
''' </summary>
Public Enum EventGroups
    ''' <summary>
    ''' Refers to all defined grid events, regardless of whether 
    ''' they were fired before 
    ''' or <!-- -->
    ''' after 
    ''' another operation.
    ''' </summary>
    AllEvents = 0

	''' <summary>
    ''' Indicates that the operation has not yet occurred or has been canceled.
    ''' </summary>
	BeforeEvents = 1

	''' <summary>
    ''' Indicates that the operation has occurred or is completed.
    ''' </summary>
	AfterEvents = 2
End Enum

''' <summary>
''' Public name. Renaming it or renumbering its values breaks compiled callers.
''' </summary>
Public Enum FilterComparisionOperator
	''' <summary>
    ''' Indicates that the row must exactly match the required value.
    ''' </summary>
	Equals = 0

	''' <summary>
    ''' Indicates that the row must not exactly match the required value.
    ''' </summary>
	NotEquals = 1

	''' <summary>
    ''' Indicates that the row must have a value that is less than the required value.
    ''' </summary>
	LessThan = 2

	''' <summary>
    ''' Indicates that the row must have a value that is less than or equal to the required value.
    ''' </summary>
	LessThanOrEqualTo = 3

	''' <summary>
    ''' Indicates that the row must have a value greater than the required value.
    ''' </summary>
	GreaterThan = 4

	''' <summary>
    ''' Indicates that the row must have a value greater than or equal to the required value.
    ''' </summary>
	GreaterThanOrEqualTo = 5

	''' <summary>
    ''' Indicates that the row's value must fit the pattern indicated in the pattern of the required value.
    ''' </summary>
	[Like] = 6

	''' <summary>
    ''' Indicates that the row must start with the required value.
    ''' </summary>
	Match = 7
End Enum 'FilterComparisionOperator

''' <summary>
''' [And] is 0 and [Or] is 1; both are bracketed because they are Visual Basic keywords.
''' </summary>
Public Enum FilterLogicalOperator
    ''' <summary>
    ''' Corresponds to the "and" VB.Net operator.  
    ''' For filters, the row will pass the filter if both the row meets this 
    ''' condition and the previous condition.
    ''' </summary>
	[And] = 0

	''' <summary>
    ''' Corresponds to the "or" VB.Net operator. For filters, 
    ''' the row will pass the filter if either the row meets this 
    ''' condition or the previous condition.
    ''' </summary>
	[Or] = 1
End Enum
