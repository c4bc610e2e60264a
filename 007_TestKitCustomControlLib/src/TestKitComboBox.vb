' A drop-down-list combo box that gets its items, current value and validation from its event
' handlers rather than holding them itself. Outside design mode, with external validation on and a
' parameter ID set, setting either property raises ParamListRequested to fill the items. It then
' raises ParamValueRequested and selects the returned value. A committed user choice is passed to
' ParamValueChanged, and the handler's verdict decides whether the new index stands or
' m_iRestoreIndex, the last accepted index, is put back. RefreshList and RefreshValue repeat the
' list and value requests on demand; the list should be loaded first, because a value is only
' selected if it is already among the items.
Option Strict On
Option Explicit On 

Imports System.ComponentModel

<System.Drawing.ToolboxBitmapAttribute(GetType(TestKitTextBox), "TestKitComboBox.bmp")> _
Partial Public Class TestKitComboBox
    Inherits System.Windows.Forms.ComboBox

#Region "Custom Event Support"

    ''' <summary>
    ''' The handler is expected to fill in Value; the control reads it after raising the event and
    ''' looks it up among the current items.
    ''' </summary>
    Public Delegate Sub ParamValueRequestedEventHandler(ByVal sender As Object, ByVal e As ParamValueRequestedEventArgs)
    Public Event ParamValueRequested As ParamValueRequestedEventHandler

    ''' <summary>
    ''' The handler supplies the allowed strings through List; if List is left as Nothing, the combo
    ''' stays empty.
    ''' </summary>
    Public Delegate Sub ParamListRequestedEventHandler(ByVal sender As Object, ByVal e As ParamListRequestedEventArgs)
    Public Event ParamListRequested As ParamListRequestedEventHandler

    ''' <summary>
    ''' Raised only for a user's committed change while validation is on; a WasValid of False rolls
    ''' the selection back.
    ''' </summary>
    Public Delegate Sub ParamValueChangedEventHandler(ByVal sender As Object, ByVal e As ParamValueChangedEventArgs)
    Public Event ParamValueChanged As ParamValueChangedEventHandler

#End Region


#Region "Constructor"

    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()
        ' Forces list-only selection, so the user can pick only among the items the handler
        ' supplied.
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

#End Region


#Region "Properties that Replace Unwanted Design-Time Properties"

    ''' <summary>
    ''' Declaring it Shadows without a setter hides the base setter when the control is used as a
    ''' TestKitComboBox, keeping the style set in the constructor; a ComboBox-typed reference still
    ''' reaches the base property.
    ''' </summary>
    Public Shadows ReadOnly Property DropDownStyle() As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property

#End Region


#Region "Custom Properties"


    <CategoryAttribute("Version"), DefaultValueAttribute("1.0.34.*"), _
    DescriptionAttribute("Version of this control.")> _
    Public ReadOnly Property Version() As String
        Get
            Return "1.0.34.*"
        End Get
    End Property


    <CategoryAttribute("Behavior"), DefaultValueAttribute(False), _
    DescriptionAttribute("If True, ParamValueChanged event must handle interface to an API, otherwise, no event is raised.")> _
    Public Property ValidateExternal() As Boolean
        Get
            Return m_bValidateExternal
        End Get
        Set(ByVal Value As Boolean)
            ' Acts only on a real change, so assigning the same value again does not query the
            ' handlers again.
            If m_bValidateExternal <> Value Then

                m_bValidateExternal = Value
                ' `And` evaluates every operand, and in VB comparing Nothing with "" gives True,
                ' so an unset ParmID counts as empty and skips loading.
                If m_bValidateExternal And Not m_sParmID = "" And Not Me.DesignMode Then
                    ' Retrieve all valid values from the API, then stick them in.
                    Items.Clear()
                    Dim vEvent As New ParamListRequestedEventArgs(m_sParmID)
                    Dim sValue As String
                    RaiseEvent ParamListRequested(Me, vEvent)
                    If Not vEvent.List Is Nothing Then
                        For Each sValue In vEvent.List
                            Items.Add(sValue)
                        Next
                    End If

                    Dim oValueEvent As New ParamValueRequestedEventArgs(m_sParmID)
                    RaiseEvent ParamValueRequested(Me, oValueEvent)
                    ' Select the current value
                    SelectedIndex = Items.IndexOf(oValueEvent.Value)
                    ' IndexOf returns -1 when the value is not in the list, which clears the
                    ' selection; that index becomes the rollback point.
                    m_iRestoreIndex = SelectedIndex
                End If

            End If
        End Set
    End Property


    <CategoryAttribute("Miroria Specific"), _
    DescriptionAttribute("User-friendly name for the parameter represented by this textbox."), _
    DefaultValueAttribute("")> _
    Public Property ParmName() As String
        Get
            Return m_sParmName
        End Get
        Set(ByVal Value As String)
            m_sParmName = Value
        End Set
    End Property

    <DefaultValueAttribute(""), CategoryAttribute("Miroria Specific"), _
    DescriptionAttribute("Parameter ID recognized by the interface to the API.")> _
    Public Property ParmID() As String
        Get
            Return m_sParmID
        End Get
        Set(ByVal Value As String)
            If Not m_sParmID = Value Then
                m_sParmID = Value

                ' Changing the ID reloads the list and value for the new ID, the same way turning
                ' on ValidateExternal does.
                If m_bValidateExternal And Not m_sParmID = "" And Not Me.DesignMode Then
                    ' Retrieve all valid values from the API, then stick them in.
                    Items.Clear()
                    Dim vEvent As New ParamListRequestedEventArgs(m_sParmID)
                    Dim sValue As String
                    RaiseEvent ParamListRequested(Me, vEvent)
                    If Not vEvent.List Is Nothing Then
                        For Each sValue In vEvent.List
                            Items.Add(sValue)
                        Next
                    End If

                    Dim oValueEvent As New ParamValueRequestedEventArgs(m_sParmID)
                    RaiseEvent ParamValueRequested(Me, oValueEvent)
                    ' Select the current value
                    SelectedIndex = Items.IndexOf(oValueEvent.Value)
                    m_iRestoreIndex = SelectedIndex
                End If
            End If
        End Set
    End Property

#End Region

#Region "Event Handlers for ComboBox Control"


    ''' <summary>
    ''' Last index the handler accepted or that a load selected; it starts at 0 until one of those
    ''' sets it.
    ''' </summary>
    Private m_iRestoreIndex As Integer

    Protected Overloads Overrides Sub OnSelectionChangeCommitted(ByVal e As System.EventArgs)
        MyBase.OnSelectionChangeCommitted(e)
        ' Re-picking the last accepted item raises nothing; for example, moving from 2 to 2 is
        ' ignored.
        If m_iRestoreIndex <> SelectedIndex Then
            If m_bValidateExternal And Not m_sParmID = "" And Not Me.DesignMode Then
                ' We validate as we go, therefore need to tell the 
                ' interface to the API that the value has changed.
                Dim vEvent As New ParamValueChangedEventArgs(m_sParmID, Text)
                RaiseEvent ParamValueChanged(Me, vEvent)
                ' Example: the accepted index is 1 and the user picks 3; the handler sets WasValid
                ' to False, so the index returns to 1. Setting SelectedIndex in code does not
                ' raise SelectionChangeCommitted again.
                If vEvent.WasValid = False Then
                    ' Validation failed so restore the previous value.
                    SelectedIndex = m_iRestoreIndex
                Else
                    m_iRestoreIndex = SelectedIndex
                End If
            End If
        End If
    End Sub

    Public Sub RefreshValue()

        ' Unlike the property setters, this does not require ValidateExternal to be True.
        If Not m_sParmID = "" And Not Me.DesignMode Then
            Dim oValueEvent As New ParamValueRequestedEventArgs(m_sParmID)
            RaiseEvent ParamValueRequested(Me, oValueEvent)
            ' Select the current value
            SelectedIndex = Items.IndexOf(oValueEvent.Value)
            m_iRestoreIndex = SelectedIndex
        End If


    End Sub

    Public Sub RefreshList()
        If Not m_sParmID = "" And Not Me.DesignMode Then
            ' Items are cleared before the request, so a handler that leaves List as Nothing
            ' empties the combo.
            Items.Clear()
            Dim vEvent As New ParamListRequestedEventArgs(m_sParmID)
            Dim sValue As String

            RaiseEvent ParamListRequested(Me, vEvent)
            If Not vEvent.List Is Nothing Then
                ' Update the combobox's list
                For Each sValue In vEvent.List
                    Items.Add(sValue)
                Next
            End If
        End If
    End Sub

#End Region

#Region "Property Fields"


    Private m_bValidateExternal As Boolean = False
    Private m_sParmName As String
    Private m_sParmID As String

#End Region


#Region "Private Helper Functions"
    ' Debugger output function(s)
    Private Sub ConsoleTrace(ByVal txt As String)
        ' Writes a tab-indented trace line stamped with the time to tenths of a second.
        Console.WriteLine(vbTab & DateTime.Now.ToString("hh:mm:ss.f") & "->" & "TestKitTextBox." & txt)
    End Sub
#End Region

End Class

#Region "Event Args Classes"

''' <summary>
''' Carries the parameter ID into ParamListRequested and brings the handler's string array back
''' through List.
''' </summary>
Public Class ParamListRequestedEventArgs
    Inherits EventArgs

    Private m_parmID As String
    Private m_List() As String

    ''' <summary>
    ''' Only code in this assembly can create these arguments; List starts as Nothing until a
    ''' handler sets it.
    ''' </summary>
    Friend Sub New(ByVal sParmID As String)
        Me.m_parmID = sParmID
    End Sub

    ReadOnly Property ParmID() As String
        Get
            Return m_parmID
        End Get
    End Property

    Property List() As String()
        Get
            Return m_List
        End Get
        Set(ByVal Value As String())
            m_List = Value
        End Set
    End Property

End Class
#End Region
