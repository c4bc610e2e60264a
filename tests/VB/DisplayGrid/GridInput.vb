Imports System.Reflection
Imports System.Runtime.ExceptionServices

Namespace GridControlTests

''' <summary>
''' Feeds input to a control through its protected handlers, the way Windows Forms passes on
''' mouse and key messages, and reads the child controls that a composite control keeps Friend.
''' </summary>
Friend Module GridInput

    Private Const HandlerFlags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Sub Send(ByVal ctl As Control, ByVal handler As String, ByVal e As EventArgs)
        Dim m As MethodInfo = ctl.GetType().GetMethod(handler, HandlerFlags, Nothing, New Type() {e.GetType()}, Nothing)
        Try
            m.Invoke(ctl, New Object() {e})
        Catch ex As TargetInvocationException
            ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    Sub ClickCell(ByVal grid As DisplayGrid.DisplayGrid, ByVal row As Integer, ByVal col As Integer)
        Dim rect As DisplayGrid.DisplayGrid.CellRectangle = grid.CellLocation(row, col)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, rect.Left + 3, rect.Top + 3, 0)
        Send(grid, "OnMouseDown", e)
        Send(grid, "OnMouseUp", e)
    End Sub

    Sub PressKey(ByVal ctl As Control, ByVal keyData As Keys)
        Send(ctl, "OnKeyDown", New KeyEventArgs(keyData))
    End Sub

    Sub TypeChar(ByVal ctl As Control, ByVal c As Char)
        Send(ctl, "OnKeyPress", New KeyPressEventArgs(c))
    End Sub

    Function Part(Of T)(ByVal owner As Control, ByVal name As String) As T
        Return CType(owner.GetType().GetProperty(name, HandlerFlags).GetValue(owner, Nothing), T)
    End Function

End Module

End Namespace
