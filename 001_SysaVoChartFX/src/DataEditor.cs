/*
 * Shows the chart's data as a scrollable grid inside a dockable bar and lets the user edit values
 * and labels in place. The bar host links itself through BarEvent.SetLinks, asks for a size
 * through BarEvent.BestSize and calls PaintClient; RecalcLayout, run whenever layoutDirty is set,
 * measures fonts and labels and counts rows and columns, and FitToRectangle then decides how many
 * fit and where scrolling starts. Rows are series and columns are points, swapped when the dock
 * position carries the vertical bit; when X values are shown each series takes an X row and a Y
 * row. A double-click hit-tests a cell and opens a temporary TextBox that arrow and Tab keys move
 * between cells, and CommitEdit raises the chart's user-edit event before writing into ChartData
 * or a label list. Slider drags and cell moves change firstRow and firstColumn, which painting and
 * hit testing both read.
 */
using System;
using System.Security;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.Design;
using System.Globalization;
using System.ComponentModel;

namespace SysaVo.ChartFX {
		/// <include file='../Help/DataEditor.xml' path='docs/class[@title="DataEditor"]/*' />
		/// <seealso cref="Chart.DataEditor"/>
		[
		TypeConverter(typeof(ExpandableObjectConverter)), 
		ToolboxItem(false)
		]
		public sealed class DataEditor : MarshalByRefObject, IBarClient, IBarClientMouse, IRequiresDisplayInfo, IPersistable, IDisposable {
			internal const int StackedRowStep = 0x2;
			internal const int SingleRowStep = 0x1;
			/// <summary>
			/// Bit masks tested against the integer value of a Docked position: the horizontal bit
			/// selects width-based sizing in BestSize and GetCompactDisplay, the vertical bit sets
			/// transposed in RecalcLayout, and the floating bit turns auto-fit off.
			/// </summary>
			private const int HorizontalDock = 0x100;
			private const int VerticalDock = 0x200;
			private const int FloatingDock = 0x400;
			internal
			ChartDisplayInfo ChartHost;
			internal
			bool AutoFitEnabled;

			/// <summary>
			/// Arrives with BarEvent.SetLinks. Most public properties dereference it without a null
			/// check, so they can only be used after the bar has been linked.
			/// </summary>
			private IBarImpl bar;
			/// <summary>
			/// Filled by RecalcLayout and exchanged with each other when transposed; they are
			/// replaced by an empty list rather than left null.
			/// </summary>
			private LabelList headerLabels, rowLabels;
			/// <summary>
			/// Taken from the owner chart in SetDisplayInfo and again at the start of every
			/// RecalcLayout; Dispose clears it, which OnEditLostFocus checks.
			/// </summary>
			internal ChartData Data;
			/// <summary>
			/// layoutDirty is raised by bar events and by setters that change sizes; PaintClient
			/// runs RecalcLayout while it is set and RecalcLayout clears it. transposed is derived
			/// from the dock position during layout.
			/// </summary>
			private bool layoutDirty, transposed;
			/// <summary>
			/// Pixel sizes from RecalcLayout: cellWidth is also the column spacing used in hit
			/// testing, rowHeight is used for header and data rows alike, and the marker widths are
			/// the strips reserved for legend markers beside labels.
			/// </summary>
			private int headerLabelWidth, rowHeaderWidth, headerMarkerWidth, rowMarkerWidth, cellWidth, rowHeight;
			/// <summary>
			/// Grid geometry: rowCount and columnCount count all rows and columns, firstRow and
			/// firstColumn are the scroll offsets, visibleRows and visibleColumns the counts that
			/// fit, and the two remainders are leftover pixels spread over the visible cells.
			/// </summary>
			private int columnStep, columnCount, rowCount, firstRow, firstColumn, visibleRows, visibleColumns, rowRemainder, columnRemainder;
			/// <summary>
			/// When true every series owns two grid rows (or columns when transposed): the even one
			/// holds X values and the odd one Y values, as GetValue decides.
			/// </summary>
			private bool showXValues;
			/// <summary>
			/// Grid coordinates of the cell under edit, -1 when none. Column 0 is the row-label
			/// column; with a header shown, row 0 is the header row and data rows start at 1.
			/// </summary>
			private int editColumn, editRow, lastPointCount;
			/// <summary>
			/// clientRect is the whole client area and dataRect the value area without header row
			/// and label column, both taken from the last PaintClient; hit testing and edit-box
			/// placement rely on them.
			/// </summary>
			private Rectangle dataRect, clientRect;
			/// <summary>
			/// Null means no font of its own; CurrentFont then falls back to the chart's font.
			/// </summary>
			private Font font;
			/// <summary>
			/// Raw user colours; the public getters pass each one to the host's GetElementColor
			/// with an element kind, and Color.Empty values are left out of designer serialization.
			/// </summary>
			private Color backColorData, textColorData, backColorDataAlternate, textColorDataAlternate, backColorHeader, textColorHeader, verticalGridColor, horizontalGridColor, backColor;
			private bool showMarkers, showHeader;
			private Interlaced interlaced;
			private ToolAlignment alignment;
			private bool showHiddenSeries;
			/// <summary>
			/// Percentage of the total area that BestSize lets the bar take in its docking
			/// direction; 0 removes the cap.
			/// </summary>
			private short maxSizePercentage;
			private bool hideXValues;
			/// <summary>
			/// Text of the cell when editing started or moved; CommitEdit skips unchanged text by
			/// comparing against it and Tab key-up puts it back into the box.
			/// </summary>
			private string originalText;
			/// <summary>
			/// Sliders are created lazily while painting and set to null when no scrolling is
			/// needed; dragSlider points at one of them only during a left-button drag.
			/// </summary>
			private SliderTrack horizontalSlider, verticalSlider, dragSlider;

			/// <include file='../Help/DataEditor.xml' path='docs/class[@title="DataEditor"]/*' />
			public DataEditor() {
				// These defaults match the defaults passed to IPersistable.Serialize. visibleRows
				// and visibleColumns stay -1 until the first layout.
				showMarkers = showHeader = true;
				interlaced = Interlaced.None;
				visibleRows = visibleColumns = -1;
				maxSizePercentage = 25;
				return;
			}

		   /// <summary>
		   /// Runs when the bar is linked: docks it at the bottom, turns on auto-size, adds the
		   /// NOERASE option flag and sets the border and a 5-pixel external gap.
		   /// </summary>
		   private void InitializeBar() {
			  ((IBarClient)bar).Docked = Docked.Bottom;
			  ((IBarClient)bar).AutoSize = true;
			  ((IBar)bar).Flags |= (BarFlags)(dwOpt.NOERASE);
			  bar.ToolBorder = ToolBorder.Default;
			  bar.ExternalGap = 5;
			  return;
		   }

		   /// <summary>
		   /// Releases the font this object owns and drops the host and data references; an edit
		   /// box that loses focus afterwards sees Data as null and returns at once.
		   /// </summary>
		   void IDisposable.Dispose() {
				DrawHelpers.ReleaseFont(ref font, false);
				ChartHost = null;
				Data = null;
				return;
		   }

		   /// <summary>
		   /// The display info must be a ChartDisplayInfo or the cast throws. The chart's data is
		   /// cached at the same time.
		   /// </summary>
		   void IRequiresDisplayInfo.SetDisplayInfo(IDisplayInfo info) {
			  ChartHost = (ChartDisplayInfo)info;
			  Data = ChartHost.OwnerChart.data;
		   }

		   /// <summary>
		   /// One method serves both directions: each call returns the stored value when reading
		   /// and writes the current one when writing, with the same defaults as the constructor.
		   /// UpdateCompact at the end needs the bar to be linked.
		   /// </summary>
		   void IPersistable.Serialize(bool reading, IPersistBase persist) {
			  font = (Font)persist.SerializeAsFont("Font", font, 0);
			  alignment = (ToolAlignment)persist.Serialize("Alignment", alignment, ToolAlignment.None);
			  interlaced = (Interlaced)persist.Serialize("Interlaced", interlaced, Interlaced.None);

			  persist.Serialize("BackColorData", ref backColorData, Color.Empty);
			  persist.Serialize("TextColorData", ref textColorData, Color.Empty);
			  persist.Serialize("BackColorDataAlternate", ref backColorDataAlternate, Color.Empty);
			  persist.Serialize("TextColorDataAlternate", ref textColorDataAlternate, Color.Empty);
			  persist.Serialize("VerticalGridColor", ref verticalGridColor, Color.Empty);
			  persist.Serialize("HorizontalGridColor", ref horizontalGridColor, Color.Empty);
			  persist.Serialize("BackColor", ref backColor, Color.Empty);

			  persist.Serialize("ShowMarkers", ref showMarkers, true);
			  persist.Serialize("ShowHeader", ref showHeader, true);
			  persist.Serialize("ShowHiddenSeries", ref showHiddenSeries, false);
			  persist.Serialize("MaxSizePercentage", ref maxSizePercentage, 25);
			  UpdateCompact();
			  return;
		   }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="AutoSize"]/*' />
		  [
		  DefaultValue(true), 
		  NotifyParentProperty(true),
		  EldevexDescription("DataEditor.AutoSize")
		  ]
		  public bool AutoSize {
				// Auto-size, dock, width, height and visibility live on the bar itself, so these
				// accessors throw if BarEvent.SetLinks has not linked it yet.
				get {
					return ((IBarClient)bar).AutoSize;
				}

				set {
					((IBarClient)bar).AutoSize = value;
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="Docked"]/*' />
		  [
		  DefaultValue(Docked.Bottom), 
		  NotifyParentProperty(true),
		  EldevexDescription("DataEditor.Docked")
		  ]
		  public Docked Docked {
				get {
					return ((IBarClient)bar).Docked;
				}

				set {
					((IBarClient)bar).Docked = value;
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="BackColor"]/*' />
		  [
		  EldevexDescription("DataEditor.BackColor"),
		  NotifyParentProperty(true)
		  ]
		  public Color BackColor {
				get {
					// The getter resolves the stored colour through the display info; the setter
					// keeps the raw value, which may be Color.Empty, and repaints.
					return ((IDisplayInfo)ChartHost).GetElementColor(ElementColor.ToolStripBack, backColor);
				}

				set {
					backColor = value;
					Invalidate();
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="BorderObject"]/*' />
		  [
		  Browsable(false), 
		  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		  ]
		  public IAdornment BorderObject {
				// The getter tolerates an unlinked bar and returns null; the setter does not
				// check.
				get {
					if (bar != null) {
						return bar.BorderObject;
					}

					return null;
				}

				set {
					bar.BorderObject = value;
					Invalidate();
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="Width"]/*' />
		  [
		  NotifyParentProperty(true),
		  EldevexDescription("DataEditor.Width")
		  ]
		  public int Width {
				get {
					return ((IBarClient)bar).Width;
				}

				set {
					((IBarClient)bar).Width = value;
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="Height"]/*' />
		  [
		  NotifyParentProperty(true),
		  EldevexDescription("DataEditor.Height")
		  ]
		  public int Height {
				get {
					return ((IBarClient)bar).Height;
				}

				set {
					((IBarClient)bar).Height = value;
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="Visible"]/*' />
		  [
		  DefaultValue(false),
		  Browsable(false),
		  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		  EldevexDescription("DataEditor.Visible")
		  ]
		  public bool Visible {
				get {
					return ((IBarClient)bar).Visible;
				}

				set {
					((IBarClient)bar).Visible = value;
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/method[@title="Invalidate(void)"]/*' />
		  public void Invalidate() {
				((IBarClient)bar).Invalidate();
				return;
		  }

		   /// <summary>
		   /// Maps a client point to grid coordinates. Example: clientRect at 0, rowHeaderWidth 50,
		   /// cellWidth 40, rowHeight 20, header shown, point (135, 45): column (135-50)/40+1 = 3
		   /// and row (45-20)/20+1 = 2, then firstColumn and firstRow are added. Column 0 and, with
		   /// a header, row 0 are not shifted by scrolling.
		   /// </summary>
		   private bool HitTestCell(int x, int y, out int row, out int column) {
			  x -= clientRect.X;
			  y -= clientRect.Y;

			  int cellRow, cellColumn = (x < rowHeaderWidth) ? 0 : ((x - rowHeaderWidth) / cellWidth) + 1;

			  if (showHeader) {
				 cellRow = (y < rowHeight) ? 0 : ((y - rowHeight) / rowHeight) + 1;
			  }
			  else {
				 cellRow = y / rowHeight;
			  }

			  // Points beyond the visible cells fail with both outputs -1; the inner test lets the
			  // (0,0) corner through so the header check below can reject it instead.
			  if (cellColumn > visibleColumns || cellRow > visibleRows) {
				 if (cellColumn + cellRow > 0 || !showHeader) {
					column = row = -1;
					return false;
				 }
			  }

			  // The header row stays 0 while scrolling; without a header, row 0 is already a data
			  // row and is shifted too.
			  if (!showHeader || cellRow > 0) {
				 cellRow += firstRow;
			  }

			  row = cellRow;

			  if (cellColumn > 0)
				 cellColumn += firstColumn;

			  column = cellColumn;

			  // The header corner returns false but its coordinates are still written, which
			  // HitTest relies on.
			  if (row == 0 && column == 0 && showHeader)
				 return false;

			  return true;
		   }

		   /// <summary>
		   /// Inverse of HitTestCell for the cell under edit. Example: rowHeaderWidth 50, cellWidth
		   /// 40, firstColumn 2, editColumn 4 gives X + 50 + (4-1-2)*40 + 1 = X + 91; rowHeight 20,
		   /// firstRow 1, editRow 3 gives Y + 41. The added 1 steps past the grid line.
		   /// </summary>
		   private void GetCellRectangle(out Rectangle rect) {
			  rect = clientRect;

			  if (editColumn != 0) {
				 rect.X += rowHeaderWidth + ((editColumn - 1 - firstColumn) * cellWidth) + 1;
				 rect.Width = cellWidth;
			  }
			  else {
				 rect.Width = rowHeaderWidth;
			  }

			  if (editRow != 0) {
				 rect.Y += ((editRow - firstRow) * rowHeight) + 1;
			  }

			  rect.Height = rowHeight;

			  // Moves the rectangle by a share of the remainder pixels proportional to its
			  // position in the visible window, so it follows the spread used when painting; the
			  // divisors are at least 1 after a layout.
			  rect.Offset((columnRemainder * (editColumn - firstColumn)) / visibleColumns, (rowRemainder * (editRow - firstRow)) / visibleRows);

			  return;
		   }

		   /// <summary>
		   /// Returns what the edit box starts with: a row label for column 0, a header label for
		   /// the header row, otherwise the formatted value divided by the axis' ScaleUnit2, or an
		   /// empty string when the value is hidden. Example: X values shown, not transposed,
		   /// header shown, editRow 5: grid row 4 maps to label 4/2 = 2, because both rows of a
		   /// series share one label.
		   /// </summary>
		   private string GetCellText(out Axis axis) {
			  axis = null;
			  double value;
			  if (editColumn == 0) {
				 int rowStep = (showXValues && !transposed) ? 2 : 1;
				 return rowLabels[ToDataIndex(showHeader ? (editRow - 1) : editRow, true) / rowStep];
			  }

			  if (editRow == 0 && showHeader) {
				 int columnStepSize = (showXValues && transposed) ? 2 : 1;
				 return headerLabels[ToDataIndex(editColumn - 1, false) / columnStepSize];
			  }

			  if (!ChartData.IsHidden(value = GetValue(showHeader ? (editRow - 1) : editRow, editColumn - 1, out axis, true)))
				 return axis.SelectValueFormat(true).FormatValue(value / axis.ScaleUnit2);

			  return string.Empty;
		   }

		   /// <summary>
		   /// Enter only moves focus to the chart; the box's LostFocus handler then commits. Escape
		   /// first sets the edit cell to -1 so that the same handler's CommitEdit call writes
		   /// nothing.
		   /// </summary>
		   private void OnEditKeyDown(object sender, KeyEventArgs e) {
			  TextBox box = (TextBox)sender;

			  switch (e.KeyCode) {
				 case Keys.Enter :
					e.Handled = true;
					ChartHost.OwnerChart.Focus();
					break;

				 case Keys.Escape :
					e.Handled = true;
					editColumn = editRow = -1;
					ChartHost.OwnerChart.Focus();
					break;

				 case Keys.Up :
				 case Keys.Down :
				 case Keys.Left :
				 case Keys.Right :
				 case Keys.Tab :
					// Arrow and Tab keys are handled only when MoveEditCell actually moves or
					// blocks the move; otherwise the key reaches the text box.
					e.Handled = MoveEditCell(box, e.KeyCode, e.Modifiers);
					break;
			  }

			  return;
		   }

		   /// <summary>
		   /// The box is multiline and accepts tabs, so a typed tab character can land in the text;
		   /// on Tab key-up the new cell's original text is restored and selected again.
		   /// </summary>
		   private void OnEditKeyUp(object sender, KeyEventArgs e) {
			  if (e.KeyCode == Keys.Tab) {
				 TextBox box = (TextBox)sender;
				 box.Text = originalText;
				 box.SelectAll();
				 e.Handled = true;
			  }
			  else {
				 e.Handled = false;
			  }

			  return;
		   }

		   /// <summary>
		   /// Moves the edit cell and returns whether the key was consumed. Without a header, row
		   /// is raised by one so rows count 1..rowCount in both modes. Tab becomes Ctrl+Right or,
		   /// with Shift, Ctrl+Left; plain Left and Right return false so the caret moves inside
		   /// the text. Down is ignored on the header row and Right on the label column.
		   /// </summary>
		   private bool MoveEditCell(TextBox box, Keys key, Keys modifiers) { // handle arrows and tabs
			  int row = editRow, column = editColumn;
			  if (!showHeader) ++row;

			  int startRow = row, startColumn = column;

			  int dx, dy; dx = dy = 0;

			  if (key == Keys.Tab) {
				 modifiers |= Keys.Control;
				 key = ((modifiers & Keys.Shift) != 0) ? Keys.Left : Keys.Right;
			  }

			  switch (key) {
				 case Keys.Up :
					dy = -1;
					break;

				 case Keys.Down :
					if (editRow > 0 || !showHeader)
					   dy = 1;
					break;

				 case Keys.Left :
					if ((modifiers & Keys.Control) == 0)
					   return false;
					dx = -1;
					// Leaving the first column to the left wraps to the last column of the row
					// above.
					if (column == 1) {
					   dx = columnCount - 1;
					   dy = -1;
					}
					break;

				 case Keys.Right :
					if ((modifiers & Keys.Control) == 0)
					   return false;
					if (editColumn > 0) {
					   dx = 1;
					   // Leaving the last column to the right wraps to the first column of the
					   // next row; with columnCount 5, column 5 gets dx -4 and dy 1, landing on
					   // column 1.
					   if (column == columnCount) {
						  dx = -(columnCount - 1);
						  dy = 1;
					   }
					}
					break;

				 default :
					return false;
			  }

			  row += dy; column += dx;

			  // A move outside the grid keeps the key consumed but changes nothing; a row or
			  // column already below 1 is allowed only when it is unchanged, as for the header row
			  // or label column.
			  if ((row < 1 && row != startRow) || row > rowCount || (column < 1 && column != startColumn) || column > columnCount)
				 return true;

			  // The current cell is committed before editRow and editColumn change, because
			  // CommitEdit reads them to find its target.
			  CommitEdit(box.Text);

			  editRow += dy; editColumn += dx;

			  // When the new row leaves the visible window the window scrolls by the same step,
			  // clamped to 0 and rowCount - visibleRows. A wrapped column move shifts firstColumn
			  // by the whole dx before clamping.
			  if (dy != 0)
				 if (row <= firstRow || row > (firstRow + visibleRows)) {
					firstRow += dy;
					firstRow = Math.Max(firstRow, 0);
					firstRow = Math.Min(firstRow, rowCount - visibleRows);

					Invalidate();
				 }

			  Axis axis; if (dx != 0)
					 if (column <= firstColumn || column > (firstColumn + visibleColumns)) {
						firstColumn += dx;
						firstColumn = Math.Max(firstColumn, 0);
						firstColumn = Math.Min(firstColumn, columnCount - visibleColumns);

						Invalidate();
					 }

			  // The box gets the new cell's text and is moved over it, so one TextBox serves the
			  // whole keyboard walk.
			  box.Text = originalText = GetCellText(out axis);
			  PositionEditBox(box);
			  box.SelectAll();

			  return true;
		   }

		   /// <summary>
		   /// Only repositions when the edit cell lies inside the grid. The box is one pixel
		   /// narrower and shorter than the cell rectangle, which itself starts one pixel past the
		   /// grid line.
		   /// </summary>
		   private void PositionEditBox(TextBox box) { // update editbox
			  if (editRow >= 0 && editRow <= rowCount && editColumn >= 0 && editColumn <= columnCount) {
				 Rectangle rect; GetCellRectangle(out rect);
				 box.Left = rect.X;
				 box.Top = rect.Y;
				 box.Size = new Size(rect.Width - 1, rect.Height - 1);
			  }

			  return;
		   }

		   /// <summary>
		   /// The edit box lives for one edit session: it commits its text, clears the edit cell,
		   /// returns focus to the chart and is disposed here.
		   /// </summary>
		   private void OnEditLostFocus(object sender, EventArgs e) { // edit box listener
			  if (Data == null) {
				 return;
			  }

			  TextBox box = (TextBox)sender;

			  CommitEdit(box.Text);

			  editColumn = editRow = -1;

			  ChartHost.OwnerChart.Focus();

			  box.Hide();
			  box.Parent = null;
			  box.Dispose();

			  return;
		   }

		   /// <summary>
		   /// Creates a borderless TextBox over the edit cell and wires its key and focus handlers.
		   /// Unless the chart reports Flipped, a label cell whose label list is empty is not
		   /// editable.
		   /// </summary>
		   private bool ShowEditBox() { // display edit box
			  if (editRow < 0 || editColumn < 0)
				 return false;

			  if (!ChartHost.OwnerChart.E1(ChartTypeEx.Flipped)) {
				 if (editColumn == 0 && rowLabels.Count == 0 || editRow == 0 && headerLabels.Count == 0)
					return false;
			  }

			  Axis axis;
			  TextBox box = new TextBox();
			  box.Text = originalText = GetCellText(out axis);

			  box.BorderStyle = BorderStyle.None;

			  Color shade, darkShade;

			  // Header cells use the header text colour and a shade of the header background; data
			  // cells use the data colours, and numeric value cells switch to right-to-left so the
			  // number sits on the right as it does when painted.
			  if (editRow == 0 && showHeader) { // col header
				 box.ForeColor = TextColorHeader;
				 DrawHelpers.GetDarkShades(BackColorHeader, out shade, out darkShade);
				 box.BackColor = shade;
			  }
			  else { // data
				 box.ForeColor = TextColorData;
				 DrawHelpers.GetDarkShades(BackColorData, out shade, out darkShade);
				 box.RightToLeft = (editColumn > 0 && axis.SelectValueFormat(true).IsNumericFormat) ? RightToLeft.Yes : RightToLeft.Inherit;
			  }

			  box.CausesValidation = false;
			  box.BackColor = shade;
			  box.Multiline = true;
			  box.WordWrap = false;
			  box.Font = Font;

			  PositionEditBox(box);

			  box.Parent = (Control)bar.Control;
			  box.Show();

			  // If wiring the handlers or taking focus raises a SecurityException it is swallowed,
			  // and the box still counts as shown.
			  try {
				 box.LostFocus += new EventHandler(OnEditLostFocus);
				 box.KeyDown += new KeyEventHandler(OnEditKeyDown);
				 box.KeyUp += new KeyEventHandler(OnEditKeyUp);
				 box.AcceptsTab = true;

				 box.Focus();
				 box.SelectAll();
			  }
			  catch (SecurityException) { }

			  return true;
		   }

		   /// <summary>
		   /// Converts grid coordinates to data indices. The header row and label column give -1
		   /// before any swap. Example, not transposed, header and X values shown, row 4, column 3:
		   /// series 3 then 3/2 = 1, point 2.
		   /// </summary>
		   private void CellToDataIndex(int row, int column, out int series, out int point) {
			  series = ToDataIndex(showHeader ? (row - 1) : row, true);
			  point = ToDataIndex(column - 1, false);

			  if (transposed)
				 DrawHelpers.SwapInts(ref point, ref series);

			  if (showXValues)
				 series /= 2;

			  return;
		   }

		   /// <summary>
		   /// Writes edited text back. Nothing happens without an edit cell or when the text equals
		   /// originalText. A series or point of -1 means a label cell, handled in the first
		   /// branch; everything else is a value.
		   /// </summary>
		   private void CommitEdit(string text) {
			  if (editRow < 0 || editColumn < 0)
				 return;

			  if (originalText.Equals(text)) { // unchanged
				 return;
			  }

			  int series, point; CellToDataIndex(editRow, editColumn, out series, out point);

			  if (series == -1 || point == -1) {
				 // Label edits raise the user-edit event with no axis; a handler that sets
				 // isHandled stops the change, and the label text used is the one left in the
				 // event arguments.
				 PointLabelEventArgs labelArgs = new PointLabelEventArgs(text, series, point, null);

				 ChartHost.OwnerChart.OnDataChangedByUser(labelArgs);
				 if (labelArgs.isHandled)
					return;

				 int index = Math.Max(series, point);
				 // A series of -1 means a point label, written to the X axis key labels when that
				 // list exists and to its labels otherwise; any other case is a series label,
				 // picked from SerKey or SerLeg by whether chart.tf is set.
				 LabelList labels = (series == -1) ?
					(ChartHost.OwnerChart.AxisX.KeyLabels != null ? ChartHost.OwnerChart.AxisX.KeyLabel : ChartHost.OwnerChart.AxisX.Label) :
					(ChartHost.OwnerChart.tf != null ? ChartHost.OwnerChart.SerKey : ChartHost.OwnerChart.SerLeg);

				 // The NoMarkers flag in chart.rj is cleared only for the label write and then
				 // restored. The list is indexed with -(index + 1), so index 2 writes at -3.
				 ChartTypeEx savedType = ChartHost.OwnerChart.rj;
				 ChartHost.OwnerChart.rj &= ~ChartTypeEx.NoMarkers;
				 labels[-(index + 1)] = labelArgs.labelText; // modified
				 ChartHost.OwnerChart.rj = savedType;

				 layoutDirty = true;
				 Invalidate();

				 return;
			  }

			  Axis axis; double oldValue = GetValue(showHeader ? (editRow - 1) : editRow, editColumn - 1, out axis, out series, out point, true);

			  // Value edits raise the same event with the axis; a handler can cancel with
			  // isHandled or replace the text through isLabelChanged.
			  PointLabelEventArgs args = new PointLabelEventArgs(text, series, point, axis);

			  ChartHost.OwnerChart.OnDataChangedByUser(args);
			  if (args.isHandled)
				 return;

			  if (args.isLabelChanged)
				 text = args.labelText;

			  double newValue;
			  // Empty text stores the fixed value 1e+108. Text the axis format cannot parse is
			  // dropped without a message, and a parsed value equal to the old one writes nothing.
			  if (text.Length == 0) {
				 newValue = 1e+108;
			  }
			  else {
				 try {
					newValue = axis.SelectValueFormat(true).ParseValue(text);

					if (newValue == oldValue) // unchanged
					   return;
				 }
				 catch (FormatException) {
					return;
				 }
			  }

			  // Y values go into Data.values between OpenData and CloseData on the LEFT channel, X
			  // values into Data.xValues on the RIGHT channel; for stacked charts the scale is
			  // recalculated after a Y change.
			  Data.dataFlags |= (TextFlags)(BI.DATA);

			  if (axis.YAxis) {
				 Data.OpenData(ChannelFlags.LEFT, 0, 0);
				 ((IDataArray)Data.values)[series, point] = newValue;
				 Data.CloseData(ChannelFlags.LEFT);
				 if ((int)ChartHost.OwnerChart.globalAttributes.m_nStacked != 0)
					ChartHost.OwnerChart.RecalcScale();
			  }
			  else {
				 Data.OpenData(ChannelFlags.RIGHT, 0, 0);
				 ((IDataArray)Data.xValues)[series, point] = newValue;
				 Data.CloseData(ChannelFlags.RIGHT);
			  }

			  return;
		   }

		   /// <summary>
		   /// Focus always moves to the chart first. Any single left click is consumed, and starts
		   /// a slider drag when it lands on a slider. A double-click writes HitTestCell's result
		   /// straight into editRow and editColumn, so a miss leaves them at -1, and opens the box
		   /// only if the chart allows editing.
		   /// </summary>
		   bool IBarClientMouse.OnMouseDown(MouseButton button, int x, int y, int clicks, int flags) {
			  ChartHost.OwnerChart.Focus();

			  if (button != MouseButton.LeftDown)
				 return false;

			  if (clicks == 1) { // start drag
				 if (horizontalSlider != null && horizontalSlider.HitTest(x, y)) { // move left 
					horizontalSlider.BeginTrack(x, y);
					dragSlider = horizontalSlider;
					((Control)bar.Control).Cursor = Cursors.NoMoveHoriz;
				 }
				 else
				 if (verticalSlider != null && verticalSlider.HitTest(x, y)) // move top
				 {
					verticalSlider.BeginTrack(x, y);
					dragSlider = verticalSlider;
					((Control)bar.Control).Cursor = Cursors.NoMoveVert;
				 }

				 return true;
			  }
			  else
			  if (clicks == 2) { // edit
				 if (ChartHost.OwnerChart.AllowEdit && HitTestCell(x, y, out editRow, out editColumn) && ShowEditBox()) {
					return true;
				 }
			  }

			  return false;
		   }

		   /// <summary>
		   /// While dragging, the slider position becomes the scroll offset. The vertical slider
		   /// counts from the bottom: rowCount 20, visibleRows 5, position 15 gives firstRow 0.
		   /// Movement is never reported as handled.
		   /// </summary>
		   bool IBarClientMouse.OnMouseMove(MouseButton button, int x, int y, int clicks, int flags) {
			  if (dragSlider != null && dragSlider.UpdatePosition(x, y)) { // drag
				 if (dragSlider.IsHorizontal) {
					firstColumn = dragSlider.Position;
				 }
				 else {
					firstRow = rowCount - visibleRows - dragSlider.Position;
				 }

				 Invalidate();
			  }

			  return false;
		   }

		   /// <summary>
		   /// Releasing the left button or leaving the control ends any drag and restores the
		   /// default cursor.
		   /// </summary>
		   bool IBarClientMouse.OnMouseUp(MouseButton button, int x, int y, int clicks, int flags) {
			  if (button == MouseButton.LeftDown) {
				 dragSlider = null;
				 ((Control)bar.Control).Cursor = Cursors.Default;
			  }

			  return false;
		   }

		   void IBarClientMouse.OnMouseLeave() {
			  dragSlider = null;
			  ((Control)bar.Control).Cursor = Cursors.Default;

			  return;
		   }

		   void IBarClientMouse.OnMouseEnter() { }
		   void IBarClientMouse.OnCancel() { }

		   /// <summary>
		   /// Dispatch point for the bar host. SetLinks must arrive before anything else since it
		   /// supplies the bar. Only ExternalGap returns a value; every other event returns 0.
		   /// </summary>
		   int IBarClient.BarEvent(BarEvent barEvent, object argument) {
			  switch (barEvent) {
				 case BarEvent.SetLinks:
					bar = (IBarImpl)argument;
					InitializeBar();
					break;

				 case BarEvent.ResetData:
					layoutDirty = true;

					// A reset that only resizes the parent marks the layout dirty without forcing
					// a repaint.
					if ((int)argument != (int)BarReset.RESET_SIZE_PARENT) {
					   Invalidate();
					}			
					break;

				 case BarEvent.RecalcLayout:
					if ((bool)argument)
					   layoutDirty = true;
					break;

				 // Measures the layout in the available area and reports the size it needs. The
				 // cap applies in the docking direction: with a 800 by 600 total and 25 percent, a
				 // horizontally docked bar may be 150 high and a vertically docked one 200 wide.
				 case BarEvent.BestSize: {
						BarBestSize bestSize = (BarBestSize)argument;

						bool horizontal = (0 != ((int)bestSize.nDockPos & HorizontalDock));
						bool vertical = (0 != ((int)bestSize.nDockPos & VerticalDock));

						int maxWidth = bestSize.rTotal.Width;
						int maxHeight = bestSize.rTotal.Height;

						if (maxSizePercentage != 0) {
						   maxWidth = maxWidth * maxSizePercentage / 100;
						   maxHeight = maxHeight * maxSizePercentage / 100;
						}

						Rectangle available;
						if (horizontal) {
						   available = new Rectangle(0, 0, bestSize.sizeAvail.Width, maxHeight);
						}
						else if (vertical) {
						   available = new Rectangle(0, 0, maxWidth, bestSize.sizeAvail.Height);
						}
						else {
						   available = new Rectangle(0, 0, bestSize.sizeAvail.Width, bestSize.sizeAvail.Height);
						}

						MeasureLayout(bestSize.gx, ref available, bestSize.bPrint); // recalculate

						// The reported size adds 8 pixels for each needed slider, the same strip
						// the sliders are painted in. The layout is marked dirty again so the next
						// paint measures against the rectangle actually granted.
						bestSize.size.Width = (rowHeaderWidth + columnStep * visibleColumns);
						bestSize.size.Height = showHeader ? (rowHeight * (visibleRows + 1)) : (rowHeight * visibleRows);
						if (NeedsHorizontalScroll()) {
						   bestSize.size.Height += 8;
						}
						if (NeedsVerticalScroll()) {
						   bestSize.size.Width += 8;
						}

						layoutDirty = true;

						break;
					}

				 case BarEvent.ExternalGap: {
						return bar.ExternalGap;
					}

				 case BarEvent.ContextMenuClick: {
						if (ChartHost.OwnerChart.ContextMenus) {
						   DrawHelpers.ShowDockMenu(ChartHost.OwnerChart, bar, (Point)argument, clientRect, new CommandEventHandler(OnContextCommand));
						}
						break;
					}
			  }

			  return 0;
		   }

		   /// <summary>
		   /// The command controller's io call decides whether this editor handles the command at
		   /// all. The font command opens a font dialog, the move command re-docks the bar, and
		   /// anything else goes back to the controller's iq.
		   /// </summary>
		   private void OnContextCommand(object sender, CommandsEventArgs args) {
			  if (!ChartHost.OwnerChart.commandController.io(args, HitType.DataEditor, this))
				 return;

			  CommandID command = (CommandID)args.nID;
			  switch (command) {
				 case CommandID.cidEditor_Font:
					Font = DrawHelpers.ShowFontDialog(Font);
					break;

				 case CommandID.mmidShowToolbarMove:
					DrawHelpers.SetDocked(this.bar, args.nID2);
					break;
				 default:
					ChartHost.OwnerChart.commandController.iq(sender, args);
					break;
			  }

			  return;
		   }

		   IBarImpl IBarClient.Bar {
				get {
					return bar;
				}
		   }

		   /// <summary>
		   /// Places a compact bar inside bounds. If the full grid, using all columns or all rows
		   /// plus one header row, does not fit, bounds are left untouched. Otherwise the size is
		   /// applied and alignment moves it: with bounds.X 0, end 500 and size 300, Center gives X
		   /// 100; Left skips the leading size and Right stops before the trailing size.
		   /// </summary>
		   void IBarClient.GetCompactDisplay(Docked dock, ref Rectangle bounds, ref Size leading, ref Size trailing) {
			  int size, end;

			  if (((int)dock & HorizontalDock) != 0) {
				 size = rowHeaderWidth + columnStep * columnCount;
				 if (size > bounds.Width) return;
				 end = bounds.Right;
				 bounds.Width = size;
			  }
			  else {
				 size = rowHeight * (rowCount + 1);
				 if (size > bounds.Height) return;
				 end = bounds.Bottom;
				 bounds.Height = size;
			  }

			  switch (alignment) {
				 default :
				 case ToolAlignment.None:
					break;

				 case ToolAlignment.Left:
					if (((int)dock & HorizontalDock) != 0) {
					   bounds.X += leading.Width;
					}
					else {
					   bounds.Y += leading.Height;
					}
					break;

				 case ToolAlignment.Center:
					if (((int)dock & HorizontalDock) != 0) {
					   bounds.X += ((end - bounds.X) - size) / 2;
					}
					else {
					   bounds.Y += ((end - bounds.Y) - size) / 2;
					}
					break;

				 case ToolAlignment.Right:
					if (((int)dock & HorizontalDock) != 0) {
					   bounds.X = (end - size) - trailing.Width;
					}
					else {
					   bounds.Y = (end - size) - trailing.Height;
					}
					break;
			  }

			  return;
		   }

		   /// <summary>
		   /// Paints in three passes over the same geometry: row labels with horizontal grid lines,
		   /// header labels with vertical grid lines, then the values, followed by the sliders.
		   /// Layout is recomputed first when dirty, since every rectangle below comes from it.
		   /// Bits 0x2 or 0x20 in the paint flags mark printing.
		   /// </summary>
		   bool IBarClient.PaintClient(PaintBar paintFlags, ref PaintInfo info) {
			  bool printing = (0 != ((int)paintFlags & (0x2 | 0x20)));

			  IGraphicsEx graphics = info.gx;
			  DrawHelpers.ApplySmoothing(graphics, (SmoothFlags)((int)ChartHost.OwnerChart.globalAttributes.m_nSmoothFlags & 4));

			  Rectangle client = info.rClient;
			  if (layoutDirty)
				 RecalcLayout(graphics, ref client, printing, ref info.rMain);

			  // dataRect starts below the header row and right of the label column; its size
			  // includes the remainder pixels.
			  clientRect = dataRect = client;

			  if (showHeader)
				 dataRect.Y += rowHeight;

			  dataRect.Height = (visibleRows * rowHeight) + rowRemainder;
			  dataRect.X += rowHeaderWidth;
			  dataRect.Width = (visibleColumns * cellWidth) + columnRemainder;

			  if (ChartHost == null) {
				 return false;
			  }

			  Chart chart = ChartHost.OwnerChart;
			  Font textFont = CurrentFont;

			  // When chart.E1 reports BarLike, the grid is drawn plain: no background fills, black
			  // text and lines, and light gray for interlacing.
			  bool plainStyle = chart.E1(ChartTypeEx.BarLike);

			  Rectangle clip = info.rClient;

			  // Padding of 2 vertical and 1 horizontal units goes through XScrToPrn, so the same
			  // values serve screen and printer output.
			  int gapY = ChartHost.XScrToPrn(2);
			  int gapX = ChartHost.XScrToPrn(1);

			  if (!plainStyle) {
				 if (showHeader) {
					Brush headerBrush = new SolidBrush(BackColorHeader);
					Rectangle header = new Rectangle(dataRect.X, client.Y, dataRect.Width, rowHeight);
					graphics.FillRectangle(headerBrush, header);
					headerBrush.Dispose();
				 }

				 Brush dataBrush = new SolidBrush(BackColorData);
				 graphics.FillRectangle(dataBrush, client.X, dataRect.Y, dataRect.Width + rowHeaderWidth, dataRect.Height);
				 dataBrush.Dispose();
			  }
			  else {
				 graphics.DrawLine(Pens.Black, dataRect.X, client.Y, dataRect.Right, client.Y); // border top row
			  }

			  // The last visible row and column are clamped to the totals, since the window can
			  // reach past the end after resizing.
			  int lastColumn = firstColumn + visibleColumns;
			  lastColumn = Math.Min(lastColumn, columnCount);

			  int lastRow = firstRow + visibleRows;
			  lastRow = Math.Min(lastRow, rowCount);

			  int firstRowIndex = ToDataIndex(firstRow, true);
			  int firstColumnIndex = ToDataIndex(firstColumn, false);

			  SeriesPainter painter = new SeriesPainter(ChartHost.OwnerChart, false, true);
			  painter.m_gx = graphics;
			  painter.BeginPaint(false);

			  int dataWidth = dataRect.Width;
			  int dataHeight = dataRect.Height;

			  bool hasLabels = rowLabels != null && rowLabels.Count != 0;

			  Rectangle cell = dataRect;
			  cell.X = client.X;
			  cell.Width = dataRect.X - client.X;

			  Rectangle line = new Rectangle(client.X, 0, dataRect.Width + (dataRect.X - client.X), 1);
			  Brush alternateBrush = null;

			  if (interlaced == Interlaced.Vertical) {
				 alternateBrush = new SolidBrush(plainStyle ? Color.LightGray : BackColorDataAlternate);
			  }

			  Brush gridBrush = new SolidBrush(plainStyle ? Color.Black : HorizontalGridColor);
			  DT rowAlignment = DrawHelpers.IsRightToLeft(ChartHost.OwnerChart.Culture) ? DT.RIGHT : DT.LEFT;
			  DrawText text, alternateText; text = alternateText = DrawText.FromDT(plainStyle ? Color.Black : TextColorData,
				 rowAlignment | DT.VCENTER | DT.SINGLELINE);

			  if (interlaced == Interlaced.Vertical) {
				 alternateText = DrawText.FromDT(plainStyle ? Color.Black : TextColorDataAlternate,
					rowAlignment | DT.VCENTER | DT.SINGLELINE);
			  }

			  // With X values shown and not transposed, two grid rows share one series: its label
			  // and marker go on the even row and the series index advances after the odd row, so
			  // rows 0 and 1 both show series 0.
			  bool paired = showXValues && !transposed; // mark every other point

			  int index; index = (paired ? firstRowIndex / 2 : firstRowIndex);

			  for (int row = firstRow; row < lastRow; row++) { // row
				 // Row bottoms are computed from the running row number scaled by MultiplyDivide
				 // over dataHeight and visibleRows, rather than by adding rowHeight, so the
				 // remainder pixels are spread without drift.
				 cell.Height = dataRect.Y + DrawHelpers.MultiplyDivide(row - firstRow + 1, dataHeight, visibleRows) - cell.Y;

				 // Without ShowHiddenSeries, invisible series are skipped so the label matches the
				 // data row that ToDataIndex picks.
				 if (!showHiddenSeries && !transposed && chart.IsMulti(null, MultiFlag.VisibleIndex)) {
					// device y is chart x
					while (!chart.GetSerieAttributes(null, index, MultiFlag.VisibleIndex).Visible)
					   ++index;
				 }

				 // Rows above the clip are not drawn but still advance the index; the first row
				 // below the clip ends the loop.
				 if (cell.Bottom >= clip.Y) {
					if (cell.Y > clip.Bottom)
					   break;

					line.Y = cell.Y;

					if (interlaced == Interlaced.Vertical) {
					   if ((row % 2) == 1) {
						  graphics.FillRectangle(alternateBrush, line.X + 1, line.Y + 1, line.Width - 1, rowHeight); // interlacing
					   }
					}

					graphics.FillRectangle(gridBrush, line); // grid

					if (!paired || ((row & 1) == 0)) {
					   string label; if (hasLabels) {
						  label = rowLabels[index];
					   }
					   else {
						  // With no labels the row shows its 1-based index in the painter's
						  // culture.
						  label = string.Format(painter.m_cultureInfo, "{0}", index + 1);
					   }

					   // The text goes into the padded cell after the marker strip; the full cell
					   // is restored so the marker and the next row start from the unpadded
					   // rectangle.
					   Rectangle saved = cell; // copy
					   cell.Inflate(-gapX, -gapY);
					   cell.X += rowMarkerWidth;
					   cell.Width -= rowMarkerWidth;

					   if (row % 2 == 0) {
						  text.DrawString(graphics, textFont, label, ref cell);
					   }
					   else {
						  alternateText.DrawString(graphics, textFont, label, ref cell);
					   }

					   cell = saved;

					   if (rowMarkerWidth != 0) {
						  DrawMarker(painter, index, ref cell, rowHeight, gapX);
					   }
					}
				 }

				 if (!paired || ((row & 1) != 0)) {
					++index;
				 }

				 cell.Y = cell.Bottom;
			  }

			  line.Y = dataRect.Bottom;

			  graphics.FillRectangle(gridBrush, line); // last one

			  if (alternateText != text) {
				 alternateText.Dispose();
			  }
			  text.Dispose();
			  gridBrush.Dispose();

			  if (alternateBrush != null) {
				 alternateBrush.Dispose();
			  }

			  hasLabels = headerLabels != null && headerLabels.Count != 0;

			  cell = dataRect;
			  cell.Y = client.Y;
			  cell.Height = dataRect.Y - client.Y;

			  if (interlaced == Interlaced.Horizontal) {
				 alternateBrush = new SolidBrush(plainStyle ? Color.LightGray : BackColorDataAlternate);
			  }

			  gridBrush = new SolidBrush(plainStyle ? Color.Black : VerticalGridColor);

			  line.X = client.X;
			  line.Y = dataRect.Y;
			  line.Width = 1;
			  line.Height = dataRect.Height + 1;

			  graphics.FillRectangle(gridBrush, line); // first one

			  line.Y = client.Y;
			  line.Height = dataRect.Height + (dataRect.Y - client.Y);

			  text = DrawText.FromDT(plainStyle ? Color.Black : TextColorHeader,
				 DT.CENTER | DT.VCENTER | DT.SINGLELINE);

			  // Header columns pair up the same way only when transposed, because then series run
			  // across the columns.
			  paired = showXValues && transposed;

			  index = (paired ? firstColumnIndex / 2 : firstColumnIndex);

			  for (int column = firstColumn; column < lastColumn; column++) { // column
				 cell.Width = dataRect.X + DrawHelpers.MultiplyDivide(column - firstColumn + 1, dataWidth, visibleColumns) - cell.X;

				 if (!showHiddenSeries && transposed && chart.IsMulti(null, MultiFlag.VisibleIndex)) {
					while (!chart.GetSerieAttributes(null, index, MultiFlag.VisibleIndex).Visible)
					   ++index;
				 }

				 if (cell.Right >= clip.X) {
					if (cell.X > clip.Right)
					   break;

					line.X = cell.X;

					if (interlaced == Interlaced.Horizontal) {
					   if ((column % 2) == 0) {
						  // Horizontal interlacing fills every even column over the whole data
						  // height, one pixel inside its grid lines.
						  graphics.FillRectangle(alternateBrush, line.X + 1, dataRect.Y + 1, cellWidth, dataRect.Height - 1); // interlacing
					   }
					}

					graphics.FillRectangle(gridBrush, line); // vline

					if (showHeader) {
					   if (!paired || ((column & 1) == 0)) {
						  string label; if (hasLabels) {
							 label = headerLabels[index];
						  }
						  else {
							 label = string.Format(painter.m_cultureInfo, "{0}", index + 1);
						  }

						  Rectangle saved = cell; // copy
						  cell.Inflate(-gapX, -gapY);
						  cell.X += headerMarkerWidth - 1;
						  cell.Width -= headerMarkerWidth;

						  text.DrawString(graphics, textFont, label, ref cell);

						  cell = saved;

						  if (headerMarkerWidth != 0) {
							 DrawMarker(painter, index, ref cell, rowHeight, gapX);
						  }
					   }
					}
				 }

				 if (!paired || ((column & 1) != 0))
					++index;

				 cell.X = cell.Right;
			  }

			  // When the window reaches past the last column, an extra vertical line closes the
			  // last drawn column.
			  if (firstColumn + visibleColumns > columnCount) {
				 line.X = cell.X;
				 graphics.FillRectangle(gridBrush, line);
			  }

			  line.X = dataRect.Right;
			  line.Height += 1;
			  graphics.FillRectangle(gridBrush, line); // last one

			  text.Dispose();
			  gridBrush.Dispose();

			  if (alternateBrush != null) {
				 alternateBrush.Dispose();
			  }

			  painter.m_px3D.EndPaint(graphics);
			  painter.EndPaint();
			  painter.Restore(); // this must be done, since otherwise we may drop shadows from the subsequent data

			  cell.X = dataRect.X;
			  alternateText = text = DrawText.FromDT(plainStyle ? Color.Black : TextColorData, DT.RIGHT | DT.VCENTER | DT.SINGLELINE);
			  if (interlaced != Interlaced.None) {
				 alternateText = DrawText.FromDT(plainStyle ? Color.Black : TextColorDataAlternate, DT.RIGHT | DT.VCENTER | DT.SINGLELINE);
			  }

			  // Values are drawn column by column, with rowIndex restarting at the first visible
			  // data row for each column; the hidden-series skips step by 2 with X values and
			  // divide by the step before asking whether the series is visible.
			  int columnIndex; columnIndex = firstColumnIndex;

			  for (int column = firstColumn; column < lastColumn; ++column) { // column
				 cell.Width = dataRect.X + DrawHelpers.MultiplyDivide(column - firstColumn + 1, dataWidth, visibleColumns) - cell.X;

				 if (cell.Right >= clip.X) {
					if (cell.X > clip.Right)
					   break;

					if (!showHiddenSeries && transposed && chart.IsMulti(null, MultiFlag.VisibleIndex)) {
					   for (int step = showXValues ? 2 : 1; !chart.GetSerieAttributes(null, columnIndex / step, MultiFlag.VisibleIndex).Visible; columnIndex += step);
					}

					cell.Y = dataRect.Y;
					cell.Inflate(-gapX, 0);

					int rowIndex; rowIndex = firstRowIndex;

					for (int row = firstRow; row < lastRow; ++row) { // row
					   cell.Height = dataRect.Y + DrawHelpers.MultiplyDivide(row - firstRow + 1, dataHeight, visibleRows) - cell.Y + 1;

					   if (cell.Bottom >= clip.Y) {
						  if (cell.Y > clip.Bottom)
							 break;

						  if (!showHiddenSeries && !transposed && chart.IsMulti(null, MultiFlag.VisibleIndex)) {
							 for (int step = showXValues ? 2 : 1; !chart.GetSerieAttributes(null, rowIndex / step, MultiFlag.VisibleIndex).Visible; rowIndex += step) ;
						  }

						  // Hidden values leave the cell empty. Visible ones are divided by the
						  // axis' ScaleUnit2 and right-aligned in the padded cell.
						  Axis axis; double value = GetValue(rowIndex, columnIndex, out axis, false);

						  if (!ChartData.IsHidden(value)) {
							 cell.Inflate(0, -gapY);

							 string label; label = axis.SelectValueFormat(true).FormatNumber(value / axis.ScaleUnit2);

							 // The plain text colour goes to even rows under vertical interlacing
							 // and even columns under horizontal interlacing; other cells use the
							 // alternate colour, which is the same object when interlacing is off.
							 if (((interlaced == Interlaced.Vertical) && ((row % 2) == 0)) || ((interlaced == Interlaced.Horizontal) && ((column % 2) == 0)))
								text.DrawString(graphics, textFont, label, ref cell);
							 else
								alternateText.DrawString(graphics, textFont, label, ref cell);

							 cell.Inflate(0, gapY);
						  }
					   }

					   ++rowIndex;

					   cell.Y = cell.Bottom;
					}

					cell.Inflate(gapX, 0);
				 }

				 ++columnIndex;
				 cell.X = cell.Right;
			  }

			  text.Dispose();
			  alternateText.Dispose();

			  // A print pass marks the layout dirty so the next screen paint measures again for
			  // the screen, and sliders are only drawn on screen.
			  if (printing) {
				 layoutDirty = true;
			  }
			  else {
				 if (NeedsHorizontalScroll()) {
					PaintHorizontalSlider(graphics);
				 }
				 else {
					horizontalSlider = null;
				 }

				 if (NeedsVerticalScroll()) {
					PaintVerticalSlider(graphics);
				 }
				 else {
					verticalSlider = null;
				 }
			  }

			  return true;
		   }

		   /// <summary>
		   /// Turns a visible position on the series axis into a real series index by skipping
		   /// invisible series; positions on the point axis, or with hidden series shown, pass
		   /// through. Example: X values shown, series 0 and 2 visible, series 1 hidden, index 2:
		   /// counting stops at series 2, giving 2*2 + 2%2 = 4, the X row of series 2.
		   /// </summary>
		   private int ToDataIndex(int index, bool isRow)
		   {
			  if (isRow == transposed) {
				 return index;
			  }

			  if (showHiddenSeries || !ChartHost.OwnerChart.IsMulti(null, MultiFlag.VisibleIndex)) {
				 return index;
			  }

			  int counted = 0, series = -1;
			  int step = (showXValues ? 2 : 1);

			  for (; counted <= index; ) {
				 ++series;

				 if (ChartHost.OwnerChart.GetSerieAttributes(null, series, MultiFlag.VisibleIndex).Visible) {
					counted += step;
				 }
			  }

			  return series * step + index % step;
		   }

		   bool IBarClient.ShowToolTips() {
			  return false;
		   }

		   bool IBarClient.GetToolTipText(Point point, ref string text) {
			  return false;
		   }

		   /// <summary>
		   /// Every point counts as a data-editor hit; the result carries the series and point
		   /// under it, derived from whatever HitTestCell wrote, even on a miss.
		   /// </summary>
		   object IBarClient.HitTest(bool exact, int x, int y, ref object result, ref HitType hitType) {
			  hitType = HitType.DataEditor;
			  int row, column;

			  HitTestCell(x, y, out row, out column);

			  int series, point;

			  CellToDataIndex(row, column, out series, out point);

			  result = new Point(series, point);

			  return this;
		   }

		   /// <summary>
		   /// A horizontal slider is needed when columns overflow and either the grid is transposed
		   /// or auto-fit is off; the vertical test mirrors it for rows.
		   /// </summary>
		   private bool NeedsHorizontalScroll() {
			  return visibleColumns < columnCount && (transposed || !AutoFitEnabled);
		   }

		   private bool NeedsVerticalScroll() {
			  return visibleRows < rowCount && (!transposed || !AutoFitEnabled);
		   }

		   /// <summary>
		   /// Paints an 8-pixel track under the data area, passing the visible share (5 of 20
		   /// columns gives 0.25), the current firstColumn and the largest offset, columnCount -
		   /// visibleColumns.
		   /// </summary>
		   private void PaintHorizontalSlider(IGraphicsEx graphics) {
			  Rectangle rect = new Rectangle(dataRect.X, dataRect.Bottom, dataRect.Width, 8);

			  if (horizontalSlider == null) {
				 horizontalSlider = new SliderTrack();
			  }

			  horizontalSlider.kp(graphics, SliderTrack.SliderFlags.X1L, BackColorData, HorizontalGridColor, ref rect, ((double)visibleColumns / (double)columnCount), firstColumn, columnCount - visibleColumns);

			  return;
		   }

		   /// <summary>
		   /// The vertical track sits right of the data area and its position is measured from the
		   /// bottom, the inverse of what OnMouseMove converts back.
		   /// </summary>
		   private void PaintVerticalSlider(IGraphicsEx graphics) {
			  Rectangle rect = new Rectangle(dataRect.Right, dataRect.Y, 8, dataRect.Height);

			  if (verticalSlider == null) {
				 verticalSlider = new SliderTrack();
			  }

			  verticalSlider.kp(graphics, SliderTrack.SliderFlags.Secondary, BackColorData, VerticalGridColor, ref rect, ((double)visibleRows / (double)rowCount), rowCount - visibleRows - firstRow, rowCount - visibleRows);

			  return;
		   }

		   /// <summary>
		   /// Draws a legend marker centred at half a row from the cell's left edge, a third of the
		   /// row height in size. It selects by point or by series with the same test RecalcLayout
		   /// uses to decide whether markers go beside header or row labels.
		   /// </summary>
		   private void DrawMarker(SeriesPainter painter, int index, ref Rectangle rect, int size, int gap) {
			  if (((int)ChartHost.m_dwTypeProp & 1) != 0 || ChartHost.OwnerChart.globalAttributes.IsType(ChartType.PointsAndFigures)) {
				 painter.m_nCurVal = index;

				 painter.SelectPoint(0, index);
			  }
			  else {
				 painter.m_nCurSer = index;

				 painter.SelectSeries(index);
			  }

			  painter.m_attributesThis.m_nMarkerSize = (short)(size / 3);

			  painter.SelectObjects();
			  painter.DrawMarkerAsLegend(rect.Left + gap + (size / 2), (rect.Top + rect.Bottom) / 2, size / 3, 0, true);

			  return;
		   }

		   private double GetValue(int row, int column, out Axis axis, bool toDataIndex) {
			  int series, point; return GetValue(row, column, out axis, out series, out point, toDataIndex);
		   }

		   /// <summary>
		   /// Reads one cell value and reports the series, point and axis it came from. Example, X
		   /// values shown, not transposed: row 3, column 2 gives series 3, odd, so it is the Y
		   /// value of series 1 at point 2 on that series' Y axis; row 2 would give the X value of
		   /// series 1 on AxisX.
		   /// </summary>
		   private double GetValue(int row, int column, out Axis axis, out int series, out int point, bool toDataIndex) {
			  if (toDataIndex) {
				 row = ToDataIndex(row, true);
				 column = ToDataIndex(column, false);
			  }

			  series = row;
			  point = column;

			  if (transposed)
				 DrawHelpers.SwapInts(ref series, ref point);

			  bool isXValue; if (showXValues) {
				 isXValue = 0 == (series & 1);
				 series /= 2;
			  }
			  else {
				 isXValue = false;
			  }

			  if (showXValues && isXValue) {
				 axis = ChartHost.OwnerChart.AxisX;
				 return ((IDataArray)Data.xValues)[series, point];
			  }

			  axis = ChartHost.OwnerChart.Axes[(int)ChartHost.OwnerChart.GetSerieAttributes(null, series, MultiFlag.YAxis).YAxis];
			  return ((IDataArray)Data.values)[series, point];
		   }

		   /// <summary>
		   /// Lays out for sizing only: the empty main rectangle sends RecalcLayout to chart.E0
		   /// instead of chart.DZ.
		   /// </summary>
		   private void MeasureLayout(IGraphicsEx graphics, ref Rectangle bounds, bool printing) {
			  Rectangle mainRect = Rectangle.Empty;

			  RecalcLayout(graphics, ref bounds, printing, ref mainRect); // without shading

			  return;
		   }

		   /// <summary>
		   /// Recomputes every layout field from the chart and the dock position, then lets
		   /// FitToRectangle choose the visible window. When no graphics is passed, one is created
		   /// from the bar and disposed at the end.
		   /// </summary>
		   private void RecalcLayout(IGraphicsEx graphics, ref Rectangle bounds, bool printing, ref Rectangle mainRect) {
			  if (ChartHost == null) {
				 return;
			  }

			  Data = ChartHost.OwnerChart.data;

			  bool ownsGraphics, truncated; Size extent; string sample; int gapY, gapX, series, points;

			  Docked docked = ((IBarClient)bar).Docked;
			  Chart chart = ChartHost.OwnerChart;
			  CultureInfo culture = chart.Culture;
			  Font textFont = CurrentFont;

			  layoutDirty = false;

			  if (printing && !mainRect.IsEmpty) { // printing with the full-size rectangle
				 chart.DZ(graphics, printing, ref mainRect);
			  }
			  else {
				 chart.E0(graphics, printing);
			  }

			  if (graphics == null) {
				 graphics = new GraphicsEx(bar.CreateGraphics());
				 ownsGraphics = true;
			  }
			  else {
				 ownsGraphics = false;
			  }

			  series = showHiddenSeries ? chart.data.seriesCount : ChartHost.m_nVisibleSeries;
			  points = Data.pointCount;

			  lastPointCount = points;
			  showXValues = ChartHost.m_bUseXData && !hideXValues;
			  transposed = (0 != ((int)docked & VerticalDock));
			  gapY = ChartHost.XScrToPrn(2);
			  gapX = ChartHost.XScrToPrn(1);

			  int fontHeight = graphics.GetFontHeight(textFont);

			  extent = new Size(0, 0);

			  // Cell width starts from the widest label measured on axes with an index above 0, Y
			  // axes always and others only when X values are shown. Example: widest label 40 with
			  // gapX 1 gives 43; font height 13 with gapY 2 gives a row height of 18.
			  foreach (Axis axis in chart.Axis) {
				 if (axis != null && axis.Index > 0) {
					if (axis.IsYAxis || showXValues) { // width
					   Size labelSize = axis.MeasureMaxLabel(graphics, textFont, true);

					   if (labelSize.Width > extent.Width) {
						  extent.Width = labelSize.Width;
					   }

					   if (labelSize.Height > extent.Height) {
						  extent.Height = labelSize.Height;
					   }
					}
				 }
			  }

			  cellWidth = extent.Width + (gapX * 2) + 1;
			  rowHeight = fontHeight + (gapY * 2) + 1;

			  // Markers go beside row labels when drawing by series, or beside header labels when
			  // the host's lowest type-property bit is set or the chart is points and figures; the
			  // transposed swap below moves them along with the labels.
			  if (showMarkers) { // display markers?
				 bool byPoint = ((int)ChartHost.m_dwTypeProp & 1) != 0 || chart.globalAttributes.IsType(ChartType.PointsAndFigures);

				 if (!byPoint) {
					rowMarkerWidth = rowHeight + gapX; headerMarkerWidth = 0;
				 }
				 else {
					headerMarkerWidth = rowHeight + gapX; rowMarkerWidth = 0;
				 }
			  }
			  else {
				 headerMarkerWidth = rowMarkerWidth = 0;
			  }

			  rowLabels = chart.tf != null && chart.tf.Count != 0 ? chart.tf : chart.te;
			  headerLabels = chart.AxisX.KeyLabels != null && chart.AxisX.KeyLabels.Count != 0 ? chart.AxisX.KeyLabels : chart.AxisX.Labels;

			  if (rowLabels == null)
				 rowLabels = LabelList.GetEmpty();

			  if (headerLabels == null)
				 headerLabels = LabelList.GetEmpty();

			  // Rows hold series and columns points; X values double the row count before any
			  // swap.
			  rowCount = series;

			  if (showXValues)
				 rowCount *= 2;

			  columnCount = points;

			  if (transposed) {
				 DrawHelpers.SwapInts(ref headerMarkerWidth, ref rowMarkerWidth);
				 DrawHelpers.SwapInts(ref columnCount, ref rowCount);

				 LabelList swap; swap = rowLabels; rowLabels = headerLabels; headerLabels = swap;
			  }

			  // Without labels, the width is measured from a sample made of the column count and a
			  // trailing space.
			  if (headerLabels.Count != 0) {
				 extent = headerLabels.GetTextExtent(graphics, textFont, false, out truncated);
			  }
			  else {
				 sample = string.Format(culture, "{0} ", columnCount);
				 extent = graphics.MeasureString(sample, textFont).ToSize();
			  }

			  headerLabelWidth = extent.Width;

			  if (rowLabels.Count != 0) {
				 extent = rowLabels.GetTextExtent(graphics, textFont, false, out truncated);
			  }
			  else {
				 sample = string.Format(culture, "{0} ", columnCount);
				 extent = graphics.MeasureString(sample, CurrentFont).ToSize();
			  }

			  rowHeaderWidth = extent.Width;

			  // Both label widths get the marker strip and four horizontal gaps, and a cell is
			  // never narrower than the widest header label.
			  headerLabelWidth += headerMarkerWidth + (gapX * 4);
			  rowHeaderWidth += rowMarkerWidth + (gapX * 4);

			  cellWidth = Math.Max(headerLabelWidth, cellWidth);
			  columnStep = cellWidth;

			  rowRemainder = columnRemainder = 0;

			  if (Data != ChartHost.OwnerChart.data) {
				 AutoFitEnabled = false;
			  }
			  else if (alignment == ToolAlignment.None && ((int)ChartHost.m_dwTypeProp & 4096) != 0 && !ChartHost.m_bUseXData) {
				 AutoFitEnabled = (((int)docked & FloatingDock) == 0) && !transposed && !ChartHost.m_bHorizontal && (rowHeaderWidth <= (ChartHost.m_rcChart.left - ChartHost.m_rcControl.left));
			  }
			  else {
				 AutoFitEnabled = false;
			  }

			  if (AutoFitEnabled) { // override refreshing variables
				 // If the chart's spacing is narrower than a cell, auto-fit is dropped; otherwise
				 // cells take that spacing and the label column stretches exactly to m_rcChart's
				 // left edge.
				 if (ChartHost.m_xyDist < cellWidth) { // too small
					AutoFitEnabled = false;
				 }
				 else {
					columnRemainder = ChartHost.m_nRemainder;
					rowHeaderWidth = ChartHost.m_rcChart.left - ChartHost.m_rcControl.left + 1;

					cellWidth = ChartHost.m_xyDist;
				 }
			  }

			  if (ownsGraphics) {
				 graphics.Dispose();
			  }

			  FitToRectangle(ref bounds);

			  return;
		   }

		   /// <summary>
		   /// Works out how many columns and rows overflow bounds and shrinks the visible counts by
		   /// the rounded-up overflow. Example: 10 columns of 40, label column 60, width 400:
		   /// (460-400)/40 = 1.5, so 2 are hidden and 8 stay visible. firstColumn and firstRow are
		   /// clamped to the hidden counts.
		   /// </summary>
		   private void FitToRectangle(ref Rectangle bounds) {
			  double extraColumns, extraRows;

			  int width, height; width = bounds.Width; height = bounds.Height;

			  int rows;

			  bool retried = false;

			  do {
				 rows = showHeader ? (rowCount + 1) : rowCount;

				 extraColumns = ((columnCount * cellWidth + rowHeaderWidth) - width) / (double)cellWidth;
				 extraRows = ((rows * rowHeight) - height) / (double)rowHeight;

				 extraColumns = Math.Max(extraColumns, 0);
				 extraRows = Math.Max(extraRows, 0);

				 int hiddenColumns = (int)Math.Ceiling(extraColumns);
				 firstColumn = Math.Min(hiddenColumns, firstColumn); visibleColumns = columnCount - hiddenColumns;
				 int hiddenRows = (int)Math.Ceiling(extraRows);
				 firstRow = Math.Min(hiddenRows, firstRow); visibleRows = rowCount - hiddenRows;

				 // Auto-fit copies the chart's mark count and scroll position instead and ends the
				 // loop at once.
				 if (AutoFitEnabled) { // follow the chart's scroll position and number of bars
					if (transposed) {
					   visibleRows = ChartHost.m_nNumMark;
					   firstRow = ChartHost.m_nScrollPos;
					}
					else {
					   visibleColumns = ChartHost.m_nNumMark;
					   firstColumn = ChartHost.m_nScrollPos;
					}

					break;
				 }
				 else {
					// A second pass runs once after taking 8 pixels off for each slider the first
					// pass found necessary, since the slider strips take room from the grid.
					if (retried) break;
					retried = true;

					if (NeedsHorizontalScroll()) {
					   height -= 8;
					   retried = true;
					}

					if (NeedsVerticalScroll()) {
					   width -= 8;
					   retried = true;
					}
				 }
			  }
			  while (retried);

			  // At least one row and column stay visible, which also keeps the divisions in
			  // painting and GetCellRectangle valid.
			  visibleRows = Math.Max(1, visibleRows);
			  visibleColumns = Math.Max(1, visibleColumns);

			  // Without auto-fit or alignment the cells widen to fill the width. Continuing the
			  // example: (400-60-1)/8 = 42, so cellWidth becomes 42 and columnRemainder 339 % 8 =
			  // 3.
			  if (!AutoFitEnabled && alignment == ToolAlignment.None) {
				 cellWidth = Math.Max(cellWidth, (width - rowHeaderWidth - 1) / visibleColumns);
				 columnRemainder = (width - rowHeaderWidth - 1) % visibleColumns;
			  }

			  return;
		   }

		   /// <summary>
		   /// Falls back from the own font to the chart's font and, without a host, to a newly
		   /// created default font.
		   /// </summary>
		   private Font CurrentFont {
				get {
					if (font != null) {
						return font;
					}

					if (ChartHost != null) {
						return ChartHost.OwnerChart.Font;
					}

					return DrawHelpers.CreateDefaultFont();
				}
		   }

		   internal bool AutoFit {
				get {
					return AutoFitEnabled;
				}
		   }

		   /// <summary>
		   /// Any alignment other than None puts the bar in compact mode, which GetCompactDisplay
		   /// then positions.
		   /// </summary>
		   private void UpdateCompact() {
			  bar.Compact = (alignment != ToolAlignment.None);
		   }

		   /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="Font"]/*' />
		   [Browsable(false)]
		   public Font Font {
				get {
					return CurrentFont;
				}

				// The previous font is released before the new one is stored, and the bar frame is
				// recalculated since row height depends on the font.
				set {
					DrawHelpers.ReleaseFont(ref font, false);
					font = value;
					bar.RecalcFrameLayout(true);
				}
		   }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="BackColorData"]/*' />
		  [
		  EldevexDescription("DataEditor.BackColorData"),
		  NotifyParentProperty(true)
		  ]
		  public Color BackColorData {
				// Each colour getter needs ChartHost to be set; it passes the raw field, possibly
				// Color.Empty, to GetElementColor with the matching element kind.
				get {
					return ChartHost.GetElementColor(ElementColor.BackData, backColorData);
				}

				set {
					backColorData = value;
					Invalidate();
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="TextColorData"]/*' />
		  [
		  EldevexDescription("DataEditor.TextColorData"),
		  NotifyParentProperty(true)
		  ]
		  public Color TextColorData {
				get {
					return ChartHost.GetElementColor(ElementColor.DocText, textColorData);
				}

				set {
					textColorData = value;
					Invalidate();
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="BackColorDataAlternate"]/*' />
		  [
		  EldevexDescription("DataEditor.BackColorDataAlternate"),
		  NotifyParentProperty(true)
		  ]
		  public Color BackColorDataAlternate {
				get {
					return ChartHost.GetElementColor(ElementColor.BackData2, backColorDataAlternate);
				}

				set {
					backColorDataAlternate = value;
					Invalidate();
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="TextColorDataAlternate"]/*' />
		  [
		  EldevexDescription("DataEditor.TextColorDataAlternate"),
		  NotifyParentProperty(true)
		  ]
		  public Color TextColorDataAlternate {
				get {
					return ChartHost.GetElementColor(ElementColor.DocText2, textColorDataAlternate);
				}

				set {
					textColorDataAlternate = value;
					Invalidate();
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="BackColorHeader"]/*' />
		  [
		  EldevexDescription("DataEditor.BackColorHeader"),
		  NotifyParentProperty(true)
		  ]
		  public Color BackColorHeader {
				get {
					return ChartHost.GetElementColor(ElementColor.BackHdr, backColorHeader);
				}

				set {
					backColorHeader = value;
					Invalidate();
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="TextColorHeader"]/*' />
		  [
		  NotifyParentProperty(true),
		  EldevexDescription("DataEditor.TextColorHeader")
		  ]
		  public Color TextColorHeader {
				get {
					return ChartHost.GetElementColor(ElementColor.DocTextHdr, textColorHeader);
				}

				set {
					textColorHeader = value;
					Invalidate();
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="VerticalGridColor"]/*' />
		  [
		  EldevexDescription("DataEditor.VerticalGridColor"),
		  NotifyParentProperty(true)
		  ]
		  public Color VerticalGridColor {
				get {
					return ChartHost.GetElementColor(ElementColor.DocGridLines, verticalGridColor);
				}

				set {
					verticalGridColor = value;
					Invalidate();
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="HorizontalGridColor"]/*' />
		  [
		  EldevexDescription("DataEditor.HorizontalGridColor"),
		  NotifyParentProperty(true)
		  ]
		  public Color HorizontalGridColor {
				get {
					return ChartHost.GetElementColor(ElementColor.DocGridLines, horizontalGridColor);
				}

				set {
					horizontalGridColor = value;
					Invalidate();
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="Alignment"]/*' />
		  [
		  DefaultValue(ToolAlignment.None), 
		  EldevexDescription("DataEditor.Alignment"),
		  NotifyParentProperty(true)
		  ]
		  public ToolAlignment Alignment
		  {
				get {
					return alignment;
				}

				// Alignment changes compact mode and the stretching done in FitToRectangle, so the
				// layout is marked dirty as well.
				set {
					alignment = value;
					UpdateCompact();
					layoutDirty = true;
					Invalidate();
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="ToolBorder"]/*' />
		  [
		  EldevexDescription("DataEditor.ToolBorder"),
		  NotifyParentProperty(true), 
		  DefaultValue(ToolBorder.Default)
		  ]
		  public ToolBorder ToolBorder {
				get {
					return bar.ToolBorder;
				}

				set {
					bar.ToolBorder = value;
					bar.RecalcFrameLayout(true);
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="Interlaced"]/*' />
		  [
		  EldevexDescription("DataEditor.Interlaced"),
		  NotifyParentProperty(true), 
		  DefaultValue(Interlaced.None)
		  ]
		  public Interlaced Interlaced {
				get {
					return interlaced;
				}

				set {
					interlaced = value;
					Invalidate();
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="ShowMarkers"]/*' />
		  [
		  EldevexDescription("DataEditor.ShowMarkers"),
		  NotifyParentProperty(true), 
		  DefaultValue(true)
		  ]
		  public bool ShowMarkers {
				get {
					return showMarkers;
				}

				// Marker visibility changes the label widths, so layout is redone on the next
				// paint.
				set {
					showMarkers = value;
					layoutDirty = true;
					Invalidate();
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="ShowHeader"]/*' />
		  [
		  EldevexDescription("DataEditor.ShowHeader"),
		  NotifyParentProperty(true), 
		  DefaultValue(true)
		  ]
		  public bool ShowHeader {
				get {
					return showHeader;
				}

				// Header, hidden-series and X-value settings change the bar's size, so the whole
				// frame is laid out again.
				set {
					showHeader = value;
					bar.RecalcFrameLayout(true);
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="ShowHiddenSeries"]/*' />
		  [
		  EldevexDescription("DataEditor.ShowHiddenSeries"),
		  NotifyParentProperty(true), 
		  DefaultValue(false)
		  ]
		  public bool ShowHiddenSeries {
				get {
					return showHiddenSeries;
				}

				set {
					showHiddenSeries = value;
					bar.RecalcFrameLayout(true);
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="ScrollPosition"]/*' />
		  [
		  EldevexDescription("DataEditor.ScrollPosition"),
		  Browsable(false), 
		  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		  ]
		  public int ScrollPosition {
				// Scrolls along the point axis: rows when transposed, columns otherwise. The value
				// is not clamped here; the next layout clamps it to the number of hidden cells.
				get {
					return transposed ? firstRow : firstColumn;
				}

				set {
					if (transposed)
					   firstRow = value;
					else
					   firstColumn = value;

					Invalidate();
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="MaxSizePercentage"]/*' />
		  [
		  EldevexDescription("DataEditor.MaxSizePercentage"),
		  Browsable(false), 
		  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		  ]
		  public short MaxSizePercentage {
				get {
					return maxSizePercentage;
				}

				// Only repaints; the new cap takes effect the next time the host asks for the best
				// size.
				set {
					maxSizePercentage = value;
					Invalidate();
				}
		  }

		  /// <include file='../Help/DataEditor.xml' path='docs/public/prop[@title="HideXValues"]/*' />
		  [
		  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), 
		  Browsable(false),
		  EldevexDescription("DataEditor.HideXValues")
		  ]
		  public bool HideXValues
		  {
				get {
					return hideXValues;
				}

				set {
					hideXValues = value;
					bar.RecalcFrameLayout(true);
				}
		  }

		  /// <summary>
		  /// Designer serialization hooks: width and height are saved only when auto-size is off,
		  /// the font only when one is set, and colours only when not Color.Empty.
		  /// </summary>
		  [EditorBrowsable(EditorBrowsableState.Never)]
		  public bool ShouldSerializeWidth() {
				return !((IBarClient)bar).AutoSize;
		  }

		  [EditorBrowsable(EditorBrowsableState.Never)]
		  public bool ShouldSerializeHeight() {
				return !((IBarClient)bar).AutoSize;
		  }

		  [EditorBrowsable(EditorBrowsableState.Never)]
		  public bool ShouldSerializeBackColor() {
				return backColor != Color.Empty;
		  }

		  [EditorBrowsable(EditorBrowsableState.Never)]
		  public bool ShouldSerializeFont() {
				return !(font == null);
		  }

		  [EditorBrowsable(EditorBrowsableState.Never)]
		  public bool ShouldSerializeBackColorData() {
				return backColorData != Color.Empty;
		  }

		  [EditorBrowsable(EditorBrowsableState.Never)]
		  public bool ShouldSerializeTextColorData() {
				return textColorData != Color.Empty;
		  }

		  [EditorBrowsable(EditorBrowsableState.Never)]
		  public bool ShouldSerializeBackColorDataAlternate() {
				return backColorDataAlternate != Color.Empty;
		  }

		  [EditorBrowsable(EditorBrowsableState.Never)]
		  public bool ShouldSerializeTextColorDataAlternate() {
				return textColorDataAlternate != Color.Empty;
		  }

		  [EditorBrowsable(EditorBrowsableState.Never)]
		  public bool ShouldSerializeBackColorHeader() {
				return backColorHeader != Color.Empty;
		  }

		  [EditorBrowsable(EditorBrowsableState.Never)]
		  public bool ShouldSerializeTextColorHeader() {
				return textColorHeader != Color.Empty;
		  }

		  [EditorBrowsable(EditorBrowsableState.Never)]
		  public bool ShouldSerializeVerticalGridColor() {
				return verticalGridColor != Color.Empty;
		  }

		  [EditorBrowsable(EditorBrowsableState.Never)]
		  public bool ShouldSerializeHorizontalGridColor() {
				return horizontalGridColor != Color.Empty;
		  }
		}
	}
