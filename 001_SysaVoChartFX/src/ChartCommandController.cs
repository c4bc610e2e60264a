/*
 * Keeps a chart's command bar in step with the chart and carries out its commands.
 * UpdateCommandStates reads chart settings and sets the checked and enabled state of commands, one
 * group for each SetPropFlag bit. DispatchCommand sends command events to the chart's user or
 * internal handlers, and a command that is not handled marks the chart as changed by the user. On
 * that first change, with AutoSave on, the chart is exported as a BinaryTemplate into pageStream,
 * and RestoreFromStream later imports it back. The static helpers save and load the same template
 * format in per-user, per-domain isolated storage.
 */
using SysaVo.ChartFX.Base;
using System;
using System.Drawing;
using System.IO;
using System.IO.IsolatedStorage;
using System.Windows.Forms;

namespace SysaVo.ChartFX;

internal partial class ChartCommandController
{
	private Chart chart;

	/// <summary>
	/// Holds the BinaryTemplate snapshot taken in SaveToStorageIfNeeded. While it is non-null, the
	/// command at position 79 is enabled. RestoreFromStream reads it, closes it and sets it back to
	/// null.
	/// </summary>
	internal Stream pageStream;

	internal ChartCommandController(Chart chart)
	{
		this.chart = chart;
		// Subscribing here routes command, owner-draw and measure events from the chart's bar to
		// this instance.
		CommandBar cmdBar = ChartToolHelper.GetCommandBar(chart, false);
		cmdBar.CommandEvent += new CommandEventHandler(iq);
		cmdBar.DrawItem += new DrawItemCmdEventHandler(HandleDrawItem);
		cmdBar.MeasureItem += new MeasureItemCmdEventHandler(HandleMeasureItem);
	}

	internal void CloseStream()
	{
		if (this.pageStream != null)
		{
			this.pageStream.Close();
		}
	}

	/// <summary>
	/// Refreshes six commands whose IDs follow one another, starting at a gridlines ID. They are
	/// gridlines, interlaced, visible, not crossing (checked when the Cross bit is clear), second
	/// label angle non-zero, and logarithmic. When horiz is true, AxisY is read but the AxisX
	/// command IDs are used.
	/// </summary>
	internal void UpdateAxisCommands(ICommandBar cmdBar, bool horiz)
	{
		Axis axis;
		CommandID commandID;
		if (horiz)
		{
			axis = this.chart.AxisY;
			commandID = CommandID.AxisXGridlines;
		}
		else
		{
			axis = this.chart.AxisX;
			commandID = CommandID.AxisYGridlines;
		}
		bool flag = horiz;
		if (this.chart.m_rDisplay.m_bHorizontal)
		{
			flag = !flag;
		}
		// A command's position in the bar is its ID minus 29440. DispatchCommand uses the same
		// base to tell internal commands from user commands.
		Command commandFromPos = cmdBar.GetCommandFromPos((int)(commandID - 29440));
		commandFromPos.Checked = axis.ShowGridlines;
		commandFromPos.Enabled = this.chart.HasStyle(ChartStyle.AxisGridlines);
		commandID++;
		commandFromPos = cmdBar.GetCommandFromPos((int)(commandID - 29440));
		commandFromPos.Checked = axis.Interlaced;
		commandID++;
		commandFromPos = cmdBar.GetCommandFromPos((int)(commandID - 29440));
		commandFromPos.Checked = axis.Visible;
		commandID++;
		commandFromPos = cmdBar.GetCommandFromPos((int)(commandID - 29440));
		commandFromPos.Checked = ((axis.Style & AxisStyle.Cross) == 0);
		commandID++;
		commandFromPos = cmdBar.GetCommandFromPos((int)(commandID - 29440));
		commandFromPos.Checked = (axis.LabelAngle2 != 0);
		commandID++;
		commandFromPos = cmdBar.GetCommandFromPos((int)(commandID - 29440));
		commandFromPos.Checked = ((axis.Style & AxisStyle.Logarithmic) != 0);
	}

	/// <summary>
	/// A null client counts as hidden. The visibility is returned so callers can reuse it for
	/// related commands.
	/// </summary>
	internal bool SetBarClientChecked(ICommandBar cmdBar, IBarClient barClient, CommandID commandID)
	{
		Command commandFromPos = cmdBar.GetCommandFromPos((int)(commandID - 29440));
		bool flag = (barClient != null && barClient.Visible);
		commandFromPos.Checked = flag;
		return flag;
	}

	internal void UpdateCommandStates(SetPropFlag setPropFlag)
	{
		CommandBar commandBar = this.chart.commandBar;
		// No command bar has been created yet, so there is no state to refresh.
		if (commandBar == null)
		{
			return;
		}
		ICommandBar cmdBar = commandBar;
		if ((setPropFlag & SetPropFlag.Gallery) != 0)
		{
			Command command;
			Gallery mGallery = this.chart.globalAttributes.m_nGallery;
			// Galleries up to Pyramid2D are resolved by the helper. Any other gallery is looked up
			// by ID, and a result of -1 means not found, so no command is checked.
			if (mGallery <= Gallery.Pyramid2D)
			{
				command = ChartToolHelper.GetGalleryCommand(cmdBar, mGallery);
			}
			else
			{
				int commandPosFromID = cmdBar.GetCommandPosFromID((int)this.chart.globalAttributes.m_nGallery);
				command = ((commandPosFromID != -1) ? cmdBar.GetCommandFromPos(commandPosFromID) : null);
			}
			if (command != null)
			{
				command.Checked = true;
			}
		}
		// Used only by the View3D group below.
		bool flag = this.chart.globalAttributes.IsType(ChartType.Curve);
		if ((setPropFlag & SetPropFlag.EnableFlags) != 0)
		{
			Command commandFromPos = cmdBar.GetCommandFromPos(28);
			commandFromPos.Enabled = this.chart.HasStyle(ChartStyle.ToolBar);
			bool enabled = this.chart.HasStyle(ChartStyle.AxesX);
			commandFromPos = cmdBar.GetCommandFromPos(0);
			commandFromPos.Enabled = enabled;
			enabled = this.chart.HasStyle(ChartStyle.AxesY);
			commandFromPos = cmdBar.GetCommandFromPos(1);
			commandFromPos.Enabled = enabled;
			enabled = this.chart.HasStyle(ChartStyle.Legend);
			commandFromPos = cmdBar.GetCommandFromPos(20);
			commandFromPos.Enabled = enabled;
			enabled = this.chart.HasStyle(ChartStyle.Titles);
			commandFromPos = cmdBar.GetCommandFromPos(2);
			commandFromPos.Enabled = enabled;
			commandFromPos = cmdBar.GetCommandFromPos(3);
			commandFromPos.Enabled = enabled;
			commandFromPos = cmdBar.GetCommandFromPos(107);
			commandFromPos.Enabled = enabled;
			commandFromPos = cmdBar.GetCommandFromPos(7);
			commandFromPos.Checked = this.chart.globalAttributes.IsType(ChartType.Point);
			commandFromPos.Enabled = ((this.chart.globalAttributes.m_dwTypeProp & ChartTypePropFlags.LineX) == 0);
			// These are radio groups: the position is a base plus the enum value. For example, if
			// Stacked has the value 2, position 66 is checked. Only the item being checked is
			// touched here.
			commandFromPos = cmdBar.GetCommandFromPos(64 + (int)this.chart.Stacked);
			commandFromPos.Checked = true;
			commandFromPos = cmdBar.GetCommandFromPos(67 + (int)this.chart.ru);
			commandFromPos.Checked = true;
			commandFromPos = cmdBar.GetCommandFromPos(71 + (int)this.chart.globalAttributes.m_nScheme);
			commandFromPos.Checked = true;
			commandFromPos = cmdBar.GetCommandFromPos(80);
			commandFromPos.Checked = (this.chart.globalAttributes.m_nSmoothFlags != SmoothFlags.None);
			commandFromPos = cmdBar.GetCommandFromPos(8);
			commandFromPos.Enabled = ((this.chart.globalAttributes.m_dwTypeProp & ChartTypePropFlags.Position) != 0 || (this.chart.globalAttributes.m_dwTypeProp & ChartTypePropFlags.Bubble) != 0);
			commandFromPos.Checked = this.chart.rm;
			commandFromPos = cmdBar.GetCommandFromPos(29);
			commandFromPos.Checked = this.chart.globalAttributes.IsType(ChartType.Rotated);
			SetBarClientChecked(cmdBar, this.chart.tm, CommandID.ToolbarSerial);
			bool flag2 = SetBarClientChecked(cmdBar, this.chart.th, CommandID.ToolbarPoints);
			bool flag3 = SetBarClientChecked(cmdBar, this.chart.tg, CommandID.ToolbarHorizAxis);
			SetBarClientChecked(cmdBar, this.chart.tn, CommandID.ToolbarTitles);
			bool flag4 = SetBarClientChecked(cmdBar, this.chart.userLegendBox, CommandID.ToolbarLegend);
			// When the user legend box has content, the command follows that box's visibility.
			// Otherwise it is enabled only if the active label list has items, and it is checked
			// from the toolbar that matches that list.
			commandFromPos = cmdBar.GetCommandFromPos(19);
			if (this.chart.userLegendBox != null && !this.chart.userLegendBox.IsEmpty)
			{
				commandFromPos.Enabled = true;
				commandFromPos.Checked = flag4;
			}
			else
			{
				LabelList labelList;
				bool checked2;
				if (UseSecondaryLabels())
				{
					labelList = this.chart.AxisX.Labels;
					checked2 = flag3;
				}
				else
				{
					labelList = this.chart.te;
					checked2 = flag2;
				}
				commandFromPos.Enabled = (labelList != null && labelList.Count > 0);
				commandFromPos.Checked = checked2;
			}
			SetBarClientChecked(cmdBar, this.chart.tj, CommandID.ToolbarValues);
			commandFromPos = cmdBar.GetCommandFromPos(79);
			// Ties this command to the presence of a snapshot that RestoreFromStream can use.
			commandFromPos.Enabled = (this.pageStream != null);
			commandFromPos = cmdBar.GetCommandFromPos(10);
			commandFromPos.Enabled = this.chart.HasStyle(ChartStyle.Data);
			commandFromPos = cmdBar.GetCommandFromPos(100);
			((SysaVo.ChartFX.Base.ICommand)commandFromPos).State = CommandState.Checked | CommandState.Enabled;
			commandFromPos = cmdBar.GetCommandFromPos(101);
			((SysaVo.ChartFX.Base.ICommand)commandFromPos).State = CommandState.Checked | CommandState.Enabled;
		}
		if ((setPropFlag & SetPropFlag.Horizontal) != 0)
		{
			UpdateAxisCommands(cmdBar, horiz: true);
		}
		if ((setPropFlag & SetPropFlag.Vertical) != 0)
		{
			UpdateAxisCommands(cmdBar, horiz: false);
		}
		if ((setPropFlag & SetPropFlag.View3D) != 0)
		{
			// Position 84 needs Curve, the Rotated3D style and no View3D3D type property.
			// Positions 83 and 82 also need View3D to be on.
			Command commandFromPos = cmdBar.GetCommandFromPos(5);
			commandFromPos.Checked = flag;
			commandFromPos.Enabled = ((this.chart.globalAttributes.m_dwTypeProp & ChartTypePropFlags.View3D) == 0 && this.chart.HasStyle(ChartStyle.View3D));
			bool flag5 = flag && this.chart.HasStyle(ChartStyle.Rotated3D) && (this.chart.globalAttributes.m_dwTypeProp & ChartTypePropFlags.View3D3D) == 0;
			commandFromPos = cmdBar.GetCommandFromPos(84);
			commandFromPos.Enabled = flag5;
			commandFromPos.Checked = this.chart.View3D;
			flag5 &= this.chart.View3D;
			commandFromPos = cmdBar.GetCommandFromPos(83);
			commandFromPos.Enabled = flag5;
			commandFromPos = cmdBar.GetCommandFromPos(82);
			commandFromPos.Enabled = flag5;
		}
		// Sent once after any group has been updated, with -1 in every position argument.
		cmdBar.OnCommandChange(null, -1, -1, -1, -1);
	}

	internal bool UseSecondaryLabels()
	{
		// True for the Stock type or when the type properties include TransposeLabels.
		return (this.chart.globalAttributes.m_dwTypeProp & ChartTypePropFlags.TransposeLabels) != 0 || this.chart.globalAttributes.IsType(ChartType.Stock);
	}

	internal void ImportChart()
	{
		OpenFileDialog openFileDialog = new OpenFileDialog();
		openFileDialog.Filter = this.chart.GetString("ImportFilter");
		if (openFileDialog.ShowDialog() == DialogResult.OK)
		{
			// FilterIndex counts from 1, so the array order must match the entries of the
			// ImportFilter string. For example, choosing the second filter imports Text.
			FileFormat[] array = new FileFormat[3]
			{
				FileFormat.Unknown,
				FileFormat.Text,
				FileFormat.XML
			};
			Stream stream = openFileDialog.OpenFile();
			this.chart.Import(array[openFileDialog.FilterIndex - 1], stream);
			stream.Close();
		}
	}

	internal void ExportChart()
	{
		SaveFileDialog saveFileDialog = new SaveFileDialog();
		saveFileDialog.Filter = this.chart.GetString("ExportFilter");
		if (saveFileDialog.ShowDialog() == DialogResult.OK)
		{
			// Maps the chosen filter to a format. For example, FilterIndex 4 exports a Bitmap.
			FileFormat[] array = new FileFormat[5]
			{
				FileFormat.Unknown,
				FileFormat.Text,
				FileFormat.XML,
				FileFormat.Bitmap,
				FileFormat.Metafile
			};
			Stream stream = saveFileDialog.OpenFile();
			this.chart.Export(array[saveFileDialog.FilterIndex - 1], stream);
			stream.Close();
		}
	}

	internal bool HandleCommand(CommandsEventArgs commandsEventArgs)
	{
		// A UI object in objExtra supplies the hit type. Any other extra value is dropped.
		if (commandsEventArgs.objExtra is IUIObject)
		{
			return DispatchCommand(commandsEventArgs, ((IUIObject)commandsEventArgs.objExtra).HitType, commandsEventArgs.objExtra);
		}
		return DispatchCommand(commandsEventArgs, HitType.None, null);
	}

	internal bool DispatchCommand(CommandsEventArgs commandsEventArgs, HitType hitType, object extra)
	{
		// Notifications return true and dispatch nothing.
		if (commandsEventArgs.nNotify != 0)
		{
			return true;
		}
		// IDs above 30207 skip both handlers and go straight to MarkChangedByUser.
		if (commandsEventArgs.nID <= 30207)
		{
			int num = commandsEventArgs.nID;
			if (commandsEventArgs.nID2 > 0)
			{
				// A positive nID2 picks a sub-item: nID 29500 with nID2 3 sends 29503. The range
				// checks still use nID alone.
				num += commandsEventArgs.nID2;
			}
			CommandUIEventArgs commandUIEventArgs = new CommandUIEventArgs(num, hitType, extra);
			// IDs from 29440 to 30207 go to OnInternalCommand. If the chart handles the command,
			// false is returned and the chart is not marked changed.
			if (commandsEventArgs.nID >= 29440)
			{
				this.chart.OnInternalCommand(commandUIEventArgs);
				if (commandUIEventArgs.isHandled)
				{
					return false;
				}
			}
			else
			{
				// IDs below 29440 are user commands. They never mark the chart changed.
				this.chart.OnUserCommand(commandUIEventArgs);
				return false;
			}
		}
		MarkChangedByUser();
		return true;
	}

	internal void ShowPermissionError(Exception exception)
	{
		// The chart surface owns the message box, and the text comes from the chart's NoPermission
		// string.
		MessageBox.Show(this.chart.surface, this.chart.GetString("NoPermission"), null, MessageBoxButtons.OK, MessageBoxIcon.Hand);
	}

	internal void DrawColorSwatch(DrawItemCmdEventArgs e, CommandID commandID)
	{
		Rectangle bounds = e.Bounds;
		int subIndex = e.SubIndex;
		// A negative SubIndex falls back to palette entry 0.
		Color color = this.chart.chartColors.alb[(subIndex >= 0) ? subIndex : 0];
		// Colors come from surface.yo when it is set, otherwise from the surface itself.
		IUIObject iUIObject = (this.chart.surface.yo != null) ? this.chart.surface.yo : this.chart.surface;
		if (commandID != CommandID.ColorCustomColor)
		{
			// Every item except the custom color is drawn as a square. For example, 40x16 bounds
			// become 16x16, and the inflate below shrinks that to 10x10, offset 3 pixels inward.
			bounds.Width = bounds.Height;
		}
		bounds.Inflate(-3, -3);
		// In the Dirty state, border and shadow items show UI colors. Other items with a negative
		// SubIndex take e.Param as an ARGB value.
		if ((e.State & CommandState.Dirty) != 0)
		{
			switch (commandID)
			{
			case CommandID.ColorBorder:
				color = iUIObject.GetColor(UIColor.ShadowLine);
				break;
			case CommandID.ColorShadow:
				color = iUIObject.GetColor(UIColor.ShadowColor);
				break;
			default:
				if (subIndex < 0)
				{
					color = Color.FromArgb(e.Param);
				}
				break;
			}
		}
		Brush brush = new SolidBrush(color);
		e.Graphics.FillRectangle(brush, bounds);
		e.Graphics.DrawRectangle(SystemPens.ControlDark, bounds);
		brush.Dispose();
	}

	internal void DrawPatternItem(DrawItemCmdEventArgs e, CommandID commandID)
	{
		// Dirty items are left undrawn. Otherwise SubIndex must be a valid index into SchemeNames.
		if ((e.State & CommandState.Dirty) != 0)
		{
			return;
		}
		DrawHelpers.DrawColorSwatch(e.Graphics, e.Bounds, DrawHelpers.SchemeNames[e.SubIndex], (e.State & CommandState.Enabled) != 0);
	}

	internal void HandleDrawItem(object sender, DrawItemCmdEventArgs e)
	{
		// Only the four color commands and ToolbarStyle are drawn here. Every other index returns
		// without drawing.
		CommandID iD = (CommandID)e.Index;
		switch (iD)
		{
		default:
			return;
		case CommandID.DescriptionColor:
		case CommandID.ColorBorder:
		case CommandID.ColorShadow:
		case CommandID.ColorCustomColor:
			break;
		case CommandID.ToolbarStyle:
			DrawPatternItem(e, iD);
			return;
		}
		DrawColorSwatch(e, iD);
	}

	internal void HandleMeasureItem(object sender, MeasureItemCmdEventArgs e)
	{
		CommandID iD = (CommandID)e.Index;
		if (iD != CommandID.ToolbarStyle)
		{
			return;
		}
		// A fixed size, applied only to ToolbarStyle items.
		e.ItemWidth = 90;
		e.ItemHeight = 20;
	}

	internal void MarkChangedByUser()
	{
		// This runs only while the ElementFlags.True bit is clear, so the event and the snapshot
		// happen once until RestoreFromStream clears the bit.
		if ((this.chart.rz & ElementFlags.True) == 0)
		{
			this.chart.rz |= ElementFlags.True;
			SaveToStorageIfNeeded(notify: true);
		}
	}

	internal void SaveToStorageIfNeeded(bool notify)
	{
		if (notify)
		{
			this.chart.OnChangedByUser(new ChangedByUserEventArgs());
		}
		// Only the first change takes a snapshot, because an existing stream blocks a new one. The
		// EnableFlags refresh then lets position 79 see the new stream.
		if ((this.chart.personalizedFlags & PersonalizedFlags.AutoSave) != 0 && this.pageStream == null)
		{
			this.pageStream = new MemoryStream();
			this.chart.Export(FileFormat.BinaryTemplate, this.pageStream);
			this.chart.OnSetProp(SetPropFlag.EnableFlags);
		}
	}

	internal static string GetStorageFileName(Chart chart)
	{
		// Example: with no PersonalizedName, a control named Chart1 inside a parent named Form1
		// gives Form1.Chart1.chf. The PersonalizedName /Sales/Q1 gives Sales.Q1.chf.
		string text = chart.PersonalizedName;
		if (text == null)
		{
			string text2 = null;
			text = ((Control)chart).Name;
			if (text == null || text.Length == 0)
			{
				// An unnamed control falls back to Chart1.
				text = "Chart1";
			}
			if (((Control)chart).Parent != null)
			{
				text2 = ((Control)chart).Parent.Name;
			}
			if (text2 != null)
			{
				text = text2 + "." + text;
			}
		}
		if (text[0] == '/')
		{
			text = text.Substring(1);
		}
		text = text.Replace("/", ".");
		return text + ".chf";
	}

	internal static void SaveChartToStorage(Chart chart, bool flag)
	{
		IsolatedStorageFile userStoreForDomain = IsolatedStorageFile.GetUserStoreForDomain();
		string text = GetStorageFileName(chart);
		try
		{
			// CreateNew below fails if the file already exists, so any old file is deleted first.
			// A storage error here is ignored.
			userStoreForDomain.DeleteFile(text);
		}
		catch (IsolatedStorageException)
		{
		}
		try
		{
			// Storage errors while writing are swallowed, so the caller gets no sign that the save
			// failed.
			IsolatedStorageFileStream isolatedStorageFileStream = new IsolatedStorageFileStream(text, FileMode.CreateNew, userStoreForDomain);
			chart.Export(FileFormat.BinaryTemplate, isolatedStorageFileStream);
			isolatedStorageFileStream.Close();
		}
		catch (IsolatedStorageException)
		{
		}
		userStoreForDomain.Close();
	}

	internal static bool LoadChartFromStorage(Chart chart, bool personalize, bool silent)
	{
		// Returns false when the file is missing or isolated storage raises an error.
		bool result = true;
		IsolatedStorageFile userStoreForDomain = IsolatedStorageFile.GetUserStoreForDomain();
		try
		{
			IsolatedStorageFileStream isolatedStorageFileStream = new IsolatedStorageFileStream(GetStorageFileName(chart), FileMode.Open, userStoreForDomain);
			if (personalize)
			{
				// Creates the command bar if needed, so that chart.commandController exists before it is used
				// below.
				ChartToolHelper.GetCommandBar(chart, false);
				// With AutoSave on, this marking exports the chart state before the import below,
				// so RestoreFromStream can return to the state from before loading.
				if (!silent)
				{
					chart.commandController.MarkChangedByUser();
				}
				chart.OnSetProp(SetPropFlag.EnableFlags);
			}
			// The loaded template must not replace the personalization flags, so they are saved
			// here and restored after Import.
			PersonalizedFlags result2 = chart.personalizedFlags;
			chart.Import(FileFormat.BinaryTemplate, isolatedStorageFileStream);
			chart.personalizedFlags = result2;
			isolatedStorageFileStream.Close();
		}
		catch (IsolatedStorageException)
		{
			result = false;
		}
		catch (FileNotFoundException)
		{
			result = false;
		}
		userStoreForDomain.Close();
		return result;
	}

	internal void RestoreFromStream()
	{
		if (this.pageStream != null)
		{
			// Rewinds first, because the export left the position at the end of the stream.
			this.pageStream.Position = 0L;
			this.chart.Import(FileFormat.BinaryTemplate, this.pageStream);
			// Clearing the bit lets the next user change take a fresh snapshot. Setting the field
			// to null afterwards disables command 79.
			this.chart.rz &= ~ElementFlags.True;
			this.pageStream.Close();
			this.pageStream = null;
		}
	}
}
