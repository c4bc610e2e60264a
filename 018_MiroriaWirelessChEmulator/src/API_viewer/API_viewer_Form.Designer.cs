using System;
using System.Drawing;
using System.Windows.Forms;
using Miroria.WirelessChEmulator;
using Miroria.WirelessChEmulator.DriverFunction;
using Miroria.WirelessChEmulator.Framework;

namespace API_viewer
{
    public partial class API_viewer_Form
    {
        /// <summary>
        /// The front panel without the debug password; driver tracing starts when the user ticks
        /// the check box.
        /// </summary>
        public API_viewer_Form(Miroria.WirelessChEmulator.SR5500 SR5500Obj)
        {
            InitializeComponent();
            myChEmulator = SR5500Obj;
            myChEmulator.Operation.OnDriverTraceWrite += new Miroria.WirelessChEmulator.DriverFunction.DriverTraceWriteHandler(DriverTraceTrappingFunction);
        }

        private void InitializeComponent()
        {
            this.faderTreeView = new System.Windows.Forms.TreeView();
            this.propertyGrid1 = new System.Windows.Forms.PropertyGrid();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.Ch0_Label = new System.Windows.Forms.Label();
            this.Ch1_Label = new System.Windows.Forms.Label();
            this.Ch0_Bypass = new System.Windows.Forms.RadioButton();
            this.Ch0_Overload = new System.Windows.Forms.RadioButton();
            this.Ch1_Bypass = new System.Windows.Forms.RadioButton();
            this.Ch1_Overload = new System.Windows.Forms.RadioButton();
            this.Ch0_Frequency_TextBox = new System.Windows.Forms.TextBox();
            this.Ch0_Set_Input_Level_TextBox = new System.Windows.Forms.TextBox();
            this.Ch0_Meas_Input_Level_TextBox = new System.Windows.Forms.TextBox();
            this.Ch0_Set_Output_Level_TextBox = new System.Windows.Forms.TextBox();
            this.Ch0_Meas_Output_Level_TextBox = new System.Windows.Forms.TextBox();
            this.Ch1_Frequency_TextBox = new System.Windows.Forms.TextBox();
            this.Ch1_Set_Input_Level_TextBox = new System.Windows.Forms.TextBox();
            this.Ch1_Meas_Input_Level_TextBox = new System.Windows.Forms.TextBox();
            this.Ch1_Set_Output_Level_TextBox = new System.Windows.Forms.TextBox();
            this.Ch1_Meas_Output_Level_TextBox = new System.Windows.Forms.TextBox();
            this.label1 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.label10 = new System.Windows.Forms.Label();
            this.label11 = new System.Windows.Forms.Label();
            this.label12 = new System.Windows.Forms.Label();
            this.label13 = new System.Windows.Forms.Label();
            this.label14 = new System.Windows.Forms.Label();
            this.label15 = new System.Windows.Forms.Label();
            this.label16 = new System.Windows.Forms.Label();
            this.label17 = new System.Windows.Forms.Label();
            this.label18 = new System.Windows.Forms.Label();
            this.Emulation_Label = new System.Windows.Forms.Label();
            this.Emulation_TextBox = new System.Windows.Forms.TextBox();
            this.Status_Label = new System.Windows.Forms.Label();
            this.Status_TextBox = new System.Windows.Forms.TextBox();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.Driver_Log_TextBox = new System.Windows.Forms.RichTextBox();
            this.Coupled_Log_TextBox = new System.Windows.Forms.RichTextBox();
            this.DriverLogCheckBox = new System.Windows.Forms.CheckBox();
            this.CoupledLogCheckBox = new System.Windows.Forms.CheckBox();
            this.DriverTraceClearButton = new System.Windows.Forms.Button();
            this.DriverTraceSaveButton = new System.Windows.Forms.Button();
            this.CoupledParamClearButton = new System.Windows.Forms.Button();
            this.CoupledParamSaveButton = new System.Windows.Forms.Button();
            this.MainStatusBar = new System.Windows.Forms.StatusBar();
            this.ConnectStatusPanel = new System.Windows.Forms.StatusBarPanel();
            this.ProgressBarPanel = new System.Windows.Forms.StatusBarPanel();
            this.GenericStatusPanel = new System.Windows.Forms.StatusBarPanel();
            this.AutoSetStatusPanel = new System.Windows.Forms.StatusBarPanel();
            this.progressBar1 = new System.Windows.Forms.ProgressBar();
            this.APIViewerMainMenu = new System.Windows.Forms.MainMenu();
            this.FileMenu = new System.Windows.Forms.MenuItem();
            this.DriverTraceSave = new System.Windows.Forms.MenuItem();
            this.CoupledParamSave = new System.Windows.Forms.MenuItem();
            this.Exit = new System.Windows.Forms.MenuItem();
            this.ViewMenu = new System.Windows.Forms.MenuItem();
            this.CommSettingsMenu = new System.Windows.Forms.MenuItem();
            this.AWGNMenu = new System.Windows.Forms.MenuItem();
            this.DEESettingsMenu = new System.Windows.Forms.MenuItem();
            this.CorrSettingsMenu = new System.Windows.Forms.MenuItem();
            this.CommLogMenu = new System.Windows.Forms.MenuItem();
            this.ExecuteMenu = new System.Windows.Forms.MenuItem();
            this.RefreshMenu = new System.Windows.Forms.MenuItem();
            this.ClearDriverLogMenu = new System.Windows.Forms.MenuItem();
            this.ClearCoupledParamMenu = new System.Windows.Forms.MenuItem();
            this.HelpMenu = new System.Windows.Forms.MenuItem();
            this.HelpAboutMenu = new System.Windows.Forms.MenuItem();
            this.SuspendLayout();
            // 
            // faderTreeView: the unit, its channels and their paths
            // 
            this.faderTreeView.Location = new System.Drawing.Point(8, 8);
            this.faderTreeView.Size = new System.Drawing.Size(200, 300);
            this.faderTreeView.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.faderTreeView_AfterSelect);
            // 
            // propertyGrid1: the parameters of what is selected in the tree
            // 
            this.propertyGrid1.Location = new System.Drawing.Point(216, 8);
            this.propertyGrid1.Size = new System.Drawing.Size(300, 300);
            this.propertyGrid1.PropertySort = System.Windows.Forms.PropertySort.Alphabetical;
            this.propertyGrid1.ToolbarVisible = false;
            this.propertyGrid1.PropertyValueChanged += new System.Windows.Forms.PropertyValueChangedEventHandler(this.propertyGrid1_PropertyValueChanged);
            // 
            // groupBox1, groupBox2: the levels of channels 1 and 2
            // 
            this.groupBox1.Location = new System.Drawing.Point(524, 8);
            this.groupBox1.Size = new System.Drawing.Size(260, 150);
            this.groupBox1.Text = "Channel 1";
            this.groupBox2.Location = new System.Drawing.Point(524, 160);
            this.groupBox2.Size = new System.Drawing.Size(260, 150);
            this.groupBox2.Text = "Channel 2";
            ChannelBox(this.groupBox1, this.Ch0_Label, this.Ch0_Bypass, this.Ch0_Overload, new Label[] { this.label4, this.label5, this.label6, this.label7, this.label8, this.label9 },
                new TextBox[] { this.Ch0_Frequency_TextBox, this.Ch0_Set_Input_Level_TextBox, this.Ch0_Meas_Input_Level_TextBox, this.Ch0_Set_Output_Level_TextBox, this.Ch0_Meas_Output_Level_TextBox });
            ChannelBox(this.groupBox2, this.Ch1_Label, this.Ch1_Bypass, this.Ch1_Overload, new Label[] { this.label10, this.label11, this.label12, this.label13, this.label14, this.label15 },
                new TextBox[] { this.Ch1_Frequency_TextBox, this.Ch1_Set_Input_Level_TextBox, this.Ch1_Meas_Input_Level_TextBox, this.Ch1_Set_Output_Level_TextBox, this.Ch1_Meas_Output_Level_TextBox });
            // 
            // Emulation and connection state
            // 
            this.Emulation_Label.Location = new System.Drawing.Point(8, 316);
            this.Emulation_Label.Size = new System.Drawing.Size(70, 20);
            this.Emulation_Label.Text = "Emulation";
            this.Emulation_TextBox.Location = new System.Drawing.Point(80, 316);
            this.Emulation_TextBox.Size = new System.Drawing.Size(120, 20);
            this.Emulation_TextBox.ReadOnly = true;
            this.Status_Label.Location = new System.Drawing.Point(216, 316);
            this.Status_Label.Size = new System.Drawing.Size(70, 20);
            this.Status_Label.Text = "Status";
            this.Status_TextBox.Location = new System.Drawing.Point(288, 316);
            this.Status_TextBox.Size = new System.Drawing.Size(228, 20);
            this.Status_TextBox.ReadOnly = true;
            this.pictureBox1.Location = new System.Drawing.Point(524, 316);
            this.pictureBox1.Size = new System.Drawing.Size(24, 20);
            this.label16.Location = new System.Drawing.Point(556, 316);
            this.label16.Size = new System.Drawing.Size(228, 20);
            this.label16.Text = "SR5500 API front panel";
            // 
            // Driver trace log and coupled parameter log
            // 
            this.label17.Location = new System.Drawing.Point(8, 344);
            this.label17.Size = new System.Drawing.Size(120, 20);
            this.label17.Text = "Driver Trace";
            this.DriverLogCheckBox.Location = new System.Drawing.Point(130, 342);
            this.DriverLogCheckBox.Size = new System.Drawing.Size(70, 20);
            this.DriverLogCheckBox.Text = "Log";
            this.DriverLogCheckBox.CheckedChanged += new System.EventHandler(this.DriverLogCheckBox_CheckedChanged);
            this.DriverTraceClearButton.Location = new System.Drawing.Point(210, 340);
            this.DriverTraceClearButton.Size = new System.Drawing.Size(80, 22);
            this.DriverTraceClearButton.Text = "Clear";
            this.DriverTraceClearButton.Click += new System.EventHandler(this.DriverTraceClear_Click);
            this.DriverTraceSaveButton.Location = new System.Drawing.Point(296, 340);
            this.DriverTraceSaveButton.Size = new System.Drawing.Size(80, 22);
            this.DriverTraceSaveButton.Text = "Save";
            this.DriverTraceSaveButton.Click += new System.EventHandler(this.DriverTraceSave_Click);
            this.Driver_Log_TextBox.Location = new System.Drawing.Point(8, 366);
            this.Driver_Log_TextBox.Size = new System.Drawing.Size(380, 180);
            this.Driver_Log_TextBox.ReadOnly = true;
            this.label18.Location = new System.Drawing.Point(400, 344);
            this.label18.Size = new System.Drawing.Size(120, 20);
            this.label18.Text = "Coupled Parameters";
            this.CoupledLogCheckBox.Location = new System.Drawing.Point(522, 342);
            this.CoupledLogCheckBox.Size = new System.Drawing.Size(70, 20);
            this.CoupledLogCheckBox.Text = "Log";
            this.CoupledLogCheckBox.Checked = true;
            this.CoupledParamClearButton.Location = new System.Drawing.Point(600, 340);
            this.CoupledParamClearButton.Size = new System.Drawing.Size(80, 22);
            this.CoupledParamClearButton.Text = "Clear";
            this.CoupledParamClearButton.Click += new System.EventHandler(this.CoupledParamClear_Click);
            this.CoupledParamSaveButton.Location = new System.Drawing.Point(686, 340);
            this.CoupledParamSaveButton.Size = new System.Drawing.Size(80, 22);
            this.CoupledParamSaveButton.Text = "Save";
            this.CoupledParamSaveButton.Click += new System.EventHandler(this.CoupledParamSave_Click);
            this.Coupled_Log_TextBox.Location = new System.Drawing.Point(400, 366);
            this.Coupled_Log_TextBox.Size = new System.Drawing.Size(384, 180);
            this.Coupled_Log_TextBox.ReadOnly = true;
            this.label1.Location = new System.Drawing.Point(8, 552);
            this.label1.Size = new System.Drawing.Size(380, 16);
            this.label3.Location = new System.Drawing.Point(400, 552);
            this.label3.Size = new System.Drawing.Size(384, 16);
            // 
            // MainStatusBar
            // 
            this.ConnectStatusPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents;
            this.ProgressBarPanel.Width = 160;
            this.GenericStatusPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring;
            this.AutoSetStatusPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents;
            this.MainStatusBar.Panels.AddRange(new System.Windows.Forms.StatusBarPanel[] { this.ConnectStatusPanel, this.ProgressBarPanel, this.GenericStatusPanel, this.AutoSetStatusPanel });
            this.MainStatusBar.ShowPanels = true;
            this.MainStatusBar.Location = new System.Drawing.Point(0, 576);
            this.MainStatusBar.Size = new System.Drawing.Size(792, 22);
            this.progressBar1.Location = new System.Drawing.Point(8, 2);
            this.progressBar1.Size = new System.Drawing.Size(150, 18);
            this.MainStatusBar.Controls.Add(this.progressBar1);
            // 
            // APIViewerMainMenu
            // 
            this.FileMenu.Text = "&File";
            this.FileMenu.Click += new System.EventHandler(this.FileMenu_Click);
            this.DriverTraceSave.Text = "Save Driver Trace...";
            this.DriverTraceSave.Click += new System.EventHandler(this.DriverTraceSave_Click);
            this.CoupledParamSave.Text = "Save Coupled Parameter Log...";
            this.CoupledParamSave.Click += new System.EventHandler(this.CoupledParamSave_Click);
            this.Exit.Text = "E&xit";
            this.Exit.Click += new System.EventHandler(this.menuItem4_Click);
            this.FileMenu.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] { this.DriverTraceSave, this.CoupledParamSave, this.Exit });
            this.ViewMenu.Text = "&View";
            this.CommSettingsMenu.Text = "Communication Settings";
            this.CommSettingsMenu.Click += new System.EventHandler(this.CommSettingsMenu_Click);
            this.AWGNMenu.Text = "AWGN Settings";
            this.AWGNMenu.Click += new System.EventHandler(this.AWGNMenu_Click);
            this.DEESettingsMenu.Text = "DEE Settings";
            this.DEESettingsMenu.Click += new System.EventHandler(this.DEESettingsMenu_Click);
            this.CorrSettingsMenu.Text = "Correlation Settings";
            this.CorrSettingsMenu.Click += new System.EventHandler(this.CorrSettingsMenu_Click);
            this.CommLogMenu.Text = "Communication Log";
            this.CommLogMenu.Click += new System.EventHandler(this.menuItem2_Click_1);
            this.ViewMenu.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] { this.CommSettingsMenu, this.AWGNMenu, this.DEESettingsMenu, this.CorrSettingsMenu, this.CommLogMenu });
            this.ExecuteMenu.Text = "&Execute";
            this.RefreshMenu.Text = "Refresh";
            this.RefreshMenu.Click += new System.EventHandler(this.RefreshMenu_Click);
            this.ClearDriverLogMenu.Text = "Clear Driver Trace";
            this.ClearDriverLogMenu.Click += new System.EventHandler(this.DriverTraceClear_Click);
            this.ClearCoupledParamMenu.Text = "Clear Coupled Parameter Log";
            this.ClearCoupledParamMenu.Click += new System.EventHandler(this.CoupledParamClear_Click);
            this.ExecuteMenu.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] { this.RefreshMenu, this.ClearDriverLogMenu, this.ClearCoupledParamMenu });
            this.HelpMenu.Text = "&Help";
            this.HelpAboutMenu.Text = "About";
            this.HelpAboutMenu.Click += new System.EventHandler(this.HelpAboutMenu_Click);
            this.HelpMenu.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] { this.HelpAboutMenu });
            this.APIViewerMainMenu.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] { this.FileMenu, this.ViewMenu, this.ExecuteMenu, this.HelpMenu });
            // 
            // API_viewer_Form
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(792, 598);
            this.Controls.AddRange(new System.Windows.Forms.Control[] {
                this.faderTreeView, this.propertyGrid1, this.groupBox1, this.groupBox2, this.Emulation_Label, this.Emulation_TextBox,
                this.Status_Label, this.Status_TextBox, this.pictureBox1, this.label16, this.label17, this.DriverLogCheckBox,
                this.DriverTraceClearButton, this.DriverTraceSaveButton, this.Driver_Log_TextBox, this.label18, this.CoupledLogCheckBox,
                this.CoupledParamClearButton, this.CoupledParamSaveButton, this.Coupled_Log_TextBox, this.label1, this.label3, this.MainStatusBar });
            this.Menu = this.APIViewerMainMenu;
            this.Name = "API_viewer_Form";
            this.Text = "SR5500 API Viewer";
            this.Load += new System.EventHandler(this.API_viewer_Form_Load);
            this.ResumeLayout(false);
        }

        // Lays out one channel's group: its name, bypass and overload marks, and five level boxes.
        private static void ChannelBox(GroupBox box, Label name, RadioButton bypass, RadioButton overload, Label[] labels, TextBox[] boxes)
        {
            string[] texts = { "Carrier Frequency (Hz)", "Set Input Level (dBm)", "Meas. Input Level (dBm)", "Set Output Level (dBm)", "Meas. Output Level (dBm)" };
            name.Location = new Point(8, 16);
            name.Size = new Size(80, 16);
            bypass.Location = new Point(96, 14);
            bypass.Size = new Size(70, 18);
            bypass.Text = "Bypass";
            bypass.AutoCheck = false;
            overload.Location = new Point(170, 14);
            overload.Size = new Size(80, 18);
            overload.Text = "Overload";
            overload.AutoCheck = false;
            box.Controls.AddRange(new Control[] { name, bypass, overload, labels[5] });
            for (int i = 0; i < boxes.Length; i++)
            {
                labels[i].Location = new Point(8, 38 + i * 22);
                labels[i].Size = new Size(140, 18);
                labels[i].Text = texts[i];
                boxes[i].Location = new Point(150, 36 + i * 22);
                boxes[i].Size = new Size(100, 20);
                boxes[i].ReadOnly = true;
                box.Controls.Add(labels[i]);
                box.Controls.Add(boxes[i]);
            }
        }

        /// <summary>
        /// Joins the driver's coupled parameter, autoset and progress events, builds the tree and
        /// shows the unit's state.
        /// </summary>
        private void API_viewer_Form_Load(object sender, System.EventArgs e)
        {
            coupledHandler = new Miroria.WirelessChEmulator.CoupledParamChangeHandler(CoupledParamTrappingFunction);
            autosetProgHandler = new Miroria.WirelessChEmulator.AutosetProgressChangeHandler(AutosetProgressTrappingFunction);
            progWriteHandler = new Miroria.WirelessChEmulator.DriverFunction.ProgressWriteHandler(ProgressTrappingFunction);
            myChEmulator.OnCoupledParamChange += coupledHandler;
            myChEmulator.OnAutosetProgressChange += autosetProgHandler;
            myChEmulator.Operation.OnProgressWrite += progWriteHandler;
            DriverLogCheckBox.Checked = myChEmulator.Operation.IsDriverTraceEnabled;
            API_Viewer_Refresh();
        }

        /// <summary>
        /// Rebuilds the tree of channels and paths and shows the current levels and states. A value
        /// the driver cannot give is left empty.
        /// </summary>
        internal void API_Viewer_Refresh()
        {
            faderTreeView.BeginUpdate();
            faderTreeView.Nodes.Clear();
            FaderTreeNode root = new FaderTreeNode(Text, -1, -1);
            for (int c = 0; c < myChEmulator.NumChannels; c++)
            {
                FaderTreeNode chan = new FaderTreeNode("Channel " + (c + 1), c, -1);
                for (int p = 0; p < myChEmulator[c].NumPaths; p++)
                    chan.Nodes.Add(new FaderTreeNode("Path " + (p + 1), c, p));
                root.Nodes.Add(chan);
            }
            faderTreeView.Nodes.Add(root);
            root.Expand();
            faderTreeView.EndUpdate();
            propertyGrid1.Refresh();

            ShowChannel(0, Ch0_Label, Ch0_Bypass, Ch0_Overload, Ch0_Frequency_TextBox, Ch0_Set_Input_Level_TextBox, Ch0_Meas_Input_Level_TextBox, Ch0_Set_Output_Level_TextBox, Ch0_Meas_Output_Level_TextBox);
            ShowChannel(1, Ch1_Label, Ch1_Bypass, Ch1_Overload, Ch1_Frequency_TextBox, Ch1_Set_Input_Level_TextBox, Ch1_Meas_Input_Level_TextBox, Ch1_Set_Output_Level_TextBox, Ch1_Meas_Output_Level_TextBox);
            bool connected = myChEmulator.Comm.IsConnected;
            Status_TextBox.Text = connected ? "Connected to " + myChEmulator.Comm.IPAddress : "Not connected";
            ConnectStatusPanel.Text = connected ? "Connected" : "Disconnected";
            Emulation_TextBox.Text = ValueText(delegate { return myChEmulator.Emulation.EmulationState; });
        }

        private void ShowChannel(int c, Label name, RadioButton bypass, RadioButton overload, TextBox freq, TextBox setIn, TextBox measIn, TextBox setOut, TextBox measOut)
        {
            bool present = c < myChEmulator.NumChannels;
            name.Text = present ? myChEmulator[c].InputSource + " > " + myChEmulator[c].OutputSink : "(none)";
            freq.Text = present ? ValueText(delegate { return myChEmulator[c].CarrierFrequency; }) : "";
            setIn.Text = present ? ValueText(delegate { return myChEmulator[c].ChanInputLevel; }) : "";
            setOut.Text = present ? ValueText(delegate { return myChEmulator[c].ChanOutputLevel; }) : "";
            measIn.Text = present && myChEmulator.Comm.IsConnected ? ValueText(delegate { return myChEmulator[c].CurrMeasInputLevel; }) : "";
            measOut.Text = present && myChEmulator.Comm.IsConnected ? ValueText(delegate { return myChEmulator[c].CurrMeasOutputLevel; }) : "";
            bypass.Checked = present && ValueText(delegate { return myChEmulator[c].IsByPassed; }) == bool.TrueString;
            overload.Checked = present && myChEmulator.Comm.IsConnected && ValueText(delegate { return myChEmulator[c].IsOverloaded; }) == bool.TrueString;
        }

        private delegate object ValueGetter();

        private string ValueText(ValueGetter get)
        {
            try
            {
                return Convert.ToString(get());
            }
            catch (Exception ex)
            {
                GenericStatusPanel.Text = ex.Message;
                return "";
            }
        }

        private void faderTreeView_AfterSelect(object sender, System.Windows.Forms.TreeViewEventArgs e)
        {
            FaderTreeNode node = e.Node as FaderTreeNode;
            if (node.Channel_Number < 0) propertyGrid1.SelectedObject = myChEmulator;
            else if (node.Path_Number < 0) propertyGrid1.SelectedObject = myChEmulator[node.Channel_Number];
            else propertyGrid1.SelectedObject = myChEmulator[node.Channel_Number].get_Path(node.Path_Number);
        }

        private void propertyGrid1_PropertyValueChanged(object s, System.Windows.Forms.PropertyValueChangedEventArgs e)
        {
            API_Viewer_Refresh();
        }

        internal void DriverTraceTrappingFunction(object sender, Miroria.WirelessChEmulator.DriverFunction.DriverTraceEventArgs args)
        {
            if (IsDisposed) return;
            if (InvokeRequired)
            {
                BeginInvoke(new Miroria.WirelessChEmulator.DriverFunction.DriverTraceWriteHandler(DriverTraceTrappingFunction), new object[] { sender, args });
                return;
            }
            DriverTraceIndex++;
            Driver_Log_TextBox.AppendText(DriverTraceIndex + ". " + args.Message + Environment.NewLine);
        }

        private void CoupledParamTrappingFunction(object sender, CoupledParamEventArgs args)
        {
            if (IsDisposed || !CoupledLogCheckBox.Checked) return;
            if (InvokeRequired)
            {
                BeginInvoke(new Miroria.WirelessChEmulator.CoupledParamChangeHandler(CoupledParamTrappingFunction), new object[] { sender, args });
                return;
            }
            CoupledParameterIndex++;
            Coupled_Log_TextBox.AppendText(CoupledParameterIndex + ". " + args.Parameter + " = " + args.Value + ": " + args.Message + Environment.NewLine);
        }

        private void AutosetProgressTrappingFunction(object sender, AutosetProgressEventArgs args)
        {
            if (IsDisposed) return;
            if (InvokeRequired)
            {
                BeginInvoke(new Miroria.WirelessChEmulator.AutosetProgressChangeHandler(AutosetProgressTrappingFunction), new object[] { sender, args });
                return;
            }
            AutoSetStatusPanel.Text = "Autoset: " + args.Message;
            progressBar1.Value = Math.Max(0, Math.Min(100, (int)args.PercentComplete));
        }

        private void ProgressTrappingFunction(object sender, ProgressEventArgs args)
        {
            if (IsDisposed) return;
            if (InvokeRequired)
            {
                BeginInvoke(new Miroria.WirelessChEmulator.DriverFunction.ProgressWriteHandler(ProgressTrappingFunction), new object[] { sender, args });
                return;
            }
            GenericStatusPanel.Text = args.Message;
            progressBar1.Value = Math.Max(0, Math.Min(100, (int)args.PercentComplete));
        }

        private void DriverTraceClear_Click(object sender, System.EventArgs e)
        {
            Driver_Log_TextBox.Clear();
            DriverTraceIndex = 0;
        }

        private void CoupledParamClear_Click(object sender, System.EventArgs e)
        {
            Coupled_Log_TextBox.Clear();
            CoupledParameterIndex = 0;
        }

        private void DriverTraceSave_Click(object sender, System.EventArgs e)
        {
            SaveLog(Driver_Log_TextBox, "DriverTrace.txt");
        }

        private void CoupledParamSave_Click(object sender, System.EventArgs e)
        {
            SaveLog(Coupled_Log_TextBox, "CoupledParameters.txt");
        }

        private static void SaveLog(RichTextBox log, string fileName)
        {
            SaveFileDialog dlg = new SaveFileDialog();
            dlg.FileName = fileName;
            dlg.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*";
            if (dlg.ShowDialog() == DialogResult.OK)
                log.SaveFile(dlg.FileName, RichTextBoxStreamType.PlainText);
        }
    }
}
