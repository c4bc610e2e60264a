/*
 * Main viewer window for an SR5500 emulator object. The constructor hooks the driver's trace-write
 * event and turns tracing on. Menu and button handlers either open one modeless child window per
 * kind (communication settings, communication log, AWGN, DEE, correlation, about) or run a
 * refresh. Dispose unhooks the driver events and closes any child window still open. Each child
 * window field also serves as an "is open" flag: a click creates and shows the window only while
 * the field is null, and the window's Closed handler sets the field back to null.
 */
using System;
using System.Windows.Forms;

namespace API_viewer
{
    [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
    public partial class API_viewer_Form : System.Windows.Forms.Form 
    {
        /// <summary>
        /// The driver object passed in by the caller; every child window is built around this same
        /// instance, and Dispose detaches this form's handlers from it.
        /// </summary>
        private Miroria.WirelessChEmulator.SR5500 myChEmulator;
        /// <summary>
        /// Handlers that Dispose detaches from the driver; removal matches a delegate by its target
        /// object and method.
        /// </summary>
        private Miroria.WirelessChEmulator.CoupledParamChangeHandler coupledHandler;
        private Miroria.WirelessChEmulator.AutosetProgressChangeHandler autosetProgHandler;
        private Miroria.WirelessChEmulator.DriverFunction.ProgressWriteHandler progWriteHandler;

        int DriverTraceIndex;
        int CoupledParameterIndex;
        /// <summary>
        /// Set to 1 just before each API_Viewer_Refresh call and back to 0 just after it, so it
        /// reads 1 only while a refresh started from the button or the menu is running.
        /// </summary>
        int Refresh_Trigger ;

        string DebugPassword;
        /// <summary>
        /// Child windows: each field holds at most one open instance and is null while that window
        /// is closed; the window's Closed handler or Dispose clears it.
        /// </summary>
        private Comm_Form CommForm;

        private CommLog_Form CommLog;
        private DEE_Form DEEForm;
        private AWGN_form AWGNForm;
        private Help_About_Form HelpAboutForm;
        private Corr_Form CorrForm;
        private System.Windows.Forms.RadioButton Ch0_Bypass;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label18;
        public System.Windows.Forms.RichTextBox Coupled_Log_TextBox;
        private System.Windows.Forms.TreeView faderTreeView;
        private System.Windows.Forms.StatusBarPanel ConnectStatusPanel;
        private System.Windows.Forms.StatusBarPanel ProgressBarPanel;
        private System.Windows.Forms.StatusBarPanel GenericStatusPanel;
        private System.Windows.Forms.StatusBarPanel AutoSetStatusPanel;
        private System.Windows.Forms.ProgressBar progressBar1;
        private System.Windows.Forms.StatusBar MainStatusBar;
        private System.Windows.Forms.MenuItem DriverTraceSave;
        private System.Windows.Forms.MenuItem CoupledParamSave;
        private System.Windows.Forms.MenuItem Exit;
        private System.Windows.Forms.MenuItem CommSettingsMenu;
        private System.Windows.Forms.MenuItem AWGNMenu;
        private System.Windows.Forms.MenuItem DEESettingsMenu;
        private System.Windows.Forms.MenuItem ClearDriverLogMenu;
        private System.Windows.Forms.MenuItem ClearCoupledParamMenu;
        private System.Windows.Forms.MenuItem RefreshMenu;
        private System.Windows.Forms.MenuItem CommLogMenu;
        private System.Windows.Forms.MenuItem FileMenu;
        private System.Windows.Forms.MenuItem ViewMenu;
        private System.Windows.Forms.MenuItem ExecuteMenu;
        public System.Windows.Forms.MainMenu APIViewerMainMenu;
        private System.Windows.Forms.Button DriverTraceClearButton;
        private System.Windows.Forms.Button CoupledParamClearButton;
        private System.Windows.Forms.Button CoupledParamSaveButton;
        private System.Windows.Forms.Button DriverTraceSaveButton;
        private System.Windows.Forms.MenuItem HelpMenu;
        private System.Windows.Forms.MenuItem HelpAboutMenu;
        private System.Windows.Forms.CheckBox DriverLogCheckBox;
        private System.Windows.Forms.MenuItem CorrSettingsMenu;
        private System.Windows.Forms.CheckBox CoupledLogCheckBox;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.TextBox Ch1_Meas_Output_Level_TextBox;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.TextBox Ch1_Set_Output_Level_TextBox;
        private System.Windows.Forms.Label label13;
        private System.Windows.Forms.TextBox Ch1_Meas_Input_Level_TextBox;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.TextBox Ch1_Set_Input_Level_TextBox;
        private System.Windows.Forms.Label label15;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.TextBox Emulation_TextBox;
        private System.Windows.Forms.Label Emulation_Label;
        private System.Windows.Forms.Label Status_Label;
        private System.Windows.Forms.TextBox Status_TextBox;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.PictureBox pictureBox1;
        private System.Windows.Forms.Label label16;
        private System.Windows.Forms.TextBox Ch1_Frequency_TextBox;
        private System.Windows.Forms.RadioButton Ch1_Overload;
        private System.Windows.Forms.RadioButton Ch1_Bypass;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.RadioButton Ch0_Overload;
        private System.Windows.Forms.TextBox Ch0_Meas_Output_Level_TextBox;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.TextBox Ch0_Set_Output_Level_TextBox;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.PropertyGrid propertyGrid1;
        private System.Windows.Forms.Label label17;
        private System.Windows.Forms.TextBox Ch0_Frequency_TextBox;
        private System.Windows.Forms.TextBox Ch0_Meas_Input_Level_TextBox;
        private System.Windows.Forms.TextBox Ch0_Set_Input_Level_TextBox;	
        private System.Windows.Forms.Label Ch1_Label;
        private System.Windows.Forms.Label Ch0_Label;
        private System.Windows.Forms.RichTextBox Driver_Log_TextBox;
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.Container components = null;

		public API_viewer_Form(Miroria.WirelessChEmulator.SR5500 SR5500Obj,string Password)
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			myChEmulator = SR5500Obj;

			//
			// Objects for driver trace logging
			//
			myChEmulator.Operation.OnDriverTraceWrite += new Miroria.WirelessChEmulator.DriverFunction.DriverTraceWriteHandler(DriverTraceTrappingFunction);
			// Tracing is switched on here whatever state the designer gave DriverLogCheckBox;
			// changing the check box later sets the flag to match it.
			myChEmulator.Operation.IsDriverTraceEnabled = true;
		
			// Debug mode state		
			DebugPassword = Password;
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
            // Only the designer components depend on disposing; the event removal and the closing
            // of child windows below run on every call.
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }

            myChEmulator.OnCoupledParamChange -= coupledHandler;
            // A freshly created delegate is enough to detach the handler, because removal matches
            // on target and method, not on delegate instance.
            myChEmulator.Operation.OnDriverTraceWrite -= new Miroria.WirelessChEmulator.DriverFunction.DriverTraceWriteHandler(DriverTraceTrappingFunction);
            myChEmulator.OnAutosetProgressChange -= autosetProgHandler;
            myChEmulator.Operation.OnProgressWrite -= progWriteHandler;

            // Any child window still open is closed and its field cleared; Close also raises the
            // child's Closed event, whose handler nulls the same field.
            if (CommForm != null)
            {
                CommForm.Close();
                CommForm = null;
            }
            if (AWGNForm != null)
            {
                AWGNForm.Close();
                AWGNForm = null;
            }
            if (DEEForm != null)
            {
                DEEForm.Close();
                DEEForm = null;
            }
            if (CommLog != null)
            {
                CommLog.Close();
                CommLog = null;
            }
            if (HelpAboutForm != null)
            {
                HelpAboutForm.Close();
                HelpAboutForm = null;
            }
            if (CorrForm != null)
            {
                CorrForm.Close();
                CorrForm = null;
            }
			base.Dispose( disposing );
		}

		#region Closed Event Handlers

        /// <summary>
        /// Behaves like CommSettingsMenu_Click and shares CommForm with it, so the button and the
        /// menu item bring up one and the same window.
        /// </summary>
        internal void COMM_button_Click(object sender, System.EventArgs e)
        {
            // show the form if not already open
            if (CommForm == null)
            {
                CommForm = new Comm_Form(myChEmulator);

                //The Comm_Form has closed...
                CommForm.Closed += new System.EventHandler(CommForm_ClosedEventHandler);

                // Show is modeless and returns at once; the Focus call after this block also runs
                // for a window that was already open, so it is brought forward instead of being
                // opened a second time.
                CommForm.Show();
            }

            //bring the form to the foreground
            CommForm.Focus();

        }

        /// <summary>
        /// Runs a refresh with Refresh_Trigger at 1 for its duration; unlike RefreshMenu_Click it
        /// leaves the menu bar enabled.
        /// </summary>
        internal void button1_Click(object sender, System.EventArgs e)
        {
            Refresh_Trigger = 1;
            API_Viewer_Refresh();
            Refresh_Trigger = 0;
        }



        /// <summary>
        /// The Closed handlers only clear their field, which lets the next click create a fresh
        /// window.
        /// </summary>
        private void CommForm_ClosedEventHandler(object sender, System.EventArgs e)
        {
            // The form has closed, release the instance
            CommForm = null;
        }

        private void AWGNForm_ClosedEventHandler(object sender, System.EventArgs e)
        {
            // The form has closed, release the instance
            AWGNForm = null;
        }


        private void DEEForm_ClosedEventHandler(object sender, System.EventArgs e)
        {
            // The form has closed, release the instance
            DEEForm = null;
        }

        private void CommLog_ClosedEventHandler(object sender, System.EventArgs e)
        {
            // The form has closed, release the instance
            CommLog = null;
        }


        /// <summary>
        /// Closing the main window leads to Dispose, which detaches the driver events and closes
        /// any child windows.
        /// </summary>
        private void menuItem4_Click(object sender, System.EventArgs e)
        {
            this.Close();
        }

        private void CommSettingsMenu_Click(object sender, System.EventArgs e)
        {
            // show the form if not already open
            if (CommForm == null)
            {
                CommForm = new Comm_Form(myChEmulator);

                //The Comm_Form has closed...
                CommForm.Closed += new System.EventHandler(CommForm_ClosedEventHandler);

                CommForm.Show();
            }

            //bring the form to the foreground
            CommForm.Focus();
        }

        private void AWGNMenu_Click(object sender, System.EventArgs e)
        {
            // show the form if not already open
            if (AWGNForm == null)
            {
                AWGNForm = new AWGN_form(myChEmulator);

                //The AWGN_form has closed...
                AWGNForm.Closed += new System.EventHandler(AWGNForm_ClosedEventHandler);

                AWGNForm.Show();
            }


            //bring the form to the foreground
            AWGNForm.Focus();

        }

        private void DEESettingsMenu_Click(object sender, System.EventArgs e)
        {
            // show the form if not already open
            if (DEEForm == null)
            {
                DEEForm = new DEE_Form(myChEmulator);

                //The DEE_Form has closed...
                DEEForm.Closed += new System.EventHandler(DEEForm_ClosedEventHandler);



                DEEForm.Show();
            }

            //bring the form to the foreground
            DEEForm.Focus();
        }

        /// <summary>
        /// Opens the single communication log window, created with the same driver object.
        /// </summary>
        private void menuItem2_Click_1(object sender, System.EventArgs e)
        {
            // show the form if not already open
            if (CommLog == null)
            {
                CommLog = new CommLog_Form(myChEmulator);

                //The CommLog_Form has closed...
                CommLog.Closed += new System.EventHandler(CommLog_ClosedEventHandler);

                CommLog.Show();
            }

            //bring the form to the foreground
            CommLog.Focus();
        }

       /// <summary>
       /// The top-level menus stay disabled for the whole refresh, so no menu command can start
       /// while API_Viewer_Refresh runs; they are enabled again afterwards.
       /// </summary>
       private void RefreshMenu_Click(object sender, System.EventArgs e)
        {
           // Disable the Menu
            Disable_Menu_Bar();

            Refresh_Trigger = 1;
            API_Viewer_Refresh();
            Refresh_Trigger = 0;

           //Enable the Menu
            Enable_Menu_Bar();
        }

        private void FileMenu_Click(object sender, System.EventArgs e)
        {

        }

        /// <summary>
        /// Disabling and re-enabling the menu brackets only the creation and Show call; Show is
        /// modeless, so the menu is usable again while the about window stays open.
        /// </summary>
        private void HelpAboutMenu_Click(object sender, System.EventArgs e)
        {
            // Disable the Menu
            Disable_Menu_Bar();

            // show the form if not already open
            if (HelpAboutForm == null)
             {
                 HelpAboutForm = new Help_About_Form(myChEmulator);

                 //The Help_About_Form has closed...
                 HelpAboutForm.Closed += new System.EventHandler(HelpAboutForm_ClosedEventHandler);

                 HelpAboutForm.Show();
             }

             //bring the form to the foreground
             HelpAboutForm.Focus();

            // Enable the Menu
            Enable_Menu_Bar();

         }

        private void HelpAboutForm_ClosedEventHandler(object sender, System.EventArgs e)
        {
            // The form has closed, release the instance
            HelpAboutForm = null;
        }


        /// <summary>
        /// Select is always true, so this copies the check box state to IsDriverTraceEnabled:
        /// checked turns driver tracing on, unchecked turns it off.
        /// </summary>
        private void DriverLogCheckBox_CheckedChanged(object sender, System.EventArgs e)
        {
           bool Select=new Boolean();
            Select = true;
            
            if(DriverLogCheckBox.Checked == Select)
            {
                myChEmulator.Operation.IsDriverTraceEnabled = true;
            }
            else
            {
                myChEmulator.Operation.IsDriverTraceEnabled = false;
            }
        }

        /// <summary>
        /// Busy-waits, with the CPU spinning and the UI thread blocked, until delay milliseconds of
        /// wall-clock time have passed. It uses the full date and time, so a wait that runs across
        /// midnight ends on time.
        /// </summary>
        private void Delay_Millisec(int delay)
        {
            // Time Suspended
            double Current_Millisec, Last_Millisec;

            DateTime dt;
            TimeSpan ts;

            // Last Millisec
            dt = DateTime.Now;
            // DateTime.Ticks counts 100-nanosecond units, so wrapping it in a TimeSpan turns the
            // full date and time into a single millisecond count.
            ts = new TimeSpan(dt.Ticks);
            Current_Millisec = ts.TotalMilliseconds;

            Last_Millisec = Current_Millisec; 
            // Spins while no more than delay ms have passed: starting at 1000.0 with delay 50, it
            // runs until a reading exceeds 1050.0; a negative delay returns at once, and 0 spins
            // until the clock reading advances.
            while (Current_Millisec <=(Last_Millisec + delay))
            {
                // Current Time
                dt = DateTime.Now;
                ts = new TimeSpan(dt.Ticks);
                Current_Millisec = ts.TotalMilliseconds;
            }
        }


        private void CorrSettingsMenu_Click(object sender, System.EventArgs e)
        {
            // show the form if not already open
            if (CorrForm == null)
            {
                CorrForm = new Corr_Form(myChEmulator);

                //The Corr_Form has closed...
                CorrForm.Closed += new System.EventHandler(CorrForm_ClosedEventHandler);

                CorrForm.Show();
            }

            //bring the form to the foreground
            CorrForm.Focus();

        }



        private void CorrForm_ClosedEventHandler(object sender, System.EventArgs e)
        {
            // The form has closed, release the instance
            CorrForm = null;
        }

        #endregion

        /// <summary>
        /// Disables only the top-level items of the main menu; a disabled top-level item cannot be
        /// opened, so its sub-items cannot be chosen either.
        /// </summary>
        private void Disable_Menu_Bar()
        {
            int Menu_Counter;


            Menu_Counter = 0;
            
            while (Menu_Counter <APIViewerMainMenu.MenuItems.Count)
            {
                APIViewerMainMenu.MenuItems[Menu_Counter].Enabled=false;
                Menu_Counter += 1;
            }

        }

        /// <summary>
        /// Enables every top-level item, including any that were disabled before Disable_Menu_Bar
        /// ran.
        /// </summary>
        private void Enable_Menu_Bar()
        {
            int Menu_Counter;
            Menu_Counter = 0;

            while (Menu_Counter <APIViewerMainMenu.MenuItems.Count)
            {
                APIViewerMainMenu.MenuItems[Menu_Counter].Enabled=true;
                Menu_Counter += 1;
            }


        }

    }

}
