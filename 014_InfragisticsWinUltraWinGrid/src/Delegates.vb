''' <summary>
''' Grid event handlers take the sender and an event-specific args object. Changing a signature
''' breaks every handler attached to that event.
''' </summary>
Public Delegate Sub AfterColPosChangedEventHandler(ByVal sender As Object, ByVal e As AfterColPosChangedEventArgs)
''' <summary>
''' Every delegate here is multicast: raising an event calls each attached handler in the order it
''' was added, and an exception thrown by one handler stops the handlers after it from running.
''' </summary>
Public Delegate Sub AfterGroupPosChangedEventHandler(ByVal sender As Object, ByVal e As AfterGroupPosChangedEventArgs)
Public Delegate Sub AfterSelectChangeEventHandler(ByVal sender As Object, ByVal e As AfterSelectChangeEventArgs)
''' <summary>
''' The sender parameter is typed Object, so a handler that needs the grid must cast it, and should
''' check the type first because nothing in this declaration fixes what is passed.
''' </summary>
Public Delegate Sub BandEventHandler(ByVal sender As Object, ByVal e As BandEventArgs)
Public Delegate Sub BeforeCellUpdateEventHandler(ByVal sender As Object, ByVal e As BeforeCellUpdateEventArgs)
''' <summary>
''' Its args type differs from the one used by AfterColPosChangedEventHandler, so a method written
''' for the Before event does not match the After event's signature and cannot be attached to both.
''' </summary>
Public Delegate Sub BeforeColPosChangedEventHandler(ByVal sender As Object, ByVal e As BeforeColPosChangedEventArgs)
Public Delegate Sub BeforeColRegionRemovedEventHandler(ByVal sender As Object, ByVal e As BeforeColRegionRemovedEventArgs)
Public Delegate Sub BeforeColRegionScrollEventHandler(ByVal sender As Object, ByVal e As BeforeColRegionScrollEventArgs)
Public Delegate Sub BeforeColRegionSizeEventHandler(ByVal sender As Object, ByVal e As BeforeColRegionSizeEventArgs)
Public Delegate Sub BeforeColRegionSplitEventHandler(ByVal sender As Object, ByVal e As BeforeColRegionSplitEventArgs)
Public Delegate Sub BeforeCustomRowFilterDialogEventHandler(ByVal sender As Object, ByVal e As BeforeCustomRowFilterDialogEventArgs)
Public Delegate Sub BeforeExitEditModeEventHandler(ByVal sender As Object, ByVal e As BeforeExitEditModeEventArgs)
Public Delegate Sub BeforeGroupPosChangedEventHandler(ByVal sender As Object, ByVal e As BeforeGroupPosChangedEventArgs)
''' <summary>
''' This delegate takes CancelablePrintEventArgs, not a type named after the delegate.
''' </summary>
Public Delegate Sub BeforePrintEventHandler(ByVal sender As Object, ByVal e As CancelablePrintEventArgs)
Public Delegate Sub BeforeRowFilterDropDownEventHandler(ByVal sender As Object, ByVal e As BeforeRowFilterDropDownEventArgs)
Public Delegate Sub BeforeRowInsertEventHandler(ByVal sender As Object, ByVal e As BeforeRowInsertEventArgs)
Public Delegate Sub BeforeRowRegionRemovedEventHandler(ByVal sender As Object, ByVal e As BeforeRowRegionRemovedEventArgs)
Public Delegate Sub BeforeRowRegionScrollEventHandler(ByVal sender As Object, ByVal e As BeforeRowRegionScrollEventArgs)
Public Delegate Sub BeforeRowRegionSizeEventHandler(ByVal sender As Object, ByVal e As BeforeRowRegionSizeEventArgs)
Public Delegate Sub BeforeRowRegionSplitEventHandler(ByVal sender As Object, ByVal e As BeforeRowRegionSplitEventArgs)
Public Delegate Sub BeforeRowResizeEventHandler(ByVal sender As Object, ByVal e As BeforeRowResizeEventArgs)
Public Delegate Sub BeforeRowsDeletedEventHandler(ByVal sender As Object, ByVal e As BeforeRowsDeletedEventArgs)
Public Delegate Sub BeforeSelectChangeEventHandler(ByVal sender As Object, ByVal e As BeforeSelectChangeEventArgs)
Public Delegate Sub BeforeSortChangeEventHandler(ByVal sender As Object, ByVal e As BeforeSortChangeEventArgs)
Public Delegate Sub BeforeSummaryDialogEventHandler(ByVal sender As Object, ByVal e As BeforeSummaryDialogEventArgs)
Public Delegate Sub CancelableAutoSizeEditEventHandler(ByVal sender As Object, ByVal e As CancelableAutoSizeEditEventArgs)
''' <summary>
''' This name is not tied to one event, so any event whose handlers receive CancelableCellEventArgs
''' can be declared with this delegate, and a signature change here reaches all of those events at
''' once.
''' </summary>
Public Delegate Sub CancelableCellEventHandler(ByVal sender As Object, ByVal e As CancelableCellEventArgs)
Public Delegate Sub CancelableRowEventHandler(ByVal sender As Object, ByVal e As CancelableRowEventArgs)
Public Delegate Sub CellDataErrorEventHandler(ByVal sender As Object, ByVal e As CellDataErrorEventArgs)
''' <summary>
''' This is reusable in the same way as CancelableCellEventHandler, but it takes a separate args
''' type, so handlers written for one of the two cannot be attached to the other.
''' </summary>
Public Delegate Sub CellEventHandler(ByVal sender As Object, ByVal e As CellEventArgs)
Public Delegate Sub ColScrollRegionEventHandler(ByVal sender As Object, ByVal e As ColScrollRegionEventArgs)
Public Delegate Sub DropDownEventHandler(ByVal sender As Object, ByVal e As DropDownEventArgs)
''' <summary>
''' System.IO also defines ErrorEventHandler and ErrorEventArgs, so files importing System.IO must
''' qualify these names.
''' </summary>
Public Delegate Sub ErrorEventHandler(ByVal sender As Object, ByVal e As ErrorEventArgs)
''' <summary>
''' A delegate declaration places no constraint on its second parameter, so FilterRowEventArgs does
''' not have to derive from EventArgs for this line to compile.
''' </summary>
Public Delegate Sub FilterRowEventHandler(ByVal sender As Object, ByVal e As FilterRowEventArgs)
