Partial Class frmRTTread
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnStartLoop As System.Windows.Forms.Button
    Friend WithEvents lblLoopNum As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAbbotRT As System.Windows.Forms.Button
    Friend WithEvents txtbcNumOfLoops As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents chbEnableSleepRestartRT As System.Windows.Forms.CheckBox
    Friend WithEvents chbEnableSleepAbortRT As System.Windows.Forms.CheckBox
    Friend WithEvents chbIgnorAbortRestartRT As System.Windows.Forms.CheckBox
    Friend WithEvents btnRestartRT As System.Windows.Forms.Button
    Friend WithEvents grpbRTThread As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnPDPOn As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnPDPOff As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnCPROn As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnCPROff As System.Windows.Forms.RadioButton
    Friend WithEvents chbIgnorAbortRestartRTAPI As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chbIgnorParamDownload As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnEnableDownloadParam As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnDisableDownloadParam As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents chbelapsTime As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnClose = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblLoopNum = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtbcNumOfLoops = New TestKitCustomControlLib.TestKitTextBox
        Me.btnStartLoop = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnAbbotRT = New System.Windows.Forms.Button
        Me.btnRestartRT = New System.Windows.Forms.Button
        Me.chbEnableSleepRestartRT = New System.Windows.Forms.CheckBox
        Me.chbEnableSleepAbortRT = New System.Windows.Forms.CheckBox
        Me.chbIgnorAbortRestartRT = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.grpbRTThread = New System.Windows.Forms.GroupBox
        Me.chbIgnorAbortRestartRTAPI = New System.Windows.Forms.CheckBox
        Me.rbtnPDPOn = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.rbtnPDPOff = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.rbtnCPROn = New System.Windows.Forms.RadioButton
        Me.rbtnCPROff = New System.Windows.Forms.RadioButton
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.rbtnEnableDownloadParam = New System.Windows.Forms.RadioButton
        Me.rbtnDisableDownloadParam = New System.Windows.Forms.RadioButton
        Me.chbIgnorParamDownload = New System.Windows.Forms.CheckBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.chbelapsTime = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpbRTThread.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(72, 456)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(160, 24)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblLoopNum)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtbcNumOfLoops)
        Me.GroupBox1.Controls.Add(Me.btnStartLoop)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 136)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(280, 56)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Loop (Abort and Restart RT)"
        '
        'lblLoopNum
        '
        Me.lblLoopNum.Location = New System.Drawing.Point(232, 24)
        Me.lblLoopNum.Name = "lblLoopNum"
        Me.lblLoopNum.Size = New System.Drawing.Size(44, 20)
        Me.lblLoopNum.TabIndex = 7
        Me.lblLoopNum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(176, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 20)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Loop Num:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtbcNumOfLoops
        '
        Me.txtbcNumOfLoops.FormatString = "0"
        Me.txtbcNumOfLoops.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Integer]
        Me.txtbcNumOfLoops.Location = New System.Drawing.Point(96, 24)
        Me.txtbcNumOfLoops.MaxVals = Nothing
        Me.txtbcNumOfLoops.MinVals = Nothing
        Me.txtbcNumOfLoops.Name = "txtbcNumOfLoops"
        Me.txtbcNumOfLoops.ParmID = Nothing
        Me.txtbcNumOfLoops.ParmName = Nothing
        Me.txtbcNumOfLoops.Size = New System.Drawing.Size(40, 20)
        Me.txtbcNumOfLoops.TabIndex = 5
        Me.txtbcNumOfLoops.Text = "10"
        '
        'btnStartLoop
        '
        Me.btnStartLoop.Location = New System.Drawing.Point(136, 24)
        Me.btnStartLoop.Name = "btnStartLoop"
        Me.btnStartLoop.Size = New System.Drawing.Size(40, 20)
        Me.btnStartLoop.TabIndex = 4
        Me.btnStartLoop.Text = "Start"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 20)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Number of loops"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAbbotRT
        '
        Me.btnAbbotRT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAbbotRT.Location = New System.Drawing.Point(16, 248)
        Me.btnAbbotRT.Name = "btnAbbotRT"
        Me.btnAbbotRT.Size = New System.Drawing.Size(104, 32)
        Me.btnAbbotRT.TabIndex = 3
        Me.btnAbbotRT.Text = "Abort RT Thread"
        '
        'btnRestartRT
        '
        Me.btnRestartRT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRestartRT.Location = New System.Drawing.Point(168, 248)
        Me.btnRestartRT.Name = "btnRestartRT"
        Me.btnRestartRT.Size = New System.Drawing.Size(104, 32)
        Me.btnRestartRT.TabIndex = 4
        Me.btnRestartRT.Text = "Restart RT Thread"
        '
        'chbEnableSleepRestartRT
        '
        Me.chbEnableSleepRestartRT.Location = New System.Drawing.Point(8, 40)
        Me.chbEnableSleepRestartRT.Name = "chbEnableSleepRestartRT"
        Me.chbEnableSleepRestartRT.Size = New System.Drawing.Size(264, 16)
        Me.chbEnableSleepRestartRT.TabIndex = 8
        Me.chbEnableSleepRestartRT.Text = "Enable the sleep 200 ms after restart RT thread"
        '
        'chbEnableSleepAbortRT
        '
        Me.chbEnableSleepAbortRT.Location = New System.Drawing.Point(8, 16)
        Me.chbEnableSleepAbortRT.Name = "chbEnableSleepAbortRT"
        Me.chbEnableSleepAbortRT.Size = New System.Drawing.Size(264, 16)
        Me.chbEnableSleepAbortRT.TabIndex = 7
        Me.chbEnableSleepAbortRT.Text = "Enable the sleep 200 ms after abort RT thread"
        '
        'chbIgnorAbortRestartRT
        '
        Me.chbIgnorAbortRestartRT.Location = New System.Drawing.Point(16, 24)
        Me.chbIgnorAbortRestartRT.Name = "chbIgnorAbortRestartRT"
        Me.chbIgnorAbortRestartRT.Size = New System.Drawing.Size(272, 16)
        Me.chbIgnorAbortRestartRT.TabIndex = 10
        Me.chbIgnorAbortRestartRT.Text = "Ignor the abort and restart RT Thread"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chbEnableSleepRestartRT)
        Me.GroupBox2.Controls.Add(Me.chbEnableSleepAbortRT)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 64)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(280, 64)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Add sleep to RT Thread"
        '
        'grpbRTThread
        '
        Me.grpbRTThread.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpbRTThread.Controls.Add(Me.GroupBox7)
        Me.grpbRTThread.Controls.Add(Me.chbIgnorAbortRestartRTAPI)
        Me.grpbRTThread.Controls.Add(Me.btnRestartRT)
        Me.grpbRTThread.Controls.Add(Me.btnAbbotRT)
        Me.grpbRTThread.Controls.Add(Me.GroupBox1)
        Me.grpbRTThread.Controls.Add(Me.chbIgnorAbortRestartRT)
        Me.grpbRTThread.Controls.Add(Me.GroupBox2)
        Me.grpbRTThread.Location = New System.Drawing.Point(8, 160)
        Me.grpbRTThread.Name = "grpbRTThread"
        Me.grpbRTThread.Size = New System.Drawing.Size(296, 288)
        Me.grpbRTThread.TabIndex = 12
        Me.grpbRTThread.TabStop = False
        Me.grpbRTThread.Text = "RT Thread"
        '
        'chbIgnorAbortRestartRTAPI
        '
        Me.chbIgnorAbortRestartRTAPI.Location = New System.Drawing.Point(16, 40)
        Me.chbIgnorAbortRestartRTAPI.Name = "chbIgnorAbortRestartRTAPI"
        Me.chbIgnorAbortRestartRTAPI.Size = New System.Drawing.Size(272, 16)
        Me.chbIgnorAbortRestartRTAPI.TabIndex = 12
        Me.chbIgnorAbortRestartRTAPI.Text = "Ignor the abort and restart RT Thread only at API"
        '
        'rbtnPDPOn
        '
        Me.rbtnPDPOn.Location = New System.Drawing.Point(16, 16)
        Me.rbtnPDPOn.Name = "rbtnPDPOn"
        Me.rbtnPDPOn.Size = New System.Drawing.Size(56, 24)
        Me.rbtnPDPOn.TabIndex = 15
        Me.rbtnPDPOn.Text = "ON"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbtnPDPOn)
        Me.GroupBox3.Controls.Add(Me.rbtnPDPOff)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(144, 48)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "PDP Stat"
        '
        'rbtnPDPOff
        '
        Me.rbtnPDPOff.Location = New System.Drawing.Point(80, 16)
        Me.rbtnPDPOff.Name = "rbtnPDPOff"
        Me.rbtnPDPOff.Size = New System.Drawing.Size(56, 24)
        Me.rbtnPDPOff.TabIndex = 17
        Me.rbtnPDPOff.Text = "OFF"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rbtnCPROn)
        Me.GroupBox4.Controls.Add(Me.rbtnCPROff)
        Me.GroupBox4.Location = New System.Drawing.Point(160, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(144, 48)
        Me.GroupBox4.TabIndex = 17
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "CPR Stat"
        '
        'rbtnCPROn
        '
        Me.rbtnCPROn.Location = New System.Drawing.Point(16, 16)
        Me.rbtnCPROn.Name = "rbtnCPROn"
        Me.rbtnCPROn.Size = New System.Drawing.Size(56, 24)
        Me.rbtnCPROn.TabIndex = 15
        Me.rbtnCPROn.Text = "ON"
        '
        'rbtnCPROff
        '
        Me.rbtnCPROff.Location = New System.Drawing.Point(80, 16)
        Me.rbtnCPROff.Name = "rbtnCPROff"
        Me.rbtnCPROff.Size = New System.Drawing.Size(56, 24)
        Me.rbtnCPROff.TabIndex = 17
        Me.rbtnCPROff.Text = "OFF"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.GroupBox6)
        Me.GroupBox5.Controls.Add(Me.chbIgnorParamDownload)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 64)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(296, 88)
        Me.GroupBox5.TabIndex = 18
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Enable/Disable  Download Parameter"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.rbtnEnableDownloadParam)
        Me.GroupBox6.Controls.Add(Me.rbtnDisableDownloadParam)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 40)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(280, 40)
        Me.GroupBox6.TabIndex = 12
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Download Parameter"
        '
        'rbtnEnableDownloadParam
        '
        Me.rbtnEnableDownloadParam.Location = New System.Drawing.Point(32, 16)
        Me.rbtnEnableDownloadParam.Name = "rbtnEnableDownloadParam"
        Me.rbtnEnableDownloadParam.Size = New System.Drawing.Size(72, 16)
        Me.rbtnEnableDownloadParam.TabIndex = 18
        Me.rbtnEnableDownloadParam.Text = "Enable"
        '
        'rbtnDisableDownloadParam
        '
        Me.rbtnDisableDownloadParam.Location = New System.Drawing.Point(160, 16)
        Me.rbtnDisableDownloadParam.Name = "rbtnDisableDownloadParam"
        Me.rbtnDisableDownloadParam.Size = New System.Drawing.Size(96, 16)
        Me.rbtnDisableDownloadParam.TabIndex = 19
        Me.rbtnDisableDownloadParam.Text = "Disable"
        '
        'chbIgnorParamDownload
        '
        Me.chbIgnorParamDownload.Location = New System.Drawing.Point(16, 24)
        Me.chbIgnorParamDownload.Name = "chbIgnorParamDownload"
        Me.chbIgnorParamDownload.Size = New System.Drawing.Size(264, 16)
        Me.chbIgnorParamDownload.TabIndex = 11
        Me.chbIgnorParamDownload.Text = "Ignor Enable/Disable  Download Parameter"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.chbelapsTime)
        Me.GroupBox7.Location = New System.Drawing.Point(8, 200)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(280, 40)
        Me.GroupBox7.TabIndex = 13
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Elaps Time"
        '
        'chbelapsTime
        '
        Me.chbelapsTime.Location = New System.Drawing.Point(8, 16)
        Me.chbelapsTime.Name = "chbelapsTime"
        Me.chbelapsTime.Size = New System.Drawing.Size(264, 16)
        Me.chbelapsTime.TabIndex = 7
        Me.chbelapsTime.Text = "Show the Time Elaps in console"
        '
        'frmRTTread
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(312, 488)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.grpbRTThread)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmRTTread"
        Me.Text = "Control the RT Thread for Unit 1"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.grpbRTThread.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
