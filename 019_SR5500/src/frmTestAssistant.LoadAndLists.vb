' Drives the load and list handling of a test-assistant form that edits settings for up to four
' units side by side. Each unit has its own clsTestManager and its own set of controls, reached
' through arrays indexed by a zero-based unit number. On load, InitControls fills every combo,
' text box and profile tree from the managers. Afterwards each SelectionChangeCommitted handler
' writes the user's choice back to the manager, then calls RefreshForm to rebuild the dependent
' controls and optSelect to set which ones are enabled. m_bSetEnable is cleared while controls are
' filled from code, so handlers and optSelect ignore the events that filling raises.
Imports System.Math
Imports ATSLib


Partial Public Class frmTestAssistant
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


#Region " Form Functions "
    ''' <summary>
    ''' Builds the working managers and controls for every available unit, then flags the form as
    ''' loaded; the locals declared here are not used.
    ''' </summary>
    Private Sub frmTestAssistant_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iUnitNum, iChanPackIndex, iChanNum, iCarrFreq, iFadingProfile As Integer

        Utilities.CenterPopScreen(Me)
        setTabs()

        ' Sizes the manager array to four slots (indexes 0 to 3); the loop below fills only
        ' indexes up to m_iNumOfAvailableUnits.
        ReDim m_objTestManager(3)
        For iUnitNum = 0 To m_iNumOfAvailableUnits
            ' Each unit gets a new clsTestManager instance filled from TestAssistant(iUnitNum)
            ' through CopyFrom, so this form's edits go to these instances rather than to the
            ' TestAssistant entries.
            m_objTestManager(iUnitNum) = New clsTestManager
            m_objTestManager(iUnitNum).CopyFrom(TestAssistant(iUnitNum))

        Next

        ' InitControls must run after the managers exist, because every combo and text box is
        ' filled from them.
        InitControls()
        m_CurrTextbox = Nothing

        For iUnitNum = 0 To m_iNumOfAvailableUnits
            ' Tree settings are applied after InitControls, which has already filled each tree
            ' through FillProfileList.
            m_TreeViewU(iUnitNum).FullRowSelect = True
            m_TreeViewU(iUnitNum).ImageList = ImageList1
            m_TreeViewU(iUnitNum).HideSelection = False          'Don't hide selection even when treeview loses focus.

        Next
        ' Both load flags are set only after every unit has been initialised and focus has been
        ' moved to Cancel.
        m_bLoadIsComplete = True
        cmdCancel.Select()
        m_bLoadIsDone = True
    End Sub

    ''' <summary>
    ''' Fills each unit's controls from its manager, showing "Unknown" wherever the manager's value
    ''' is unset (-1) or its two stored entries disagree. It then picks the band or frequency radio
    ''' button and selects a profile in the tree.
    ''' </summary>
    Private Sub InitControls()
        Dim iUnitNum, iChanNum, iCarrFreq As Integer
        ' Per-unit flag recording that some value had to be shown as "Unknown"; it decides which
        ' radio button starts checked.
        Dim bDispMsg(m_iNumOfAvailableUnits) As Boolean

        For iUnitNum = 0 To m_iNumOfAvailableUnits
            ' Cleared so that setting SelectedIndex and radio buttons below does not trigger the
            ' handlers, which all exit while this flag is False.
            m_bSetEnable = False

            bDispMsg(iUnitNum) = False

            'Fill in technology combo
            FillTechnologyList(iUnitNum)
            ' The technology combo holds TechnologyList in order, so the manager's Technology
            ' value is used directly as a list index.
            m_cmbTechnologyU(iUnitNum).SelectedIndex = m_objTestManager(iUnitNum).Technology

            'Fill User Equipment Combos
            FillUserEquipList(iUnitNum)

            ' A UserEquip of -1 means no equipment is chosen; an "Unknown" entry is inserted at
            ' the top and selected instead of a real entry.
            If m_objTestManager(iUnitNum).UserEquip = -1 Then
                m_cmbUUTU(iUnitNum).Items.Insert(0, "Unknown")
                m_cmbUUTU(iUnitNum).SelectedIndex = 0
            Else
                m_cmbUUTU(iUnitNum).SelectedIndex = m_objTestManager(iUnitNum).UserEquip
            End If

            'Fill Band Class Combo/radiobutton
            FillBandClassList(iUnitNum)

            ' Shows "Unknown" when entries 0 and 1 of the manager's default indexed values are
            ' both -1, or when they differ; for example, 3 and 3 select index 3, while 3 and 4
            ' show "Unknown".
            If (m_objTestManager(iUnitNum)(0) = -1 And m_objTestManager(iUnitNum)(1) = -1) Or m_objTestManager(iUnitNum)(0) <> m_objTestManager(iUnitNum)(1) Then
                m_cmbBCU(iUnitNum).Items.Insert(0, "Unknown")
                m_cmbBCU(iUnitNum).SelectedIndex = 0
                bDispMsg(iUnitNum) = True
            Else
                m_cmbBCU(iUnitNum).SelectedIndex = m_objTestManager(iUnitNum).BandClass(0)
            End If

            ' In UpperBand mode the channel is picked from a combo of range start values; in any
            ' other mode it is typed into the text box. Only one of the two is made visible, and
            ' optSelect later checks which one is visible.
            If m_objTestManager(iUnitNum).RFFreqMode = clsTestAsstBase.RFFreqBand.UpperBand Then
                m_txtChanNumU(iUnitNum).Visible = False
                m_cmbChanNumU(iUnitNum).Visible = True
                ConvertChanRangeToCombo(m_cmbChanNumU(iUnitNum), iUnitNum)
                If (m_objTestManager(iUnitNum).ChanNumber(0) = -1 And m_objTestManager(iUnitNum).ChanNumber(1) = -1) Or m_objTestManager(iUnitNum).ChanNumber(0) <> m_objTestManager(iUnitNum).ChanNumber(1) Then
                    m_cmbChanNumU(iUnitNum).Items.Insert(0, "Unknown")
                    m_cmbChanNumU(iUnitNum).SelectedIndex = 0
                    bDispMsg(iUnitNum) = True
                Else
                    ' FindStringExact returns -1 when the stored channel is not one of the listed
                    ' range starts, which leaves the combo with no selection.
                    m_cmbChanNumU(iUnitNum).SelectedIndex = m_cmbChanNumU(iUnitNum).FindStringExact(CStr(m_objTestManager(iUnitNum).ChanNumber(0)))
                End If
            Else
                m_txtChanNumU(iUnitNum).Visible = True
                m_cmbChanNumU(iUnitNum).Visible = False
                If (m_objTestManager(iUnitNum).ChanNumber(0) = -1 And m_objTestManager(iUnitNum).ChanNumber(1) = -1) Or m_objTestManager(iUnitNum).ChanNumber(0) <> m_objTestManager(iUnitNum).ChanNumber(1) Then
                    m_txtChanNumU(iUnitNum).Text = "Unknown"
                    bDispMsg(iUnitNum) = True
                Else
                    m_txtChanNumU(iUnitNum).Text = CStr(m_objTestManager(iUnitNum).ChanNumber(0))
                End If
            End If

            ' Carrier frequency is shown as "Unknown" only when its two entries differ; unlike the
            ' channel, equal -1 values are shown as they are.
            If m_objTestManager(iUnitNum).CarrierFreq(0) <> m_objTestManager(iUnitNum).CarrierFreq(1) Then
                m_txtCarrierFreqU(iUnitNum).Text = "Unknown"
            Else
                m_txtCarrierFreqU(iUnitNum).Text = m_objTestManager(iUnitNum).CarrierFreq(0)
            End If

            ' Handlers are allowed again before the radio buttons are set, so checking one below
            ' can run optSelect for this unit.
            m_bSetEnable = True


            'Set band to active radiobutton if appropriate
            If m_objTestManager(iUnitNum).Technology = 0 Then
                m_optFreqU(iUnitNum).Checked = True
            ElseIf bDispMsg(iUnitNum) Then
                m_optFreqU(iUnitNum).Checked = True
            Else
                m_optBandU(iUnitNum).Checked = True
            End If

            'Fill profile List
            FillProfileList(iUnitNum)
            ' FillProfileList runs only here, during initialisation; RefreshForm just scrolls the
            ' tree that already exists.
            ScrollProfileList(iUnitNum)

            'Set selection to don't use
            m_optDontUseU(iUnitNum).Checked = True

        Next

    End Sub

    ''' <summary>
    ''' Re-syncs one unit's controls with its manager after a combo selection has changed it. Unlike
    ''' InitControls it does not refill the technology list or touch the radio buttons, and it marks
    ''' an unset equipment choice in its local flag.
    ''' </summary>
    Private Sub RefreshForm(ByVal iUnitNum As Integer)
        Dim bDispMsg As Boolean = False

        ' Suppresses handler reentry while combos are refilled; the flag is restored at the very
        ' end.
        m_bSetEnable = False

        'Fill in technology combo
        m_cmbTechnologyU(iUnitNum).SelectedIndex = m_objTestManager(iUnitNum).Technology

        'Fill User Equipment Combo
        FillUserEquipList(iUnitNum)
        If m_objTestManager(iUnitNum).UserEquip = -1 Then
            m_cmbUUTU(iUnitNum).Items.Insert(0, "Unknown")
            m_cmbUUTU(iUnitNum).SelectedIndex = 0
            bDispMsg = True
        Else
            m_cmbUUTU(iUnitNum).SelectedIndex = m_objTestManager(iUnitNum).UserEquip
        End If

        'Fill Band Class Combo
        FillBandClassList(iUnitNum)
        ' Same unknown test as in InitControls: both entries -1, or entries that differ, give an
        ' "Unknown" top entry.
        If (m_objTestManager(iUnitNum)(0) = -1 And m_objTestManager(iUnitNum)(1) = -1) Or m_objTestManager(iUnitNum)(0) <> m_objTestManager(iUnitNum)(1) Then
            m_cmbBCU(iUnitNum).Items.Insert(0, "Unknown")
            m_cmbBCU(iUnitNum).SelectedIndex = 0
        Else
            m_cmbBCU(iUnitNum).SelectedIndex = m_objTestManager(iUnitNum).BandClass(0)
        End If

        'Fill Channel Number Combo/textbox and carrier frequency
        If m_objTestManager(iUnitNum).RFFreqMode = clsTestAsstBase.RFFreqBand.UpperBand Then
            m_txtChanNumU(iUnitNum).Visible = False
            m_cmbChanNumU(iUnitNum).Visible = True
            ConvertChanRangeToCombo(m_cmbChanNumU(iUnitNum), iUnitNum)
            If (m_objTestManager(iUnitNum).ChanNumber(0) = -1 And m_objTestManager(iUnitNum).ChanNumber(1) = -1) Or m_objTestManager(iUnitNum).ChanNumber(0) <> m_objTestManager(iUnitNum).ChanNumber(1) Then
                m_cmbChanNumU(iUnitNum).Items.Insert(0, "Unknown")
                m_cmbChanNumU(iUnitNum).SelectedIndex = 0
            Else
                m_cmbChanNumU(iUnitNum).SelectedIndex = m_cmbChanNumU(iUnitNum).FindStringExact(CStr(m_objTestManager(iUnitNum).ChanNumber(0)))
                ' Drops a leading "Unknown" entry when a real channel is selected, so the
                ' placeholder does not stay after a valid value is shown.
                If m_cmbChanNumU(iUnitNum).Items(0).ToString() = "Unknown" And (m_cmbChanNumU(iUnitNum).SelectedIndex <> 0) Then
                    m_cmbChanNumU(iUnitNum).Items.RemoveAt(0)
                End If
            End If
        Else
            m_txtChanNumU(iUnitNum).Visible = True
            m_cmbChanNumU(iUnitNum).Visible = False
            If (m_objTestManager(iUnitNum).ChanNumber(0) = -1 And m_objTestManager(iUnitNum).ChanNumber(1) = -1) Or m_objTestManager(iUnitNum).ChanNumber(0) <> m_objTestManager(iUnitNum).ChanNumber(1) Then
                m_txtChanNumU(iUnitNum).Text = "Unknown"
            Else
                m_txtChanNumU(iUnitNum).Text = CStr(m_objTestManager(iUnitNum).ChanNumber(0))
            End If
        End If

        'Fill carrier frequency
        If m_objTestManager(iUnitNum).CarrierFreq(0) <> m_objTestManager(iUnitNum).CarrierFreq(1) Then
            m_txtCarrierFreqU(iUnitNum).Text = "Unknown"
        Else
            m_txtCarrierFreqU(iUnitNum).Text = m_objTestManager(iUnitNum).CarrierFreq(0)
        End If

        ScrollProfileList(iUnitNum)
        m_bSetEnable = True

    End Sub

    ''' <summary>
    ''' Builds the unit's profile tree from a separate clsTestManager instance, not the unit's own
    ''' one. Setting Technology and UserEquip on that instance before reading its lists gives the
    ''' lists for each combination. Each profile leaf carries a NodeInfo tag with its description,
    ''' profile index, technology index and equipment index.
    ''' </summary>
    Private Sub FillProfileList(ByVal iUnitNum As Integer)
        'Fill tree with available profiles
        'In this case available profiles in 2 Bands and 2 Bands w/o Diversity.
        'Output Format:
        'Profile A
        'Profile A Description
        'Profile B
        'Profile B Description
        '   .
        '   .
        '   .

        Dim objFadingPro As clsTestManager
        Dim iIx1, iIx2, iIx3 As Integer

        Dim aryBand As ArrayList
        Dim aryUserEquip, aryFadingProfiles As ArrayList
        Dim NodeA(), tmpNode, Node() As System.Windows.Forms.TreeNode

        objFadingPro = New clsTestManager
        aryBand = objFadingPro.TechnologyList
        ' One top node for each technology after index 0: for Count = 6, NodeA holds 5 nodes (0 to
        ' 4), and iIx1 - 1 maps technology 1..5 onto them.
        ReDim NodeA(aryBand.Count - 2)

        For iIx1 = 1 To aryBand.Count - 1        'Starts at 1 to skip select a technology for now
            objFadingPro.Technology = iIx1
            NodeA(iIx1 - 1) = m_TreeViewU(iUnitNum).Nodes.Add(CStr(aryBand.Item(iIx1)))
            ' Image pairs by depth: 0/1 for technologies, 2/3 for equipment, 4/5 for profiles,
            ' each as normal and selected image.
            NodeA(iIx1 - 1).ImageIndex = 0
            NodeA(iIx1 - 1).SelectedImageIndex = 1

            'LTE, LTE FDD, or LTE TDD
            If iIx1 = 1 OrElse iIx1 = 2 OrElse iIx1 = 5 Then
                aryUserEquip = objFadingPro.UserEquipList
                ReDim Node(aryUserEquip.Count - 1)
                For iIx2 = 0 To aryUserEquip.Count - 1
                    ' Set before FadingProfileList is read, so the profiles listed are those for
                    ' this technology and equipment pair.
                    objFadingPro.UserEquip = iIx2
                    Node(iIx2) = NodeA(iIx1 - 1).Nodes.Add(CStr(aryUserEquip.Item(iIx2)))
                    Node(iIx2).ImageIndex = 2
                    Node(iIx2).SelectedImageIndex = 3

                    'Adds sub nodes
                    'Format:
                    'Profile Number (Not visible, just the tag which holds it)
                    'Profile Description (TreeView.Nodes.Add().Text)
                    aryFadingProfiles = objFadingPro.FadingProfileList
                    For iIx3 = 0 To aryFadingProfiles.Count - 1
                        tmpNode = Node(iIx2).Nodes.Add(CStr(aryFadingProfiles.Item(iIx3)))
                        tmpNode.Tag = New frmTestAssistant.NodeInfo(objFadingPro.FadingProfileDescription(iIx3), iIx3, iIx1, iIx2)
                        tmpNode.ImageIndex = 4
                        tmpNode.SelectedImageIndex = 5
                    Next
                Next
            Else
                'DX case
                aryFadingProfiles = objFadingPro.FadingProfileList
                For iIx2 = 0 To aryFadingProfiles.Count - 1
                    tmpNode = NodeA(iIx1 - 1).Nodes.Add(CStr(aryFadingProfiles.Item(iIx2)))
                    ' An equipment index of -1 marks a profile that has no equipment level above
                    ' it.
                    tmpNode.Tag = New frmTestAssistant.NodeInfo(objFadingPro.FadingProfileDescription(iIx2), iIx2, iIx1, -1)
                    tmpNode.ImageIndex = 4
                    tmpNode.SelectedImageIndex = 5
                Next
            End If
        Next

        m_TreeViewU(iUnitNum).ExpandAll()
        ' After ExpandAll, this scrolls the tree back to its first technology node.
        NodeA(0).EnsureVisible()

    End Sub

    ''' <summary>
    ''' Moves the tree view to the technology chosen in the combo, unless a profile label is already
    ''' set, so that an existing profile choice is left alone.
    ''' </summary>
    Private Sub ScrollProfileList(ByVal iUnitNum As Integer)
        Dim iIx As Integer

        If m_lblSelProfileU(iUnitNum).Text <> "" Then Exit Sub

        If m_cmbTechnologyU(iUnitNum).SelectedIndex = 0 Then
            ' With no technology chosen (index 0), the last top-level node is selected.
            m_TreeViewU(iUnitNum).SelectedNode = m_TreeViewU(iUnitNum).Nodes.Item(m_TreeViewU(iUnitNum).GetNodeCount(False) - 1)
            m_TreeViewU(iUnitNum).SelectedNode.EnsureVisible()
        Else
            Dim Mt_Assert As frmTestAssistant.NodeInfo
            Dim CurTopNode As TreeNode = m_TreeViewU(iUnitNum).Nodes.Item(m_TreeViewU(iUnitNum).GetNodeCount(False) - 1)

            ' Walks down the last child at each level to the deepest last node and scrolls it into
            ' view first, so the later EnsureVisible on the matching node scrolls back up from the
            ' bottom of the tree.
            Do Until CurTopNode.GetNodeCount(False) = 0
                CurTopNode = CurTopNode.LastNode
            Loop
            CurTopNode.EnsureVisible()

            For iIx = 0 To m_TreeViewU(iUnitNum).GetNodeCount(False) - 1
                ' Matching is by text: the combo item and the top-level node show the same
                ' TechnologyList string.
                If m_TreeViewU(iUnitNum).Nodes.Item(iIx).Text = m_cmbTechnologyU(iUnitNum).Text Then
                    m_TreeViewU(iUnitNum).SelectedNode = m_TreeViewU(iUnitNum).Nodes.Item(iIx)
                    m_TreeViewU(iUnitNum).Nodes.Item(iIx).EnsureVisible()
                    ' FillProfileList sets tags only on profile leaves, so a top-level technology
                    ' node has none and this branch clears the info text and label.
                    If m_TreeViewU(iUnitNum).Nodes.Item(iIx).Tag Is Nothing Then
                        m_txtInfoU(iUnitNum).Text = ""
                        m_lblSelProfileU(iUnitNum).Text = ""
                    Else
                        Mt_Assert = CType(m_TreeViewU(iUnitNum).Nodes.Item(iIx).Tag, NodeInfo)
                        m_txtInfoU(iUnitNum).Text = Mt_Assert.Description
                        m_lblSelProfileU(iUnitNum).Text = m_TreeViewU(iUnitNum).Nodes.Item(iIx).Text

                    End If
                    Exit For
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Refills the technology combo from the unit's manager; BeginUpdate and EndUpdate avoid
    ''' repainting for each item added.
    ''' </summary>
    Private Sub FillTechnologyList(ByVal iUnitNum As Integer)
        'Fill Technology list
        Dim aryTechnology As ArrayList
        Dim iIx As Integer


        aryTechnology = m_objTestManager(iUnitNum).TechnologyList
        m_cmbTechnologyU(iUnitNum).BeginUpdate()
        m_cmbTechnologyU(iUnitNum).Items.Clear()

        For iIx = 0 To aryTechnology.Count - 1
            m_cmbTechnologyU(iUnitNum).Items.Add(aryTechnology.Item(iIx))
        Next

        m_cmbTechnologyU(iUnitNum).EndUpdate()
    End Sub


    ''' <summary>
    ''' Refills the equipment combo; if the manager returns no list, the combo is left as it was
    ''' instead of being cleared.
    ''' </summary>
    Private Sub FillUserEquipList(ByVal iUnitNum As Integer)
        'Fill User Equipment list
        Dim aryUserEquip As ArrayList
        Dim iIx As Integer

        aryUserEquip = m_objTestManager(iUnitNum).UserEquipList
        If aryUserEquip Is Nothing Then Exit Sub

        m_cmbUUTU(iUnitNum).BeginUpdate()
        m_cmbUUTU(iUnitNum).Items.Clear()

        For iIx = 0 To aryUserEquip.Count - 1
            m_cmbUUTU(iUnitNum).Items.Add(aryUserEquip.Item(iIx))
        Next

        m_cmbUUTU(iUnitNum).EndUpdate()
    End Sub

    ''' <summary>
    ''' Clears the band combo before the null check, so a missing list leaves it empty rather than
    ''' stale.
    ''' </summary>
    Private Sub FillBandClassList(ByVal iUnitNum As Integer)
        Dim aryBandClass As ArrayList
        Dim iIx As Integer

        aryBandClass = m_objTestManager(iUnitNum).BandClassList
        m_cmbBCU(iUnitNum).Items.Clear()
        If aryBandClass Is Nothing Then Exit Sub

        m_cmbBCU(iUnitNum).BeginUpdate()

        For iIx = 0 To aryBandClass.Count - 1
            m_cmbBCU(iUnitNum).Items.Add(aryBandClass.Item(iIx))
        Next

        m_cmbBCU(iUnitNum).EndUpdate()
    End Sub

    ''' <summary>
    ''' Returns True when sValue falls inside one of the channel ranges, which are stored flat as
    ''' min, max pairs. For example, ranges 100, 200, 300, 400 and value 350 fail the first pair and
    ''' pass the second. On failure it can show the valid ranges. A value that CDbl cannot convert
    ''' goes to the Catch, which shows the message, and the function then returns False by default.
    ''' </summary>
    Private Function CheckChanRange(ByVal sValue As String, ByVal bDispMsg As Boolean, ByVal iUnitNum As Integer) As Boolean
        Dim sErrMsg As String
        Dim aryRanges As New ArrayList
        Dim i As Integer


        'Make sure value is within range
        'Might need to do additional processing because of unusual channel ranges.
        Try
            ' An empty value skips the range lookup, so an error message would list no ranges,
            ' since aryRanges is still the new empty list.
            If sValue <> "" Then

                aryRanges = m_objTestManager(iUnitNum).RFChanRanges(0)
                ' Steps by 2 so that i is a minimum and i + 1 its maximum; both ends are
                ' inclusive.
                For i = 0 To aryRanges.Count - 1 Step 2
                    If CDbl(sValue) >= CDbl(aryRanges(i)) And CDbl(sValue) <= CDbl(aryRanges(i + 1)) Then
                        Return True
                    End If
                Next
            End If

            If bDispMsg Then
                sErrMsg = String.Concat("The value: ", sValue, " is out of range.  The following ranges are valid:", ControlChars.CrLf)
                For i = 0 To aryRanges.Count - 1 Step 2
                    sErrMsg = String.Concat(sErrMsg, CStr(aryRanges(i)), " to ", CStr(aryRanges(i + 1)), ControlChars.CrLf)
                Next

                MsgBox(sErrMsg)
            End If

            CheckChanRange = False
        Catch exp As Exception
            MsgBox(exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Lists only the lower bound of each min, max pair; ranges 100, 200, 300, 400 give the items
    ''' "100" and "300". A stored channel therefore matches a combo entry only when it equals a
    ''' range start.
    ''' </summary>
    Private Sub ConvertChanRangeToCombo(ByVal cmbComboBox As ComboBox, ByVal iUnitNum As Integer)
        Dim aryRanges As New ArrayList
        Dim iChanNum As Integer

        aryRanges = m_objTestManager(iUnitNum).RFChanRanges(0)
        cmbComboBox.Items.Clear()
        For iChanNum = 0 To aryRanges.Count - 1 Step 2
            cmbComboBox.Items.Add(CStr(aryRanges(iChanNum)))
        Next

    End Sub

    ''' <summary>
    ''' Checks a typed carrier frequency against the ranges the API reports for ChanCarrierFreq. It
    ''' returns True on the first inclusive match and False for empty, non-numeric or out-of-range
    ''' input.
    ''' </summary>
    Private Function CheckFreqRange(ByVal sValue As String, ByVal bDispMsg As Boolean, ByVal iUnitNum As Integer) As Boolean
        Dim dblMins(), dblMaxs() As Double
        Dim dblCarrFreq As Double, sErrMsg As String
        Dim i As Integer

        If sValue <> "" Then
            'Make sure value is within range
            Try
                dblCarrFreq = CDbl(sValue)

            Catch exp As Exception
                ' A value that cannot be parsed is reported for this unit, and Exit Function
                ' returns the Boolean default, False.
                Utilities.MiroriaErrorMessage(iUnitNum, exp.Message, False, "", "")
                Exit Function
            End Try

            ' The min and max arrays are parallel: element i of each forms one range. They start
            ' as Nothing, so the check below catches a call that leaves them unset.
            MainMod.APIInterface.GetChannelParameterRanges("ChanCarrierFreq", 0, dblMins, dblMaxs, iUnitNum)
            If (dblMins Is Nothing) Or (dblMaxs Is Nothing) Then
                MsgBox("frmAdjustCarrier.CheckFreqRange: Internal error: API returned empty ranges.  Couldn't verify range of value.")
                Return False
            End If

            For i = 0 To dblMins.GetUpperBound(0)
                If CDbl(sValue) >= dblMins(i) And CDbl(sValue) <= dblMaxs(i) Then
                    Return True
                End If
            Next

            If bDispMsg Then

                sErrMsg = String.Concat("The value: ", sValue, " is out of range.  The following ranges are valid:", ControlChars.CrLf)

                For i = 0 To dblMins.GetUpperBound(0)
                    ' Range ends use the display format registered for ChanCarrierFreq, so the
                    ' message matches how the value is shown elsewhere.
                    sErrMsg = String.Concat(sErrMsg, dblMins(i).ToString(APIConst.GetFormatString("ChanCarrierFreq")), " to ", _
                    dblMaxs(i).ToString(APIConst.GetFormatString("ChanCarrierFreq")), ControlChars.CrLf)

                Next

                MsgBox(sErrMsg)
            End If
        End If
        Return False

    End Function

    ''' <summary>
    ''' Sets which of a unit's controls are enabled from its technology and the band/frequency radio
    ''' button. Technology 0 forces frequency mode. In band mode, the channel control is enabled
    ''' only once a real band class is chosen, and only the visible one of the channel text box and
    ''' combo is changed.
    ''' </summary>
    Private Sub optSelect(ByVal iUnitNum As Integer)

        If Not m_bSetEnable Then Exit Sub

        If (m_objTestManager(iUnitNum).Technology = 0) Then
            m_lblUUTU(iUnitNum).Enabled = False
            m_cmbUUTU(iUnitNum).Enabled = False
            m_optBandU(iUnitNum).Enabled = False
            m_lblBCU(iUnitNum).Enabled = False
            m_cmbBCU(iUnitNum).Enabled = False
            m_lblChanU(iUnitNum).Enabled = False
            m_cmbChanNumU(iUnitNum).Enabled = False
            m_txtChanNumU(iUnitNum).Enabled = False
            ' Checking the radio button here can raise its own event; m_bSetEnable is still True,
            ' so reentry depends on that handler.
            m_optFreqU(iUnitNum).Checked = True
            m_optFreqU(iUnitNum).Enabled = True
            m_lblFreqU(iUnitNum).Enabled = True
            m_txtCarrierFreqU(iUnitNum).Enabled = True
            m_lblFreqUnitsU(iUnitNum).Enabled = True

        Else
            m_lblUUTU(iUnitNum).Enabled = True
            m_cmbUUTU(iUnitNum).Enabled = True
            m_optBandU(iUnitNum).Enabled = True

            'Band Class setup
            If m_optBandU(iUnitNum).Checked Then
                m_lblFreqU(iUnitNum).Enabled = False
                m_txtCarrierFreqU(iUnitNum).Enabled = False
                m_lblFreqUnitsU(iUnitNum).Enabled = False
                m_lblBCU(iUnitNum).Enabled = True
                m_cmbBCU(iUnitNum).Enabled = True

                'Channel Number setup
                If m_cmbBCU(iUnitNum).Text <> "Unknown" And m_cmbBCU(iUnitNum).Text <> "" Then
                    m_lblChanU(iUnitNum).Enabled = True
                    If m_txtChanNumU(iUnitNum).Visible Then
                        m_txtChanNumU(iUnitNum).Enabled = True
                    Else
                        m_cmbChanNumU(iUnitNum).Enabled = True
                    End If
                Else
                    m_lblChanU(iUnitNum).Enabled = False
                    If m_txtChanNumU(iUnitNum).Visible Then
                        m_txtChanNumU(iUnitNum).Enabled = False
                    Else
                        m_cmbChanNumU(iUnitNum).Enabled = False
                    End If
                End If
            Else
                m_lblFreqU(iUnitNum).Enabled = True
                m_txtCarrierFreqU(iUnitNum).Enabled = True
                m_lblFreqUnitsU(iUnitNum).Enabled = True
                m_lblBCU(iUnitNum).Enabled = False
                m_cmbBCU(iUnitNum).Enabled = False
                m_lblChanU(iUnitNum).Enabled = False
                If m_txtChanNumU(iUnitNum).Visible Then
                    m_txtChanNumU(iUnitNum).Enabled = False
                Else
                    m_cmbChanNumU(iUnitNum).Enabled = False
                End If
            End If
        End If

    End Sub

    'The following functions are used to add "up-arrow" opening functionality to combo boxes.
    Private Sub cmbTechnology_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbTechnologyU1.KeyDown, cmbTechnologyU2.KeyDown, cmbTechnologyU3.KeyDown, cmbTechnologyU4.KeyDown
        ' Any key except Enter opens the drop-down, not only the up arrow.
        Dim iUnitNum As Integer

        Try
            Dim sCcbName As String = CType(sender, Control).Name
            ' Reads the digit after the first "U" in the control name: "cmbTechnologyU3" gives 3 -
            ' 1 = 2. Only one digit is read, so unit numbers above 9 would be cut.
            iUnitNum = CInt(sCcbName.Substring(sCcbName.IndexOf("U") + 1, 1)) - 1
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try


        If e.KeyCode <> Keys.Enter Then
            m_cmbTechnologyU(iUnitNum).DroppedDown = True
        End If
    End Sub

    Private Sub cmbTechnology_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTechnologyU1.SelectionChangeCommitted, cmbTechnologyU2.SelectionChangeCommitted, cmbTechnologyU3.SelectionChangeCommitted, cmbTechnologyU4.SelectionChangeCommitted
        Dim iUnitNum As Integer

        ' Ignores commits raised while the form is filling controls from code.
        If Not m_bSetEnable Then Exit Sub

        Try
            Dim sCcbName As String = CType(sender, Control).Name
            iUnitNum = CInt(sCcbName.Substring(sCcbName.IndexOf("U") + 1, 1)) - 1
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        ' The combo holds TechnologyList in order, so its index is stored directly; RefreshForm
        ' then rebuilds the dependent combos, and optSelect runs last because it reads their new
        ' state.
        m_objTestManager(iUnitNum).Technology = m_cmbTechnologyU(iUnitNum).SelectedIndex
        RefreshForm(iUnitNum)

        optSelect(iUnitNum)

    End Sub


    Private Sub cmbUUT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbUUTU1.KeyDown, cmbUUTU2.KeyDown, cmbUUTU3.KeyDown, cmbUUTU4.KeyDown
        Dim iUnitNum As Integer

        Try
            Dim sCcbName As String = CType(sender, Control).Name
            ' Searches for "TU" because the name "cmbUUTU1" has other U's before the digit: the
            ' first "U" is at position 3, and the character after it is another U, which CInt
            ' cannot convert.
            iUnitNum = CInt(sCcbName.Substring(sCcbName.IndexOf("TU") + 2, 1)) - 1
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try


        If e.KeyCode <> Keys.Enter Then
            m_cmbUUTU(iUnitNum).DroppedDown = True
        End If
    End Sub

    Private Sub cmbUUT_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUUTU1.SelectionChangeCommitted, cmbUUTU2.SelectionChangeCommitted, cmbUUTU3.SelectionChangeCommitted, cmbUUTU4.SelectionChangeCommitted
        Dim iUnitNum As Integer

        If Not m_bSetEnable Then Exit Sub

        Try
            Dim sCcbName As String = CType(sender, Control).Name
            iUnitNum = CInt(sCcbName.Substring(sCcbName.IndexOf("TU") + 2, 1)) - 1
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        ' Once a real entry is picked, the "Unknown" placeholder is removed; choosing "Unknown"
        ' itself stores nothing.
        If m_cmbUUTU(iUnitNum).Items(0).ToString() = "Unknown" And (m_cmbUUTU(iUnitNum).SelectedIndex <> 0) Then
            m_cmbUUTU(iUnitNum).Items.RemoveAt(0)
        End If
        If m_cmbUUTU(iUnitNum).SelectedItem.ToString() <> "Unknown" Then
            m_objTestManager(iUnitNum).UserEquip = m_cmbUUTU(iUnitNum).SelectedIndex
            RefreshForm(iUnitNum)
            optSelect(iUnitNum)
        End If


    End Sub

    Private Sub cmbBC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBCU1.KeyDown, cmbBCU2.KeyDown, cmbBCU3.KeyDown, cmbBCU4.KeyDown
        Dim iUnitNum As Integer

        Try
            Dim sCcbName As String = CType(sender, Control).Name
            ' In "cmbBCU2" the only U comes just before the digit, so this gives 2 - 1 = 1.
            iUnitNum = CInt(sCcbName.Substring(sCcbName.IndexOf("U") + 1, 1)) - 1
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try


        If e.KeyCode <> Keys.Enter Then
            m_cmbBCU(iUnitNum).DroppedDown = True
        End If

    End Sub

    Private Sub cmbBC_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBCU1.SelectionChangeCommitted, cmbBCU2.SelectionChangeCommitted, cmbBCU3.SelectionChangeCommitted, cmbBCU4.SelectionChangeCommitted
        Dim iUnitNum As Integer

        If Not m_bSetEnable Then Exit Sub

        Try
            Dim sCcbName As String = CType(sender, Control).Name
            iUnitNum = CInt(sCcbName.Substring(sCcbName.IndexOf("U") + 1, 1)) - 1
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try


        'Update Band Class combo. 
        If m_cmbBCU(iUnitNum).Items(0).ToString() = "Unknown" And (m_cmbBCU(iUnitNum).SelectedIndex <> 0) Then
            m_cmbBCU(iUnitNum).Items.RemoveAt(0)
        End If
        If m_cmbBCU(iUnitNum).SelectedItem.ToString() <> "Unknown" Then
            ' The same band index is written to both entries, so RefreshForm's unknown test
            ' (entries differ, or both are -1) no longer shows "Unknown".
            m_objTestManager(iUnitNum)(0) = m_cmbBCU(iUnitNum).SelectedIndex
            m_objTestManager(iUnitNum)(1) = m_cmbBCU(iUnitNum).SelectedIndex
            RefreshForm(iUnitNum)
            optSelect(iUnitNum)
        End If

    End Sub

#End Region

End Class
