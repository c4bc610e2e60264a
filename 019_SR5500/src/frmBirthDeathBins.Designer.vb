Partial Class frmBirthDeathBins
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpBDParameters As System.Windows.Forms.GroupBox
    Friend WithEvents grpNumBins As System.Windows.Forms.GroupBox
    Friend WithEvents txtNumBins As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents grpBDEnabPaths As System.Windows.Forms.GroupBox
    Friend WithEvents txtBDEnabPaths As System.Windows.Forms.Label
    Friend WithEvents grpStateDur As System.Windows.Forms.GroupBox
    Friend WithEvents txtBin18 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtStateDur As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents grpDelayBins As System.Windows.Forms.GroupBox
    Friend WithEvents grpDelayValues As System.Windows.Forms.GroupBox
    Friend WithEvents cmdBDWizard As System.Windows.Forms.Button
    Friend WithEvents cmdResetBins As System.Windows.Forms.Button
    Friend WithEvents txtBin1 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin3 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin4 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin5 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin6 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin7 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin8 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin19 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin16 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin15 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin54 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin14 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin13 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin12 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin11 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin10 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin9 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin24 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin23 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin22 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin20 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin21 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtBin32 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin31 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin30 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin29 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin28 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin27 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin26 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin25 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin40 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin39 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin38 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin37 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin36 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin35 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin34 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin33 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin48 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin47 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin46 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin45 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin44 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin43 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin42 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin41 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin56 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin55 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin53 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin52 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin51 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin50 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin49 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin64 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents txtBin63 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin62 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin61 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin60 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin59 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin58 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin57 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtBin2 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lblBins57to64 As System.Windows.Forms.Label
    Friend WithEvents lblBins49to56 As System.Windows.Forms.Label
    Friend WithEvents txtBin17 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lblBins41to48 As System.Windows.Forms.Label
    Friend WithEvents lblBins33to40 As System.Windows.Forms.Label
    Friend WithEvents lblBins25to32 As System.Windows.Forms.Label
    Friend WithEvents lblBins17to24 As System.Windows.Forms.Label
    Friend WithEvents lblBins9to16 As System.Windows.Forms.Label
    Friend WithEvents lblBins1to8 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpBDParameters = New System.Windows.Forms.GroupBox
        Me.cmdResetBins = New System.Windows.Forms.Button
        Me.cmdBDWizard = New System.Windows.Forms.Button
        Me.grpDelayValues = New System.Windows.Forms.GroupBox
        Me.txtBin64 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin63 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin62 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin61 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin60 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin59 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin58 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin57 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin56 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin55 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin54 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin53 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin52 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin51 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin50 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin49 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin48 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin47 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin46 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin45 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin44 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin43 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin42 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin41 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin40 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin39 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin38 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin37 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin36 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin35 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin34 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin33 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin32 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin31 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin30 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin29 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin28 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin27 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin26 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin25 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin24 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin23 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin22 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin21 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin20 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin19 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin18 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin17 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin16 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin15 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin14 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin13 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin12 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin11 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin10 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin9 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin8 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin7 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin6 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin5 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin4 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin3 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin2 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtBin1 = New TestKitCustomControlLib.TestKitTextBox
        Me.grpDelayBins = New System.Windows.Forms.GroupBox
        Me.lblBins57to64 = New System.Windows.Forms.Label
        Me.lblBins49to56 = New System.Windows.Forms.Label
        Me.lblBins41to48 = New System.Windows.Forms.Label
        Me.lblBins33to40 = New System.Windows.Forms.Label
        Me.lblBins25to32 = New System.Windows.Forms.Label
        Me.lblBins17to24 = New System.Windows.Forms.Label
        Me.lblBins9to16 = New System.Windows.Forms.Label
        Me.lblBins1to8 = New System.Windows.Forms.Label
        Me.grpStateDur = New System.Windows.Forms.GroupBox
        Me.txtStateDur = New TestKitCustomControlLib.TestKitTextBox
        Me.grpBDEnabPaths = New System.Windows.Forms.GroupBox
        Me.txtBDEnabPaths = New System.Windows.Forms.Label
        Me.grpNumBins = New System.Windows.Forms.GroupBox
        Me.txtNumBins = New TestKitCustomControlLib.TestKitTextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.grpBDParameters.SuspendLayout()
        Me.grpDelayValues.SuspendLayout()
        Me.grpDelayBins.SuspendLayout()
        Me.grpStateDur.SuspendLayout()
        Me.grpBDEnabPaths.SuspendLayout()
        Me.grpNumBins.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpBDParameters
        '
        Me.grpBDParameters.Controls.Add(Me.cmdResetBins)
        Me.grpBDParameters.Controls.Add(Me.cmdBDWizard)
        Me.grpBDParameters.Controls.Add(Me.grpDelayValues)
        Me.grpBDParameters.Controls.Add(Me.grpDelayBins)
        Me.grpBDParameters.Controls.Add(Me.grpStateDur)
        Me.grpBDParameters.Controls.Add(Me.grpBDEnabPaths)
        Me.grpBDParameters.Controls.Add(Me.grpNumBins)
        Me.grpBDParameters.Location = New System.Drawing.Point(8, 8)
        Me.grpBDParameters.Name = "grpBDParameters"
        Me.grpBDParameters.Size = New System.Drawing.Size(632, 368)
        Me.grpBDParameters.TabIndex = 0
        Me.grpBDParameters.TabStop = False
        Me.grpBDParameters.Text = "Birth Death Parameters"
        '
        'cmdResetBins
        '
        Me.cmdResetBins.Location = New System.Drawing.Point(472, 320)
        Me.cmdResetBins.Name = "cmdResetBins"
        Me.cmdResetBins.Size = New System.Drawing.Size(152, 32)
        Me.cmdResetBins.TabIndex = 6
        Me.cmdResetBins.Text = "&Reset Bins"
        '
        'cmdBDWizard
        '
        Me.cmdBDWizard.Location = New System.Drawing.Point(8, 320)
        Me.cmdBDWizard.Name = "cmdBDWizard"
        Me.cmdBDWizard.Size = New System.Drawing.Size(152, 32)
        Me.cmdBDWizard.TabIndex = 5
        Me.cmdBDWizard.Text = "Birth Death &Wizard"
        '
        'grpDelayValues
        '
        Me.grpDelayValues.Controls.Add(Me.txtBin64)
        Me.grpDelayValues.Controls.Add(Me.txtBin63)
        Me.grpDelayValues.Controls.Add(Me.txtBin62)
        Me.grpDelayValues.Controls.Add(Me.txtBin61)
        Me.grpDelayValues.Controls.Add(Me.txtBin60)
        Me.grpDelayValues.Controls.Add(Me.txtBin59)
        Me.grpDelayValues.Controls.Add(Me.txtBin58)
        Me.grpDelayValues.Controls.Add(Me.txtBin57)
        Me.grpDelayValues.Controls.Add(Me.txtBin56)
        Me.grpDelayValues.Controls.Add(Me.txtBin55)
        Me.grpDelayValues.Controls.Add(Me.txtBin54)
        Me.grpDelayValues.Controls.Add(Me.txtBin53)
        Me.grpDelayValues.Controls.Add(Me.txtBin52)
        Me.grpDelayValues.Controls.Add(Me.txtBin51)
        Me.grpDelayValues.Controls.Add(Me.txtBin50)
        Me.grpDelayValues.Controls.Add(Me.txtBin49)
        Me.grpDelayValues.Controls.Add(Me.txtBin48)
        Me.grpDelayValues.Controls.Add(Me.txtBin47)
        Me.grpDelayValues.Controls.Add(Me.txtBin46)
        Me.grpDelayValues.Controls.Add(Me.txtBin45)
        Me.grpDelayValues.Controls.Add(Me.txtBin44)
        Me.grpDelayValues.Controls.Add(Me.txtBin43)
        Me.grpDelayValues.Controls.Add(Me.txtBin42)
        Me.grpDelayValues.Controls.Add(Me.txtBin41)
        Me.grpDelayValues.Controls.Add(Me.txtBin40)
        Me.grpDelayValues.Controls.Add(Me.txtBin39)
        Me.grpDelayValues.Controls.Add(Me.txtBin38)
        Me.grpDelayValues.Controls.Add(Me.txtBin37)
        Me.grpDelayValues.Controls.Add(Me.txtBin36)
        Me.grpDelayValues.Controls.Add(Me.txtBin35)
        Me.grpDelayValues.Controls.Add(Me.txtBin34)
        Me.grpDelayValues.Controls.Add(Me.txtBin33)
        Me.grpDelayValues.Controls.Add(Me.txtBin32)
        Me.grpDelayValues.Controls.Add(Me.txtBin31)
        Me.grpDelayValues.Controls.Add(Me.txtBin30)
        Me.grpDelayValues.Controls.Add(Me.txtBin29)
        Me.grpDelayValues.Controls.Add(Me.txtBin28)
        Me.grpDelayValues.Controls.Add(Me.txtBin27)
        Me.grpDelayValues.Controls.Add(Me.txtBin26)
        Me.grpDelayValues.Controls.Add(Me.txtBin25)
        Me.grpDelayValues.Controls.Add(Me.txtBin24)
        Me.grpDelayValues.Controls.Add(Me.txtBin23)
        Me.grpDelayValues.Controls.Add(Me.txtBin22)
        Me.grpDelayValues.Controls.Add(Me.txtBin21)
        Me.grpDelayValues.Controls.Add(Me.txtBin20)
        Me.grpDelayValues.Controls.Add(Me.txtBin19)
        Me.grpDelayValues.Controls.Add(Me.txtBin18)
        Me.grpDelayValues.Controls.Add(Me.txtBin17)
        Me.grpDelayValues.Controls.Add(Me.txtBin16)
        Me.grpDelayValues.Controls.Add(Me.txtBin15)
        Me.grpDelayValues.Controls.Add(Me.txtBin14)
        Me.grpDelayValues.Controls.Add(Me.txtBin13)
        Me.grpDelayValues.Controls.Add(Me.txtBin12)
        Me.grpDelayValues.Controls.Add(Me.txtBin11)
        Me.grpDelayValues.Controls.Add(Me.txtBin10)
        Me.grpDelayValues.Controls.Add(Me.txtBin9)
        Me.grpDelayValues.Controls.Add(Me.txtBin8)
        Me.grpDelayValues.Controls.Add(Me.txtBin7)
        Me.grpDelayValues.Controls.Add(Me.txtBin6)
        Me.grpDelayValues.Controls.Add(Me.txtBin5)
        Me.grpDelayValues.Controls.Add(Me.txtBin4)
        Me.grpDelayValues.Controls.Add(Me.txtBin3)
        Me.grpDelayValues.Controls.Add(Me.txtBin2)
        Me.grpDelayValues.Controls.Add(Me.txtBin1)
        Me.grpDelayValues.Location = New System.Drawing.Point(96, 88)
        Me.grpDelayValues.Name = "grpDelayValues"
        Me.grpDelayValues.Size = New System.Drawing.Size(528, 224)
        Me.grpDelayValues.TabIndex = 4
        Me.grpDelayValues.TabStop = False
        Me.grpDelayValues.Text = "Delay &Values (us)"
        '
        'txtBin64
        '
        Me.txtBin64.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin64.Location = New System.Drawing.Point(456, 192)
        Me.txtBin64.MaxVals = Nothing
        Me.txtBin64.MinVals = Nothing
        Me.txtBin64.Name = "txtBin64"
        Me.txtBin64.ParmID = Nothing
        Me.txtBin64.ParmName = Nothing
        Me.txtBin64.Size = New System.Drawing.Size(60, 20)
        Me.txtBin64.TabIndex = 63
        Me.txtBin64.Text = ""
        '
        'txtBin63
        '
        Me.txtBin63.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin63.Location = New System.Drawing.Point(392, 192)
        Me.txtBin63.MaxVals = Nothing
        Me.txtBin63.MinVals = Nothing
        Me.txtBin63.Name = "txtBin63"
        Me.txtBin63.ParmID = Nothing
        Me.txtBin63.ParmName = Nothing
        Me.txtBin63.Size = New System.Drawing.Size(60, 20)
        Me.txtBin63.TabIndex = 62
        Me.txtBin63.Text = ""
        '
        'txtBin62
        '
        Me.txtBin62.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin62.Location = New System.Drawing.Point(328, 192)
        Me.txtBin62.MaxVals = Nothing
        Me.txtBin62.MinVals = Nothing
        Me.txtBin62.Name = "txtBin62"
        Me.txtBin62.ParmID = Nothing
        Me.txtBin62.ParmName = Nothing
        Me.txtBin62.Size = New System.Drawing.Size(60, 20)
        Me.txtBin62.TabIndex = 61
        Me.txtBin62.Text = ""
        '
        'txtBin61
        '
        Me.txtBin61.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin61.Location = New System.Drawing.Point(264, 192)
        Me.txtBin61.MaxVals = Nothing
        Me.txtBin61.MinVals = Nothing
        Me.txtBin61.Name = "txtBin61"
        Me.txtBin61.ParmID = Nothing
        Me.txtBin61.ParmName = Nothing
        Me.txtBin61.Size = New System.Drawing.Size(60, 20)
        Me.txtBin61.TabIndex = 60
        Me.txtBin61.Text = ""
        '
        'txtBin60
        '
        Me.txtBin60.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin60.Location = New System.Drawing.Point(200, 192)
        Me.txtBin60.MaxVals = Nothing
        Me.txtBin60.MinVals = Nothing
        Me.txtBin60.Name = "txtBin60"
        Me.txtBin60.ParmID = Nothing
        Me.txtBin60.ParmName = Nothing
        Me.txtBin60.Size = New System.Drawing.Size(60, 20)
        Me.txtBin60.TabIndex = 59
        Me.txtBin60.Text = ""
        '
        'txtBin59
        '
        Me.txtBin59.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin59.Location = New System.Drawing.Point(136, 192)
        Me.txtBin59.MaxVals = Nothing
        Me.txtBin59.MinVals = Nothing
        Me.txtBin59.Name = "txtBin59"
        Me.txtBin59.ParmID = Nothing
        Me.txtBin59.ParmName = Nothing
        Me.txtBin59.Size = New System.Drawing.Size(60, 20)
        Me.txtBin59.TabIndex = 58
        Me.txtBin59.Text = ""
        '
        'txtBin58
        '
        Me.txtBin58.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin58.Location = New System.Drawing.Point(72, 192)
        Me.txtBin58.MaxVals = Nothing
        Me.txtBin58.MinVals = Nothing
        Me.txtBin58.Name = "txtBin58"
        Me.txtBin58.ParmID = Nothing
        Me.txtBin58.ParmName = Nothing
        Me.txtBin58.Size = New System.Drawing.Size(60, 20)
        Me.txtBin58.TabIndex = 57
        Me.txtBin58.Text = ""
        '
        'txtBin57
        '
        Me.txtBin57.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin57.Location = New System.Drawing.Point(8, 192)
        Me.txtBin57.MaxVals = Nothing
        Me.txtBin57.MinVals = Nothing
        Me.txtBin57.Name = "txtBin57"
        Me.txtBin57.ParmID = Nothing
        Me.txtBin57.ParmName = Nothing
        Me.txtBin57.Size = New System.Drawing.Size(60, 20)
        Me.txtBin57.TabIndex = 56
        Me.txtBin57.Text = ""
        '
        'txtBin56
        '
        Me.txtBin56.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin56.Location = New System.Drawing.Point(456, 168)
        Me.txtBin56.MaxVals = Nothing
        Me.txtBin56.MinVals = Nothing
        Me.txtBin56.Name = "txtBin56"
        Me.txtBin56.ParmID = Nothing
        Me.txtBin56.ParmName = Nothing
        Me.txtBin56.Size = New System.Drawing.Size(60, 20)
        Me.txtBin56.TabIndex = 55
        Me.txtBin56.Text = ""
        '
        'txtBin55
        '
        Me.txtBin55.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin55.Location = New System.Drawing.Point(392, 168)
        Me.txtBin55.MaxVals = Nothing
        Me.txtBin55.MinVals = Nothing
        Me.txtBin55.Name = "txtBin55"
        Me.txtBin55.ParmID = Nothing
        Me.txtBin55.ParmName = Nothing
        Me.txtBin55.Size = New System.Drawing.Size(60, 20)
        Me.txtBin55.TabIndex = 54
        Me.txtBin55.Text = ""
        '
        'txtBin54
        '
        Me.txtBin54.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin54.Location = New System.Drawing.Point(328, 168)
        Me.txtBin54.MaxVals = Nothing
        Me.txtBin54.MinVals = Nothing
        Me.txtBin54.Name = "txtBin54"
        Me.txtBin54.ParmID = Nothing
        Me.txtBin54.ParmName = Nothing
        Me.txtBin54.Size = New System.Drawing.Size(60, 20)
        Me.txtBin54.TabIndex = 53
        Me.txtBin54.Text = ""
        '
        'txtBin53
        '
        Me.txtBin53.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin53.Location = New System.Drawing.Point(264, 168)
        Me.txtBin53.MaxVals = Nothing
        Me.txtBin53.MinVals = Nothing
        Me.txtBin53.Name = "txtBin53"
        Me.txtBin53.ParmID = Nothing
        Me.txtBin53.ParmName = Nothing
        Me.txtBin53.Size = New System.Drawing.Size(60, 20)
        Me.txtBin53.TabIndex = 52
        Me.txtBin53.Text = ""
        '
        'txtBin52
        '
        Me.txtBin52.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin52.Location = New System.Drawing.Point(200, 168)
        Me.txtBin52.MaxVals = Nothing
        Me.txtBin52.MinVals = Nothing
        Me.txtBin52.Name = "txtBin52"
        Me.txtBin52.ParmID = Nothing
        Me.txtBin52.ParmName = Nothing
        Me.txtBin52.Size = New System.Drawing.Size(60, 20)
        Me.txtBin52.TabIndex = 51
        Me.txtBin52.Text = ""
        '
        'txtBin51
        '
        Me.txtBin51.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin51.Location = New System.Drawing.Point(136, 168)
        Me.txtBin51.MaxVals = Nothing
        Me.txtBin51.MinVals = Nothing
        Me.txtBin51.Name = "txtBin51"
        Me.txtBin51.ParmID = Nothing
        Me.txtBin51.ParmName = Nothing
        Me.txtBin51.Size = New System.Drawing.Size(60, 20)
        Me.txtBin51.TabIndex = 50
        Me.txtBin51.Text = ""
        '
        'txtBin50
        '
        Me.txtBin50.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin50.Location = New System.Drawing.Point(72, 168)
        Me.txtBin50.MaxVals = Nothing
        Me.txtBin50.MinVals = Nothing
        Me.txtBin50.Name = "txtBin50"
        Me.txtBin50.ParmID = Nothing
        Me.txtBin50.ParmName = Nothing
        Me.txtBin50.Size = New System.Drawing.Size(60, 20)
        Me.txtBin50.TabIndex = 49
        Me.txtBin50.Text = ""
        '
        'txtBin49
        '
        Me.txtBin49.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin49.Location = New System.Drawing.Point(8, 168)
        Me.txtBin49.MaxVals = Nothing
        Me.txtBin49.MinVals = Nothing
        Me.txtBin49.Name = "txtBin49"
        Me.txtBin49.ParmID = Nothing
        Me.txtBin49.ParmName = Nothing
        Me.txtBin49.Size = New System.Drawing.Size(60, 20)
        Me.txtBin49.TabIndex = 48
        Me.txtBin49.Text = ""
        '
        'txtBin48
        '
        Me.txtBin48.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin48.Location = New System.Drawing.Point(456, 144)
        Me.txtBin48.MaxVals = Nothing
        Me.txtBin48.MinVals = Nothing
        Me.txtBin48.Name = "txtBin48"
        Me.txtBin48.ParmID = Nothing
        Me.txtBin48.ParmName = Nothing
        Me.txtBin48.Size = New System.Drawing.Size(60, 20)
        Me.txtBin48.TabIndex = 47
        Me.txtBin48.Text = ""
        '
        'txtBin47
        '
        Me.txtBin47.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin47.Location = New System.Drawing.Point(392, 144)
        Me.txtBin47.MaxVals = Nothing
        Me.txtBin47.MinVals = Nothing
        Me.txtBin47.Name = "txtBin47"
        Me.txtBin47.ParmID = Nothing
        Me.txtBin47.ParmName = Nothing
        Me.txtBin47.Size = New System.Drawing.Size(60, 20)
        Me.txtBin47.TabIndex = 46
        Me.txtBin47.Text = ""
        '
        'txtBin46
        '
        Me.txtBin46.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin46.Location = New System.Drawing.Point(328, 144)
        Me.txtBin46.MaxVals = Nothing
        Me.txtBin46.MinVals = Nothing
        Me.txtBin46.Name = "txtBin46"
        Me.txtBin46.ParmID = Nothing
        Me.txtBin46.ParmName = Nothing
        Me.txtBin46.Size = New System.Drawing.Size(60, 20)
        Me.txtBin46.TabIndex = 45
        Me.txtBin46.Text = ""
        '
        'txtBin45
        '
        Me.txtBin45.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin45.Location = New System.Drawing.Point(264, 144)
        Me.txtBin45.MaxVals = Nothing
        Me.txtBin45.MinVals = Nothing
        Me.txtBin45.Name = "txtBin45"
        Me.txtBin45.ParmID = Nothing
        Me.txtBin45.ParmName = Nothing
        Me.txtBin45.Size = New System.Drawing.Size(60, 20)
        Me.txtBin45.TabIndex = 44
        Me.txtBin45.Text = ""
        '
        'txtBin44
        '
        Me.txtBin44.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin44.Location = New System.Drawing.Point(200, 144)
        Me.txtBin44.MaxVals = Nothing
        Me.txtBin44.MinVals = Nothing
        Me.txtBin44.Name = "txtBin44"
        Me.txtBin44.ParmID = Nothing
        Me.txtBin44.ParmName = Nothing
        Me.txtBin44.Size = New System.Drawing.Size(60, 20)
        Me.txtBin44.TabIndex = 43
        Me.txtBin44.Text = ""
        '
        'txtBin43
        '
        Me.txtBin43.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin43.Location = New System.Drawing.Point(136, 144)
        Me.txtBin43.MaxVals = Nothing
        Me.txtBin43.MinVals = Nothing
        Me.txtBin43.Name = "txtBin43"
        Me.txtBin43.ParmID = Nothing
        Me.txtBin43.ParmName = Nothing
        Me.txtBin43.Size = New System.Drawing.Size(60, 20)
        Me.txtBin43.TabIndex = 42
        Me.txtBin43.Text = ""
        '
        'txtBin42
        '
        Me.txtBin42.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin42.Location = New System.Drawing.Point(72, 144)
        Me.txtBin42.MaxVals = Nothing
        Me.txtBin42.MinVals = Nothing
        Me.txtBin42.Name = "txtBin42"
        Me.txtBin42.ParmID = Nothing
        Me.txtBin42.ParmName = Nothing
        Me.txtBin42.Size = New System.Drawing.Size(60, 20)
        Me.txtBin42.TabIndex = 41
        Me.txtBin42.Text = ""
        '
        'txtBin41
        '
        Me.txtBin41.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin41.Location = New System.Drawing.Point(8, 144)
        Me.txtBin41.MaxVals = Nothing
        Me.txtBin41.MinVals = Nothing
        Me.txtBin41.Name = "txtBin41"
        Me.txtBin41.ParmID = Nothing
        Me.txtBin41.ParmName = Nothing
        Me.txtBin41.Size = New System.Drawing.Size(60, 20)
        Me.txtBin41.TabIndex = 40
        Me.txtBin41.Text = ""
        '
        'txtBin40
        '
        Me.txtBin40.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin40.Location = New System.Drawing.Point(456, 120)
        Me.txtBin40.MaxVals = Nothing
        Me.txtBin40.MinVals = Nothing
        Me.txtBin40.Name = "txtBin40"
        Me.txtBin40.ParmID = Nothing
        Me.txtBin40.ParmName = Nothing
        Me.txtBin40.Size = New System.Drawing.Size(60, 20)
        Me.txtBin40.TabIndex = 39
        Me.txtBin40.Text = ""
        '
        'txtBin39
        '
        Me.txtBin39.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin39.Location = New System.Drawing.Point(392, 120)
        Me.txtBin39.MaxVals = Nothing
        Me.txtBin39.MinVals = Nothing
        Me.txtBin39.Name = "txtBin39"
        Me.txtBin39.ParmID = Nothing
        Me.txtBin39.ParmName = Nothing
        Me.txtBin39.Size = New System.Drawing.Size(60, 20)
        Me.txtBin39.TabIndex = 38
        Me.txtBin39.Text = ""
        '
        'txtBin38
        '
        Me.txtBin38.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin38.Location = New System.Drawing.Point(328, 120)
        Me.txtBin38.MaxVals = Nothing
        Me.txtBin38.MinVals = Nothing
        Me.txtBin38.Name = "txtBin38"
        Me.txtBin38.ParmID = Nothing
        Me.txtBin38.ParmName = Nothing
        Me.txtBin38.Size = New System.Drawing.Size(60, 20)
        Me.txtBin38.TabIndex = 37
        Me.txtBin38.Text = ""
        '
        'txtBin37
        '
        Me.txtBin37.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin37.Location = New System.Drawing.Point(264, 120)
        Me.txtBin37.MaxVals = Nothing
        Me.txtBin37.MinVals = Nothing
        Me.txtBin37.Name = "txtBin37"
        Me.txtBin37.ParmID = Nothing
        Me.txtBin37.ParmName = Nothing
        Me.txtBin37.Size = New System.Drawing.Size(60, 20)
        Me.txtBin37.TabIndex = 36
        Me.txtBin37.Text = ""
        '
        'txtBin36
        '
        Me.txtBin36.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin36.Location = New System.Drawing.Point(200, 120)
        Me.txtBin36.MaxVals = Nothing
        Me.txtBin36.MinVals = Nothing
        Me.txtBin36.Name = "txtBin36"
        Me.txtBin36.ParmID = Nothing
        Me.txtBin36.ParmName = Nothing
        Me.txtBin36.Size = New System.Drawing.Size(60, 20)
        Me.txtBin36.TabIndex = 35
        Me.txtBin36.Text = ""
        '
        'txtBin35
        '
        Me.txtBin35.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin35.Location = New System.Drawing.Point(136, 120)
        Me.txtBin35.MaxVals = Nothing
        Me.txtBin35.MinVals = Nothing
        Me.txtBin35.Name = "txtBin35"
        Me.txtBin35.ParmID = Nothing
        Me.txtBin35.ParmName = Nothing
        Me.txtBin35.Size = New System.Drawing.Size(60, 20)
        Me.txtBin35.TabIndex = 34
        Me.txtBin35.Text = ""
        '
        'txtBin34
        '
        Me.txtBin34.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin34.Location = New System.Drawing.Point(72, 120)
        Me.txtBin34.MaxVals = Nothing
        Me.txtBin34.MinVals = Nothing
        Me.txtBin34.Name = "txtBin34"
        Me.txtBin34.ParmID = Nothing
        Me.txtBin34.ParmName = Nothing
        Me.txtBin34.Size = New System.Drawing.Size(60, 20)
        Me.txtBin34.TabIndex = 33
        Me.txtBin34.Text = ""
        '
        'txtBin33
        '
        Me.txtBin33.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin33.Location = New System.Drawing.Point(8, 120)
        Me.txtBin33.MaxVals = Nothing
        Me.txtBin33.MinVals = Nothing
        Me.txtBin33.Name = "txtBin33"
        Me.txtBin33.ParmID = Nothing
        Me.txtBin33.ParmName = Nothing
        Me.txtBin33.Size = New System.Drawing.Size(60, 20)
        Me.txtBin33.TabIndex = 32
        Me.txtBin33.Text = ""
        '
        'txtBin32
        '
        Me.txtBin32.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin32.Location = New System.Drawing.Point(456, 96)
        Me.txtBin32.MaxVals = Nothing
        Me.txtBin32.MinVals = Nothing
        Me.txtBin32.Name = "txtBin32"
        Me.txtBin32.ParmID = Nothing
        Me.txtBin32.ParmName = Nothing
        Me.txtBin32.Size = New System.Drawing.Size(60, 20)
        Me.txtBin32.TabIndex = 31
        Me.txtBin32.Text = ""
        '
        'txtBin31
        '
        Me.txtBin31.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin31.Location = New System.Drawing.Point(392, 96)
        Me.txtBin31.MaxVals = Nothing
        Me.txtBin31.MinVals = Nothing
        Me.txtBin31.Name = "txtBin31"
        Me.txtBin31.ParmID = Nothing
        Me.txtBin31.ParmName = Nothing
        Me.txtBin31.Size = New System.Drawing.Size(60, 20)
        Me.txtBin31.TabIndex = 30
        Me.txtBin31.Text = ""
        '
        'txtBin30
        '
        Me.txtBin30.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin30.Location = New System.Drawing.Point(328, 96)
        Me.txtBin30.MaxVals = Nothing
        Me.txtBin30.MinVals = Nothing
        Me.txtBin30.Name = "txtBin30"
        Me.txtBin30.ParmID = Nothing
        Me.txtBin30.ParmName = Nothing
        Me.txtBin30.Size = New System.Drawing.Size(60, 20)
        Me.txtBin30.TabIndex = 29
        Me.txtBin30.Text = ""
        '
        'txtBin29
        '
        Me.txtBin29.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin29.Location = New System.Drawing.Point(264, 96)
        Me.txtBin29.MaxVals = Nothing
        Me.txtBin29.MinVals = Nothing
        Me.txtBin29.Name = "txtBin29"
        Me.txtBin29.ParmID = Nothing
        Me.txtBin29.ParmName = Nothing
        Me.txtBin29.Size = New System.Drawing.Size(60, 20)
        Me.txtBin29.TabIndex = 28
        Me.txtBin29.Text = ""
        '
        'txtBin28
        '
        Me.txtBin28.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin28.Location = New System.Drawing.Point(200, 96)
        Me.txtBin28.MaxVals = Nothing
        Me.txtBin28.MinVals = Nothing
        Me.txtBin28.Name = "txtBin28"
        Me.txtBin28.ParmID = Nothing
        Me.txtBin28.ParmName = Nothing
        Me.txtBin28.Size = New System.Drawing.Size(60, 20)
        Me.txtBin28.TabIndex = 27
        Me.txtBin28.Text = ""
        '
        'txtBin27
        '
        Me.txtBin27.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin27.Location = New System.Drawing.Point(136, 96)
        Me.txtBin27.MaxVals = Nothing
        Me.txtBin27.MinVals = Nothing
        Me.txtBin27.Name = "txtBin27"
        Me.txtBin27.ParmID = Nothing
        Me.txtBin27.ParmName = Nothing
        Me.txtBin27.Size = New System.Drawing.Size(60, 20)
        Me.txtBin27.TabIndex = 26
        Me.txtBin27.Text = ""
        '
        'txtBin26
        '
        Me.txtBin26.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin26.Location = New System.Drawing.Point(72, 96)
        Me.txtBin26.MaxVals = Nothing
        Me.txtBin26.MinVals = Nothing
        Me.txtBin26.Name = "txtBin26"
        Me.txtBin26.ParmID = Nothing
        Me.txtBin26.ParmName = Nothing
        Me.txtBin26.Size = New System.Drawing.Size(60, 20)
        Me.txtBin26.TabIndex = 25
        Me.txtBin26.Text = ""
        '
        'txtBin25
        '
        Me.txtBin25.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin25.Location = New System.Drawing.Point(8, 96)
        Me.txtBin25.MaxVals = Nothing
        Me.txtBin25.MinVals = Nothing
        Me.txtBin25.Name = "txtBin25"
        Me.txtBin25.ParmID = Nothing
        Me.txtBin25.ParmName = Nothing
        Me.txtBin25.Size = New System.Drawing.Size(60, 20)
        Me.txtBin25.TabIndex = 24
        Me.txtBin25.Text = ""
        '
        'txtBin24
        '
        Me.txtBin24.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin24.Location = New System.Drawing.Point(456, 72)
        Me.txtBin24.MaxVals = Nothing
        Me.txtBin24.MinVals = Nothing
        Me.txtBin24.Name = "txtBin24"
        Me.txtBin24.ParmID = Nothing
        Me.txtBin24.ParmName = Nothing
        Me.txtBin24.Size = New System.Drawing.Size(60, 20)
        Me.txtBin24.TabIndex = 23
        Me.txtBin24.Text = ""
        '
        'txtBin23
        '
        Me.txtBin23.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin23.Location = New System.Drawing.Point(392, 72)
        Me.txtBin23.MaxVals = Nothing
        Me.txtBin23.MinVals = Nothing
        Me.txtBin23.Name = "txtBin23"
        Me.txtBin23.ParmID = Nothing
        Me.txtBin23.ParmName = Nothing
        Me.txtBin23.Size = New System.Drawing.Size(60, 20)
        Me.txtBin23.TabIndex = 22
        Me.txtBin23.Text = ""
        '
        'txtBin22
        '
        Me.txtBin22.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin22.Location = New System.Drawing.Point(328, 72)
        Me.txtBin22.MaxVals = Nothing
        Me.txtBin22.MinVals = Nothing
        Me.txtBin22.Name = "txtBin22"
        Me.txtBin22.ParmID = Nothing
        Me.txtBin22.ParmName = Nothing
        Me.txtBin22.Size = New System.Drawing.Size(60, 20)
        Me.txtBin22.TabIndex = 21
        Me.txtBin22.Text = ""
        '
        'txtBin21
        '
        Me.txtBin21.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin21.Location = New System.Drawing.Point(264, 72)
        Me.txtBin21.MaxVals = Nothing
        Me.txtBin21.MinVals = Nothing
        Me.txtBin21.Name = "txtBin21"
        Me.txtBin21.ParmID = Nothing
        Me.txtBin21.ParmName = Nothing
        Me.txtBin21.Size = New System.Drawing.Size(60, 20)
        Me.txtBin21.TabIndex = 20
        Me.txtBin21.Text = ""
        '
        'txtBin20
        '
        Me.txtBin20.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin20.Location = New System.Drawing.Point(200, 72)
        Me.txtBin20.MaxVals = Nothing
        Me.txtBin20.MinVals = Nothing
        Me.txtBin20.Name = "txtBin20"
        Me.txtBin20.ParmID = Nothing
        Me.txtBin20.ParmName = Nothing
        Me.txtBin20.Size = New System.Drawing.Size(60, 20)
        Me.txtBin20.TabIndex = 19
        Me.txtBin20.Text = ""
        '
        'txtBin19
        '
        Me.txtBin19.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin19.Location = New System.Drawing.Point(136, 72)
        Me.txtBin19.MaxVals = Nothing
        Me.txtBin19.MinVals = Nothing
        Me.txtBin19.Name = "txtBin19"
        Me.txtBin19.ParmID = Nothing
        Me.txtBin19.ParmName = Nothing
        Me.txtBin19.Size = New System.Drawing.Size(60, 20)
        Me.txtBin19.TabIndex = 18
        Me.txtBin19.Text = ""
        '
        'txtBin18
        '
        Me.txtBin18.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin18.Location = New System.Drawing.Point(72, 72)
        Me.txtBin18.MaxVals = Nothing
        Me.txtBin18.MinVals = Nothing
        Me.txtBin18.Name = "txtBin18"
        Me.txtBin18.ParmID = Nothing
        Me.txtBin18.ParmName = Nothing
        Me.txtBin18.Size = New System.Drawing.Size(60, 20)
        Me.txtBin18.TabIndex = 17
        Me.txtBin18.Text = ""
        '
        'txtBin17
        '
        Me.txtBin17.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin17.Location = New System.Drawing.Point(8, 72)
        Me.txtBin17.MaxVals = Nothing
        Me.txtBin17.MinVals = Nothing
        Me.txtBin17.Name = "txtBin17"
        Me.txtBin17.ParmID = Nothing
        Me.txtBin17.ParmName = Nothing
        Me.txtBin17.Size = New System.Drawing.Size(60, 20)
        Me.txtBin17.TabIndex = 16
        Me.txtBin17.Text = ""
        '
        'txtBin16
        '
        Me.txtBin16.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin16.Location = New System.Drawing.Point(456, 48)
        Me.txtBin16.MaxVals = Nothing
        Me.txtBin16.MinVals = Nothing
        Me.txtBin16.Name = "txtBin16"
        Me.txtBin16.ParmID = Nothing
        Me.txtBin16.ParmName = Nothing
        Me.txtBin16.Size = New System.Drawing.Size(60, 20)
        Me.txtBin16.TabIndex = 15
        Me.txtBin16.Text = ""
        '
        'txtBin15
        '
        Me.txtBin15.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin15.Location = New System.Drawing.Point(392, 48)
        Me.txtBin15.MaxVals = Nothing
        Me.txtBin15.MinVals = Nothing
        Me.txtBin15.Name = "txtBin15"
        Me.txtBin15.ParmID = Nothing
        Me.txtBin15.ParmName = Nothing
        Me.txtBin15.Size = New System.Drawing.Size(60, 20)
        Me.txtBin15.TabIndex = 14
        Me.txtBin15.Text = ""
        '
        'txtBin14
        '
        Me.txtBin14.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin14.Location = New System.Drawing.Point(328, 48)
        Me.txtBin14.MaxVals = Nothing
        Me.txtBin14.MinVals = Nothing
        Me.txtBin14.Name = "txtBin14"
        Me.txtBin14.ParmID = Nothing
        Me.txtBin14.ParmName = Nothing
        Me.txtBin14.Size = New System.Drawing.Size(60, 20)
        Me.txtBin14.TabIndex = 13
        Me.txtBin14.Text = ""
        '
        'txtBin13
        '
        Me.txtBin13.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin13.Location = New System.Drawing.Point(264, 48)
        Me.txtBin13.MaxVals = Nothing
        Me.txtBin13.MinVals = Nothing
        Me.txtBin13.Name = "txtBin13"
        Me.txtBin13.ParmID = Nothing
        Me.txtBin13.ParmName = Nothing
        Me.txtBin13.Size = New System.Drawing.Size(60, 20)
        Me.txtBin13.TabIndex = 12
        Me.txtBin13.Text = ""
        '
        'txtBin12
        '
        Me.txtBin12.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin12.Location = New System.Drawing.Point(200, 48)
        Me.txtBin12.MaxVals = Nothing
        Me.txtBin12.MinVals = Nothing
        Me.txtBin12.Name = "txtBin12"
        Me.txtBin12.ParmID = Nothing
        Me.txtBin12.ParmName = Nothing
        Me.txtBin12.Size = New System.Drawing.Size(60, 20)
        Me.txtBin12.TabIndex = 11
        Me.txtBin12.Text = ""
        '
        'txtBin11
        '
        Me.txtBin11.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin11.Location = New System.Drawing.Point(136, 48)
        Me.txtBin11.MaxVals = Nothing
        Me.txtBin11.MinVals = Nothing
        Me.txtBin11.Name = "txtBin11"
        Me.txtBin11.ParmID = Nothing
        Me.txtBin11.ParmName = Nothing
        Me.txtBin11.Size = New System.Drawing.Size(60, 20)
        Me.txtBin11.TabIndex = 10
        Me.txtBin11.Text = ""
        '
        'txtBin10
        '
        Me.txtBin10.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin10.Location = New System.Drawing.Point(72, 48)
        Me.txtBin10.MaxVals = Nothing
        Me.txtBin10.MinVals = Nothing
        Me.txtBin10.Name = "txtBin10"
        Me.txtBin10.ParmID = Nothing
        Me.txtBin10.ParmName = Nothing
        Me.txtBin10.Size = New System.Drawing.Size(60, 20)
        Me.txtBin10.TabIndex = 9
        Me.txtBin10.Text = ""
        '
        'txtBin9
        '
        Me.txtBin9.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin9.Location = New System.Drawing.Point(8, 48)
        Me.txtBin9.MaxVals = Nothing
        Me.txtBin9.MinVals = Nothing
        Me.txtBin9.Name = "txtBin9"
        Me.txtBin9.ParmID = Nothing
        Me.txtBin9.ParmName = Nothing
        Me.txtBin9.Size = New System.Drawing.Size(60, 20)
        Me.txtBin9.TabIndex = 8
        Me.txtBin9.Text = ""
        '
        'txtBin8
        '
        Me.txtBin8.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin8.Location = New System.Drawing.Point(456, 24)
        Me.txtBin8.MaxVals = Nothing
        Me.txtBin8.MinVals = Nothing
        Me.txtBin8.Name = "txtBin8"
        Me.txtBin8.ParmID = Nothing
        Me.txtBin8.ParmName = Nothing
        Me.txtBin8.Size = New System.Drawing.Size(60, 20)
        Me.txtBin8.TabIndex = 7
        Me.txtBin8.Text = ""
        '
        'txtBin7
        '
        Me.txtBin7.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin7.Location = New System.Drawing.Point(392, 24)
        Me.txtBin7.MaxVals = Nothing
        Me.txtBin7.MinVals = Nothing
        Me.txtBin7.Name = "txtBin7"
        Me.txtBin7.ParmID = Nothing
        Me.txtBin7.ParmName = Nothing
        Me.txtBin7.Size = New System.Drawing.Size(60, 20)
        Me.txtBin7.TabIndex = 6
        Me.txtBin7.Text = ""
        '
        'txtBin6
        '
        Me.txtBin6.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin6.Location = New System.Drawing.Point(328, 24)
        Me.txtBin6.MaxVals = Nothing
        Me.txtBin6.MinVals = Nothing
        Me.txtBin6.Name = "txtBin6"
        Me.txtBin6.ParmID = Nothing
        Me.txtBin6.ParmName = Nothing
        Me.txtBin6.Size = New System.Drawing.Size(60, 20)
        Me.txtBin6.TabIndex = 5
        Me.txtBin6.Text = ""
        '
        'txtBin5
        '
        Me.txtBin5.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin5.Location = New System.Drawing.Point(264, 24)
        Me.txtBin5.MaxVals = Nothing
        Me.txtBin5.MinVals = Nothing
        Me.txtBin5.Name = "txtBin5"
        Me.txtBin5.ParmID = Nothing
        Me.txtBin5.ParmName = Nothing
        Me.txtBin5.Size = New System.Drawing.Size(60, 20)
        Me.txtBin5.TabIndex = 4
        Me.txtBin5.Text = ""
        '
        'txtBin4
        '
        Me.txtBin4.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin4.Location = New System.Drawing.Point(200, 24)
        Me.txtBin4.MaxVals = Nothing
        Me.txtBin4.MinVals = Nothing
        Me.txtBin4.Name = "txtBin4"
        Me.txtBin4.ParmID = Nothing
        Me.txtBin4.ParmName = Nothing
        Me.txtBin4.Size = New System.Drawing.Size(60, 20)
        Me.txtBin4.TabIndex = 3
        Me.txtBin4.Text = ""
        '
        'txtBin3
        '
        Me.txtBin3.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin3.Location = New System.Drawing.Point(136, 24)
        Me.txtBin3.MaxVals = Nothing
        Me.txtBin3.MinVals = Nothing
        Me.txtBin3.Name = "txtBin3"
        Me.txtBin3.ParmID = Nothing
        Me.txtBin3.ParmName = Nothing
        Me.txtBin3.Size = New System.Drawing.Size(60, 20)
        Me.txtBin3.TabIndex = 2
        Me.txtBin3.Text = ""
        '
        'txtBin2
        '
        Me.txtBin2.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin2.Location = New System.Drawing.Point(72, 24)
        Me.txtBin2.MaxVals = Nothing
        Me.txtBin2.MinVals = Nothing
        Me.txtBin2.Name = "txtBin2"
        Me.txtBin2.ParmID = Nothing
        Me.txtBin2.ParmName = Nothing
        Me.txtBin2.Size = New System.Drawing.Size(60, 20)
        Me.txtBin2.TabIndex = 1
        Me.txtBin2.Text = ""
        '
        'txtBin1
        '
        Me.txtBin1.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtBin1.Location = New System.Drawing.Point(8, 24)
        Me.txtBin1.MaxVals = Nothing
        Me.txtBin1.MinVals = Nothing
        Me.txtBin1.Name = "txtBin1"
        Me.txtBin1.ParmID = Nothing
        Me.txtBin1.ParmName = Nothing
        Me.txtBin1.Size = New System.Drawing.Size(60, 20)
        Me.txtBin1.TabIndex = 0
        Me.txtBin1.Text = ""
        '
        'grpDelayBins
        '
        Me.grpDelayBins.Controls.Add(Me.lblBins57to64)
        Me.grpDelayBins.Controls.Add(Me.lblBins49to56)
        Me.grpDelayBins.Controls.Add(Me.lblBins41to48)
        Me.grpDelayBins.Controls.Add(Me.lblBins33to40)
        Me.grpDelayBins.Controls.Add(Me.lblBins25to32)
        Me.grpDelayBins.Controls.Add(Me.lblBins17to24)
        Me.grpDelayBins.Controls.Add(Me.lblBins9to16)
        Me.grpDelayBins.Controls.Add(Me.lblBins1to8)
        Me.grpDelayBins.Location = New System.Drawing.Point(8, 88)
        Me.grpDelayBins.Name = "grpDelayBins"
        Me.grpDelayBins.Size = New System.Drawing.Size(88, 224)
        Me.grpDelayBins.TabIndex = 3
        Me.grpDelayBins.TabStop = False
        Me.grpDelayBins.Text = "Delay Bins"
        '
        'lblBins57to64
        '
        Me.lblBins57to64.Location = New System.Drawing.Point(8, 192)
        Me.lblBins57to64.Name = "lblBins57to64"
        Me.lblBins57to64.Size = New System.Drawing.Size(72, 20)
        Me.lblBins57to64.TabIndex = 7
        Me.lblBins57to64.Text = "Bins 57-64"
        Me.lblBins57to64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBins49to56
        '
        Me.lblBins49to56.Location = New System.Drawing.Point(8, 168)
        Me.lblBins49to56.Name = "lblBins49to56"
        Me.lblBins49to56.Size = New System.Drawing.Size(72, 20)
        Me.lblBins49to56.TabIndex = 6
        Me.lblBins49to56.Text = "Bins 49-56"
        Me.lblBins49to56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBins41to48
        '
        Me.lblBins41to48.Location = New System.Drawing.Point(8, 144)
        Me.lblBins41to48.Name = "lblBins41to48"
        Me.lblBins41to48.Size = New System.Drawing.Size(72, 20)
        Me.lblBins41to48.TabIndex = 5
        Me.lblBins41to48.Text = "Bins 41-48"
        Me.lblBins41to48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBins33to40
        '
        Me.lblBins33to40.Location = New System.Drawing.Point(8, 120)
        Me.lblBins33to40.Name = "lblBins33to40"
        Me.lblBins33to40.Size = New System.Drawing.Size(72, 20)
        Me.lblBins33to40.TabIndex = 4
        Me.lblBins33to40.Text = "Bins 33-40"
        Me.lblBins33to40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBins25to32
        '
        Me.lblBins25to32.Location = New System.Drawing.Point(8, 96)
        Me.lblBins25to32.Name = "lblBins25to32"
        Me.lblBins25to32.Size = New System.Drawing.Size(72, 20)
        Me.lblBins25to32.TabIndex = 3
        Me.lblBins25to32.Text = "Bins 25-32"
        Me.lblBins25to32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBins17to24
        '
        Me.lblBins17to24.Location = New System.Drawing.Point(8, 72)
        Me.lblBins17to24.Name = "lblBins17to24"
        Me.lblBins17to24.Size = New System.Drawing.Size(72, 20)
        Me.lblBins17to24.TabIndex = 2
        Me.lblBins17to24.Text = "Bins 17-24"
        Me.lblBins17to24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBins9to16
        '
        Me.lblBins9to16.Location = New System.Drawing.Point(8, 48)
        Me.lblBins9to16.Name = "lblBins9to16"
        Me.lblBins9to16.Size = New System.Drawing.Size(72, 20)
        Me.lblBins9to16.TabIndex = 1
        Me.lblBins9to16.Text = "Bins 9-16"
        Me.lblBins9to16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBins1to8
        '
        Me.lblBins1to8.Location = New System.Drawing.Point(8, 24)
        Me.lblBins1to8.Name = "lblBins1to8"
        Me.lblBins1to8.Size = New System.Drawing.Size(72, 20)
        Me.lblBins1to8.TabIndex = 0
        Me.lblBins1to8.Text = "Bins 1-8"
        Me.lblBins1to8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpStateDur
        '
        Me.grpStateDur.Controls.Add(Me.txtStateDur)
        Me.grpStateDur.Location = New System.Drawing.Point(464, 24)
        Me.grpStateDur.Name = "grpStateDur"
        Me.grpStateDur.Size = New System.Drawing.Size(160, 56)
        Me.grpStateDur.TabIndex = 2
        Me.grpStateDur.TabStop = False
        Me.grpStateDur.Text = "State &Duration (sec)"
        '
        'txtStateDur
        '
        Me.txtStateDur.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtStateDur.Location = New System.Drawing.Point(24, 24)
        Me.txtStateDur.MaxVals = Nothing
        Me.txtStateDur.MinVals = Nothing
        Me.txtStateDur.Name = "txtStateDur"
        Me.txtStateDur.ParmID = Nothing
        Me.txtStateDur.ParmName = Nothing
        Me.txtStateDur.Size = New System.Drawing.Size(96, 20)
        Me.txtStateDur.TabIndex = 0
        Me.txtStateDur.Text = "TestKitTextBox2"
        '
        'grpBDEnabPaths
        '
        Me.grpBDEnabPaths.Controls.Add(Me.txtBDEnabPaths)
        Me.grpBDEnabPaths.Location = New System.Drawing.Point(168, 24)
        Me.grpBDEnabPaths.Name = "grpBDEnabPaths"
        Me.grpBDEnabPaths.Size = New System.Drawing.Size(288, 56)
        Me.grpBDEnabPaths.TabIndex = 1
        Me.grpBDEnabPaths.TabStop = False
        Me.grpBDEnabPaths.Text = "Birth Death Enabled Paths"
        '
        'txtBDEnabPaths
        '
        Me.txtBDEnabPaths.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.txtBDEnabPaths.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBDEnabPaths.Location = New System.Drawing.Point(8, 24)
        Me.txtBDEnabPaths.Name = "txtBDEnabPaths"
        Me.txtBDEnabPaths.Size = New System.Drawing.Size(272, 20)
        Me.txtBDEnabPaths.TabIndex = 0
        Me.txtBDEnabPaths.Text = "1->2->5->7"
        Me.txtBDEnabPaths.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpNumBins
        '
        Me.grpNumBins.Controls.Add(Me.txtNumBins)
        Me.grpNumBins.Location = New System.Drawing.Point(8, 24)
        Me.grpNumBins.Name = "grpNumBins"
        Me.grpNumBins.Size = New System.Drawing.Size(152, 56)
        Me.grpNumBins.TabIndex = 0
        Me.grpNumBins.TabStop = False
        Me.grpNumBins.Text = "Number of &Bins"
        '
        'txtNumBins
        '
        Me.txtNumBins.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.StringInput
        Me.txtNumBins.Location = New System.Drawing.Point(24, 24)
        Me.txtNumBins.MaxVals = Nothing
        Me.txtNumBins.MinVals = Nothing
        Me.txtNumBins.Name = "txtNumBins"
        Me.txtNumBins.ParmID = Nothing
        Me.txtNumBins.ParmName = Nothing
        Me.txtNumBins.Size = New System.Drawing.Size(88, 20)
        Me.txtNumBins.TabIndex = 0
        Me.txtNumBins.Text = "TestKitTextBox1"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(472, 384)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 32)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(560, 384)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 32)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmBirthDeathBins
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(650, 424)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.grpBDParameters)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBirthDeathBins"
        Me.Text = "Birth Death Settings"
        Me.grpBDParameters.ResumeLayout(False)
        Me.grpDelayValues.ResumeLayout(False)
        Me.grpDelayBins.ResumeLayout(False)
        Me.grpStateDur.ResumeLayout(False)
        Me.grpBDEnabPaths.ResumeLayout(False)
        Me.grpNumBins.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
