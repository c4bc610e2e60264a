using System;
using System.Collections;
using System.Windows.Forms;
using System.Drawing;
using Infragistics.Shared;
using Infragistics.Win;
using System.Drawing.Drawing2D;
using Infragistics.Win.UltraWinDock.Menus;

#region PaneSettingsKeyIndex

/// <summary>
/// Holds four static tables, so one set is shared by every user in the application domain.
/// </summary>
internal class PaneSettingsKeyIndex
{
	/// <summary>
	/// Each field holds null until something assigns a table, so every reader has to check for null
	/// first.
	/// </summary>
	internal static System.Collections.Hashtable FirstTable;
	internal static System.Collections.Hashtable SecondTable;
	internal static System.Collections.Hashtable ThirdTable;
	internal static System.Collections.Hashtable FourthTable;
	internal static System.Collections.Hashtable PropertyIndex;
}

#endregion // PaneSettingsKeyIndex

namespace Infragistics.Win
{
    #region Hook types

	/// <summary>
	/// The handler for key hook notifications, which follows the usual sender and event-args
	/// pattern.
	/// </summary>
	internal delegate void KeyHookHandler( object sender, KeyHookEventArgs e );

	/// <summary>
	/// The values are explicit, so reordering the members does not change what an integer cast or a
	/// stored value means.
	/// </summary>
	internal enum KeyHookEventType
	{
		Collapsed = 0,
		Expanded = 1
	}

	/// <summary>
	/// The values are explicit and contiguous from 0 to 3, so the members can be reordered without
	/// changing any stored value.
	/// </summary>
	internal enum MouseMessageType
	{
		Caption = 0,
		Content = 1,
		Edge = 2,
		Grip = 3,
		MouseDown = 4,
		MouseUp = 5,
		MouseMove = 6,
		DoubleClick = 7
	}

	/// <summary>
	/// The handler for mouse hook notifications, which follows the same pattern as KeyHookHandler.
	/// </summary>
	internal delegate void MouseHookHandler( object sender, MouseHookEventArgs e );

    #endregion // Hook types

    #region DefaultableOrientation

	/// <summary>
	/// Specifies the orientation of a the splitters between <see cref="DockablePaneBase"/> objects in the event that a pane has a default
	/// setting based on its parent.
	/// </summary>
	/// <remarks>
	/// <p class="body"><b>Horizontal</b> and <b>Vertical</b> both refer to the orientation of the splitter.</p>
	/// <p class="body"><b>Default</b> is only valid when the property receiving the value is on a <see cref="DockAreaPane"/>
	/// and refers to the <see cref="ControlPane.DefaultHeaderPlacement"/> property.</p>
	/// </remarks>
	/// <seealso cref="DockAreaPane.DefaultHeaderPlacement"/>
	public enum DefaultableOrientation
	{
        /// <summary>
        /// The setting should be inherited from the container.
        /// </summary>
		Default,
        /// <summary>
        /// The pane will be placed so that the splitters are horizontal so that
        /// panes will be one above the other.
        /// </summary>
		Horizontal,
        /// <summary>
        /// The pane will be placed so that the splitters are vertical so that panes
        /// will be side by side.
        /// </summary>
		Vertical
	}
	#endregion // DefaultableOrientation
}

namespace Infragistics.Win.UltraWinDock
{
    #region IMouseHandler

	/// <summary>
	/// Implementers get the Windows Forms MouseEventArgs for every call, including
	/// HandleMouseLeave. Control.MouseLeave itself only supplies EventArgs, so the caller has to
	/// build the args for a leave.
	/// </summary>
	internal interface IMouseHandler
	{
		void HandleMouseDown( System.Windows.Forms.MouseEventArgs e );
		void HandleMouseUp( System.Windows.Forms.MouseEventArgs e );
		void HandleMouseMove( System.Windows.Forms.MouseEventArgs e );
		void HandleMouseLeave( System.Windows.Forms.MouseEventArgs e );
	}

    #endregion // IMouseHandler

    #region IKeyHandler

	/// <summary>
	/// Only key down and key up are routed here; this interface has no key-press member.
	/// </summary>
	internal interface IKeyHandler
	{
		void HandleKeyDown( System.Windows.Forms.KeyEventArgs e );
		void HandleKeyUp( System.Windows.Forms.KeyEventArgs e );
	}

    #endregion // IKeyHandler

    #region Internal enums

	/// <summary>
	/// The values are explicit, so a cast from an int keeps the same meaning if members are
	/// reordered.
	/// </summary>
	internal enum PaneAction
	{
		Activate = 0,
		Close = 1,
		Float = 2
	}

	/// <summary>
	/// The values are contiguous from 0 to 10, so there are 11 commands. A new command should take
	/// 11 so that existing values keep their meaning.
	/// </summary>
	internal enum PaneCommand
	{
		Show = 0,
		Hide = 1,
		Dock = 2,
		Undock = 3,
		Pin = 4,
		Unpin = 5,
		Maximize = 6,
		Minimize = 7,
		Restore = 8,
		Resize = 9,
		Move = 10
	}

	/// <summary>
	/// The values are explicit and run from 0 to 6. Start is 0, so it is also
	/// default(SizeAdjustMode).
	/// </summary>
	internal enum SizeAdjustMode
	{
		Start = 0,
		Stop = 1,
		Pause = 2,
		Resume = 3,
		Reset = 4,
		Skip = 5,
		Finish = 6
	}

	/// <summary>
	/// This enum mixes edge positions (0 to 4) with sequence positions (5 to 8), and each value is
	/// fixed.
	/// </summary>
	internal enum ButtonPlacement
	{
		Left = 0,
		Right = 1,
		Top = 2,
		Bottom = 3,
		Center = 4,
		First = 5,
		Last = 6,
		Previous = 7,
		Next = 8
	}

	/// <summary>
	/// The visual states are numbered 0 to 8. Normal is 0 and is also the default value of the
	/// type.
	/// </summary>
	internal enum CaptionPart
	{
		Normal = 0,
		Hover = 1,
		Pressed = 2,
		Disabled = 3,
		Focused = 4,
		Selected = 5,
		Checked = 6,
		Indeterminate = 7,
		Active = 8
	}

    #endregion // Internal enums

    #region IDockPaneHost

	/// <summary>
	/// The host exposes its docked area pane, its control and its manager. SetHostSize takes a Size
	/// by value, so changing the argument afterwards does not affect the host.
	/// </summary>
	internal interface IDockPaneHost
	{
		void SetHostSize( System.Drawing.Size size );
        DockAreaPane DockAreaPane { get; }
		System.Windows.Forms.Control Host { get; }
		UltraDockManager Manager { get; }
	}

    #endregion IDockPaneHost

    #region DockManagerEventIds

	/// <summary>
	/// Identifier for events
	/// </summary>
	public enum DockManagerEventIds
	{
		/// <summary>
		/// No values are given, so each id equals its position: MouseEnterElement is 0 and
		/// AfterHideFlyout is 16. Inserting a member shifts every later id.
		/// </summary>
		MouseEnterElement,
		MouseLeaveElement,
		AfterDockChange,
		AfterPaneButtonClick,
		/// <summary>
		/// The numbering follows declaration order, not the order in which events fire:
		/// AfterSplitterDrag is 4 and BeforeSplitterDrag is 7.
		/// </summary>
		AfterSplitterDrag,
		BeforeDockChange,
		BeforeDockChangeStart,
		BeforeSplitterDrag,
		/// <summary>
		/// The window docking area splitter raises this id on a double-click, passing a
		/// PanesEventArgs that holds the single docked area pane.
		/// </summary>
		DoubleClickSplitterBar,
		InitializePane,
		PaneActivate,
		PaneDeactivate,
		BeforePaneButtonClick,
		BeforeToggleDockState,
		AfterToggleDockState,
		BeforeShowFlyout,
		AfterHideFlyout
	}

    #endregion DockManagerEventIds 

    #region DockManagerEventGroups

	/// <summary>
	/// Identifiers grouping the events
	/// </summary>
	public enum DockManagerEventGroups
	{
		/// AllEvents
		AllEvents = 0,
        /// <summary>
        /// BeforeEvents
        /// </summary>
        BeforeEvents = 1,
        /// <summary>
        /// AfterEvents
        /// </summary>
        AfterEvents = 2
	}

    #endregion // DockManagerEventGroups

    #region Types
    #region BeforeDockChangeEventHandler
    /// <summary>
    /// A delegate associated with the <see cref="UltraDockManager.BeforeDockChange"/> event.
    /// </summary>
    /// <param name="sender">The <see cref="UltraDockManager"/> object which raised the event.</param>
    /// <param name="e">A <see cref="BeforeDockChangeEventArgs"/> object.</param>
    public delegate void BeforeDockChangeEventHandler( object sender, BeforeDockChangeEventArgs e );
    #endregion // BeforeDockChangeEventHandler

    #region CancelableControlPaneEventHandler
    /// <summary>
    /// A delegate associated with <see cref="UltraDockManager"/>
    /// </summary>
    /// <param name="sender">The <see cref="UltraDockManager"/> object which raised the event.</param>
    /// <param name="e">A <see cref="CancelableControlPaneEventArgs"/> object.</param>
    public delegate void CancelableControlPaneEventHandler( object sender, CancelableControlPaneEventArgs e );
    #endregion // CancelableControlPaneEventHandler

    #region CancelablePaneButtonEventHandler
    /// <summary>
    /// A delegate associated with various <see cref="UltraDockManager"/> events of the form XXXXPaneButtonXXXX.
    /// </summary>
    /// <param name="sender">The <see cref="UltraDockManager"/> object which raised the event.</param>
    /// <param name="e">A <see cref="CancelablePaneButtonEventArgs"/> object.</param>
    public delegate void CancelablePaneButtonEventHandler( object sender, CancelablePaneButtonEventArgs e );
    #endregion // CancelablePaneButtonEventHandler

    #region CancelablePaneEventHandler
    /// <summary>
    /// A delegate associated with <see cref="UltraDockManager"/>
    /// </summary>
    /// <param name="sender">The <see cref="UltraDockManager"/> object which raised the event.</param>
    /// <param name="e">A <see cref="CancelablePaneEventArgs"/> object.</param>
    public delegate void CancelablePaneEventHandler( object sender, CancelablePaneEventArgs e );
    #endregion // CancelablePaneEventHandler

    #region CancelablePanesEventHandler
    /// <summary>
    /// A delegate associated with <see cref="UltraDockManager"/>
    /// </summary>
    /// <param name="sender">The <see cref="UltraDockManager"/> object which raised the event.</param>
    /// <param name="e">A <see cref="CancelablePanesEventArgs"/> object.</param>
    public delegate void CancelablePanesEventHandler( object sender, CancelablePanesEventArgs e );
    #endregion // CancelablePanesEventHandler

    #region ControlPaneEventHandler
    /// <summary>
    /// A delegate associated with <see cref="UltraDockManager"/>
    /// </summary>
    /// <param name="sender">The <see cref="UltraDockManager"/> object which raised the event.</param>
    /// <param name="e">A <see cref="ControlPaneEventArgs"/> object.</param>
    public delegate void ControlPaneEventHandler( object sender, ControlPaneEventArgs e );
    #endregion // ControlPaneEventHandler

    #region InitializePaneEventHandler
    /// <summary>
    /// A delegate associated with the <see cref="UltraDockManager.InitializePane"/> event.
    /// </summary>
    /// <param name="sender">The <see cref="UltraDockManager"/> object which raised the event.</param>
    /// <param name="e">A <see cref="InitializePaneEventArgs"/> object.</param>
    public delegate void InitializePaneEventHandler( object sender, InitializePaneEventArgs e );
    #endregion // InitializePaneEventHandler

    #region PaneEventHandler
    /// <summary>
    /// A delegate associated with <see cref="UltraDockManager"/> events where only a single <see cref="DockablePaneBase"/> 
    /// is specified.
    /// </summary>
    /// <param name="sender">The <see cref="UltraDockManager"/> object which raised the event.</param>
    /// <param name="e">A <see cref="PaneEventArgs"/> object.</param>
    public delegate void PaneEventHandler( object sender, PaneEventArgs e );
    #endregion // PaneEventHandler

    #region PanesEventHandler
    /// <summary>
    /// A delegate associated with various <see cref="UltraDockManager"/> events
    /// that are raised when one or more <see cref="DockablePaneBase"/> objects
    /// are the target of the event.
    /// </summary>
    /// <param name="sender">The <see cref="UltraDockManager"/> object which raised the event.</param>
    /// <param name="e">A <see cref="PanesEventArgs"/> object.</param>
    public delegate void PanesEventHandler( object sender, PanesEventArgs e );
    #endregion // PanesEventHandler

    #region PaneButtonEventHandler

    /// <summary>
    /// A delegate associated with various <see cref="UltraDockManager"/> events of the form XXXXPaneButtonXXXX.
    /// </summary>
    /// <param name="sender">The <see cref="UltraDockManager"/> object which raised the event.</param>
    /// <param name="e">A <see cref="PaneButtonEventArgs"/> object.</param>
    public delegate void PaneButtonEventHandler( object sender, PaneButtonEventArgs e );

    #endregion // PaneButtonEventHandler
    #endregion // Types

    #region PanePosition

	/// <summary>
	/// Specifies the position for a <see cref="DockablePaneBase"/> relative to another pane.
	/// </summary>
	/// <remarks>
	/// <p class="body">This enum is used by the <see cref="UltraDockManager.DockTo(DockablePaneBase,DockablePaneBase,DockedLocation,int)"/> method.</p>
	/// </remarks>
	public enum PanePosition
	{
		/// <summary>
		/// Dock the pane as a child of another pane.
		/// </summary>
		Child,
		/// <summary>
		/// Dock the pane as the first pane in the <see cref="DockablePaneBase.Panes"/>
		/// collection of another pane.
		/// </summary>
		First,
		/// <summary>
		/// Dock the pane as the last pane in the <see cref="DockablePaneBase.Panes"/>
		/// collection of another pane.
		/// </summary>
		Last,
		/// <summary>
		/// Dock the pane as the next child of the <see cref="DockablePaneBase.ParentPane"/>
		/// after the specified pane.
		/// </summary>
		Next,
		/// <summary>
		/// Dock the pane as the previous child of the <see cref="DockablePaneBase.ParentPane"/>
		/// before the specified pane.
		/// </summary>
		Previous,
		Within
	}
	#endregion // PanePosition

    #region CaptionButtonAlignment

	/// <summary>
	/// Specifies the position of the caption buttons within the caption of a <see cref="DockablePaneBase"/>
	/// </summary>
	/// <remarks>
	/// <p class="body">Set this property to <see cref="CaptionButtonAlignment.Far"/> to place the buttons
	/// on the right edge of the caption ignoring <see cref="UltraDockManager.Appearance"/> with <see cref="Caption.TextAlignment"/>
	/// specified as left.</p>
	/// </remarks>
	/// <seealso cref="UltraDockManager.CaptionButtonAlignment"/>
	/// <seealso cref="UltraDockManager.CaptionButtonStyle"/>
	/// <seealso cref="UltraDockManager.PinButtonBehavior"/>
	public enum CaptionButtonAlignment
	{
        /// <summary>
        /// The buttons will be aligned to the right edge of the caption.
        /// </summary>
		Far,
        /// <summary>
        /// The buttons will be aligned to the right after the text.
        /// </summary>
        Near,
		Default = Far
	}

	#endregion // CaptionButtonAlignment

    #region CaptionStyle

	/// <summary>
	/// Used to specify the <see cref="UltraDockManager.CaptionStyle"/>
	/// </summary>
	/// <seealso cref="UltraDockManager.CaptionStyle"/>
	/// <seealso cref="UltraDockManager.WindowStyle"/>
	/// <seealso cref="UltraDockManager.TabStyle"/>
	public enum CaptionStyle
	{
        /// <summary>
        /// The captions will be drawn using the current value of <see cref="UltraDockManager.WindowStyle"/> and
        /// <see cref="UltraDockManager.TabStyle"/>
        /// </summary>
		Default,
        /// <summary>
        /// The captions will be drawn using the &quot;VSNet&quot; style.
        /// </summary>
		VSNet,
        /// <summary>
        /// The captions will be drawn using the &quot;Windows&quot; style.
        /// </summary>
		Windows,
        /// <summary>
        /// The captions will be drawn using the &quot;VC6&quot; style.
        /// </summary>
		VC6
	}

	#endregion // CaptionStyle

    #region CloseButtonBehavior

	/// <summary>
	/// Specifies what is closed when the close button of a tab group is clicked.
	/// </summary>
	public enum CloseButtonBehavior
	{
        /// <summary>
        /// The default behavior is used.
        /// </summary>
		Default = 0,
        /// <summary>
        /// The whole tab group is closed.
        /// </summary>
		CloseTabGroup = 1,
        /// <summary>
        /// Only the active tab is closed.
        /// </summary>
		CloseActiveTab = 2
	}

	#endregion // CloseButtonBehavior

    #region PinButtonBehavior

	/// <summary>
	/// Specifies what is pinned or unpinned when the pin button of a tab group is clicked.
	/// </summary>
	public enum PinButtonBehavior
	{
        /// <summary>
        /// The default behavior is used.
        /// </summary>
		Default = 0,
        /// <summary>
        /// The whole tab group is pinned or unpinned.
        /// </summary>
		PinTabGroup = 1,
        /// <summary>
        /// Only the active tab is pinned or unpinned.
        /// </summary>
		PinActiveTab = 2
	}

	#endregion // PinButtonBehavior

    #region ChildPaneStyle

	/// <summary>
	/// Determines how the <see cref="DockablePaneBase"/> objects contained in <see cref="DockablePaneBase.Panes"/> collection will be arranged.
	/// </summary>
	public enum ChildPaneStyle
	{
		/// <summary>
		/// The panes will be organized horizontally, i.e. each pane will share a horizontal
		/// edge, from left to right according to its index.
		/// </summary>
		VerticalSplit,
		/// <summary>
		/// The panes will be arranged vertically, i.e. each pane will share a vertical edge
		/// from top to bottom according to its index.
		/// </summary>
		HorizontalSplit,
		/// <summary>
		/// The panes will be organized so that they are contained in a single area and only
		/// one will be visible at a time.
		/// </summary>
		TabGroup,
        /// <summary>
        /// The panes will be organized so that only one is visible at a time similar to a TabGroup.
        /// However, because the tabs are placed outside of the windox area, the style of sliding windows is achieved.
        /// Tabs are placed outside of the window linearly depending on the <see cref="SlidingGroupOrientation"/> property. 
        /// Only one of those groups of tabs may slide out over the dockable window hence sliding group.
        /// </summary>
		SlidingGroup
    }

	#endregion // ChildPaneStyle


    #region DockedState

    /// <summary>
    /// Specifies the state of a <see cref="DockablePaneBase"/>
    /// </summary>
    /// <seealso cref="DockStatePropertyEditor"/>
    /// <seealso cref="DockablePaneBase.State"/>
    /// <seealso cref="DockablePaneBase.Show(DockedState)"/>
    /// <seealso cref="UltraDockManager.FloatAt(DockablePaneBase,System.Drawing.Rectangle)"/>
    /// <seealso cref="UltraDockManager.FloatAt(DockablePaneBase,int,int,int,int)"/>
    public enum DockedState
    {
        /// <summary>
        /// The pane is floating.
        /// </summary>
        Floating,
        /// <summary>
        /// The pane is docked.
        /// </summary>
        Docked
    }
    #endregion DockedState

    #region DockedLocation
    /// <summary>
    /// Specifies the <see cref="DockablePaneBase.DockedLocation"/>
    /// </summary>
    /// <remarks>
    /// <p class="body">Splitters for <see cref="DockablePaneBase"/> objects docked on the left or right will be vertical, and splitters for panes docked on the bottom or top
    /// will be horizontal.</p>
    /// </remarks>
    /// <seealso cref="DockablePaneBase.DockedLocation"/>
    /// <seealso cref="DockablePaneBase.SetDockedState"/>
    /// <seealso cref="DockablePaneBase.ToggleDockedState"/>
    /// <seealso cref="DockStatePropertyEditor"/>
    /// <seealso cref="ResizeMode"/>
    /// <seealso cref="UltraDockManager.DockTo(DockablePaneBase,DockableWindow,DockedLocation,int,int)"/>
    /// <seealso cref="UltraDockManager.SplitterBarWidth"/>
    public enum DockedLocation
    {
        /// Undocked
        Floating,
        /// <summary>
        /// Docks the <see cref="DockablePaneBase"/> to the left.
        /// </summary>
        DockedLeft,
        /// <summary>
        /// Docks the <see cref="DockablePaneBase"/> to the right.
        /// </summary>
        DockedRight,
        /// <summary>
        /// Docks the <see cref="DockablePaneBase"/> to the bottom.
        /// </summary>
        DockedBottom,
        /// <summary>
        /// Docks the <see cref="DockablePaneBase"/> to the top.
        /// </summary>
        DockedTop
    }
    #endregion DockedLocation

    #region DockedSide
    /// <summary>
    /// Identifies a side of the docking container.
    /// </summary>
    public enum DockedSide
    {
        /// <summary>
        /// The left side.
        /// </summary>
        Left = 0,
        /// <summary>
        /// The top side.
        /// </summary>
        Top = 1,
        /// <summary>
        /// The bottom side.
        /// </summary>
        Bottom = 2,
        /// <summary>
        /// The right side.
        /// </summary>
        Right = 3
    }
    #endregion DockedSide

    #region Location
    /// <summary>
    /// Specifies the position of a <see cref="DockedCaptionAreaUIElement"/> relative to its parent
    /// <see cref="DockAreaPane"/>.
    /// </summary>
    /// <seealso cref="UltraDockManager.CaptionLocation"/>
    public enum Location
    {
        /// <summary>
        /// Positions the <see cref="DockedCaptionAreaUIElement"/> above the tabs of the <see cref="DockAreaPane"/>.
        /// </summary>
        Default,
        /// <summary>
        /// Positions the <see cref="DockedCaptionAreaUIElement"/> above the tabs of the <see cref="DockAreaPane"/>.
        /// </summary>
        Top,
        /// <summary>
        /// Positions the <see cref="DockedCaptionAreaUIElement"/> below the tabs of the <see cref="DockAreaPane"/>.
        /// </summary>
        Bottom,
        /// <summary>
        /// Positions the <see cref="DockedCaptionAreaUIElement"/> to the left of the tabs.
        /// </summary>
        Left,
        /// <summary>
        /// Positions the <see cref="DockedCaptionAreaUIElement"/> to the right of the tabs.
        /// </summary>
        Right
    }
    #endregion Location

    #region DragWindowStyle
    /// <summary>
    /// Defines the drag window style.
    /// </summary>
    /// <seealso cref="UltraDockManager.DragWindowStyle"/>
    public enum DragWindowStyle
    {
        /// <summary>
        /// Uses an outline for the drag window.
        /// </summary>
        Outline,
        /// <summary>
        /// Uses a transparent layered window for the drag window.
        /// </summary>
        LayeredWindow,
		Default = Outline
    }
    #endregion DragWindowStyle

    #region DockChangeType
    /// <summary>
    /// Specifies what caused the docking change to occur.
    /// </summary>
    /// <seealso cref="BeforeDockChangeEventArgs.Type"/>
    public enum DockChangeType
    {
        /// <summary>
        /// A new <see cref="DockablePaneBase"/> has been added to the <see cref="DockablePaneBase.Panes"/> collection
        /// of a <see cref="DockablePaneBase"/> and the result is that the pane is being caused
        /// to be wrapped in a <see cref="CompositePane"/>.
        /// </summary>
        NewSiblingPane,
        /// <summary>
        /// A <see cref="DockableWindow"/> is being docked and a new <see cref="DockAreaPane"/> is required to contain it.
        /// </summary>
        NewDockArea,
        /// <summary>
        /// A <see cref="DockablePaneBase"/> has been added to the <see cref="DockableWindow"/> and the result
        /// is that a new <see cref="DockAreaPane"/> is being created to contain them both.
        /// </summary>
        NewGroup,
        /// <summary>
        /// A <see cref="FloatingWindow"/> is being repositioned.
        /// </summary>
        FloatingWindowReposition,
        /// <summary>
        /// A <see cref="DockablePaneBase"/> has been made a child or moved within its <see cref="DockablePaneBase.Panes"/> collection.
        /// </summary>
        SiblingPaneReposition
    }
    #endregion DockChangeType

	#region AnimationSpeed

	/// <summary>
	/// Used to specify the speed of the AutoHide animation.
	/// </summary>
	public enum AnimationSpeed
	{
		/// <summary>
		/// There are 11 steps. Each member's value is 5 plus its offset, so StandardSpeedPlus3 is 8
		/// and StandardSpeedMinus2 is 3.
		/// </summary>
		StandardSpeedMinus5 = 0,
		StandardSpeedMinus4 = 1,
		StandardSpeedMinus3 = 2,
		StandardSpeedMinus2 = 3,
		StandardSpeedMinus1 = 4,
		/// <summary>
		/// The standard speed is the midpoint, 5. An unset field of this type holds 0, which is
		/// StandardSpeedMinus5, not StandardSpeed.
		/// </summary>
		StandardSpeed = 5,
		StandardSpeedPlus1 = 6,
		StandardSpeedPlus2 = 7,
		StandardSpeedPlus3 = 8,
		StandardSpeedPlus4 = 9,
		StandardSpeedPlus5 = 10
	}
	#endregion // AnimationSpeed

    #region HotTrackPaneArea

    /// <summary>
    /// Specifies the area within a <see cref="PaneHeaderUIElement"/>
    /// which is the current &quot;HotTrack&quot; area.
    /// </summary>
    /// <seealso cref="UltraDockManager.HotTracking"/>
    /// <seealso cref="UltraDockManager.ActiveCaptionAppearance"/>
    /// <seealso cref="UltraDockManager.ActiveTabAppearance"/>
    public enum HotTrackPaneArea
    {
        /// <summary>
        /// The hot tracking is turned off or the mouse is not over any part of the pane.
        /// </summary>
        None,
        /// <summary>
        /// The mouse is over a tab.
        /// </summary>
        Tab,
        /// <summary>
        /// The mouse is over the caption.
        /// </summary>
        Caption,
        /// <summary>
        /// The mouse is over a tab in the sliding group.
        /// </summary>
        SlidingGroup
    }

    #endregion // HotTrackPaneArea

    #region PaneDoubleClickAction

	/// <summary>
	/// Specifies the behavior used when a caption for a <see cref="DockablePaneBase"/> is
	/// double clicked.
	/// </summary>
	/// <seealso cref="PaneHeaderUIElement"/>
	/// <seealso cref="UltraDockManager.DoubleClickAction"/>
	/// <seealso cref="Infragistics.Win.UltraWinDock.PaneSettings.DoubleClickAction"/> 
	/// <seealso cref="GroupSettings.DoubleClickAction"/>
	/// <seealso cref="DockablePaneBase.OnDoubleClick()"/>
	public enum PaneDoubleClickAction
	{
		/// <summary>
		/// For the <see cref="UltraDockManager.DoubleClickAction"/> property, sets the value to None. For other
		/// objects, uses the value from the <see cref="UltraDockManager.DoubleClickAction"/> property.
		/// </summary>
		Default,
        /// <summary>
        /// No action will be taken.
        /// </summary>
		None,
        /// <summary>
        /// The <see cref="DockablePaneBase"/> or <see cref="DockAreaPane"/> object will be toggled from a floating window to docked or from a
        /// docked window to a floating window.
        /// </summary>
		ToggleDockedState
	}

    #endregion // PaneDoubleClickAction

    #region PaneButton
	/// <summary>
	/// Identifies a specific button within a <see cref="DockablePaneBase"/>
	/// </summary>
    /// <seealso cref="PaneButtonEventArgs.PaneButton"/>
    /// <seealso cref="UltraDockManager.AfterPaneButtonClick"/>
    /// <seealso cref="DockablePaneBase.InvokeCaptionButtonClick"/>
    /// <seealso cref="DockablePaneBase.ShowCaptionButtons"/>
    /// <seealso cref="UltraDockManager.SlidingGroupButtonStyle"/>
	public enum PaneButton
	{
        /// <summary>
        /// The minimize button.
        /// </summary>
		Minimize = 0,
        /// <summary>
        /// The maximize button.
        /// </summary>
		Maximize = 1,
        /// <summary>
        /// The pin button.
        /// </summary>
		Pin = 2,
        /// <summary>
        /// The close button.
        /// </summary>
		Close = 3
    }
    #endregion PaneButton

    #region ResizeMode

    /// <summary>
    /// Specifies how &quot;sibling&quot; panes are resized when an adjustment is made to a
    /// <see cref="PaneSplitterUIElementBase"/>
    /// </summary>
    /// <seealso cref="DockablePaneBase.ResizeMode"/>
    public enum ResizeMode
    {
        /// <summary>
        /// Maintains the size ratio between all of the &quot;sibling&quot; panes.
        /// </summary>
        Default,
        /// <summary>
        /// Maintains the size ratio between all of the &quot;sibling&quot; panes.
        /// </summary>
        Proportional,
        /// <summary>
        /// Does not resize the other panes.
        /// </summary>
        Nonproportional
    }
    #endregion ResizeMode

	#region DragDropAction
    
	/// <summary>
	/// Indicates what type of drag operation is occurring.
	/// </summary>
	public enum DragDropAction
	{
		/// <summary>
		/// The values are explicit, so default(DragDropAction) is DragEnter.
		/// </summary>
		DragEnter		= 0,		// when the draggable object enters a valid drop object
		DragOver		= 1,		// when the draggable object moves over a valid drop object
		DragLeave		= 2,		// when the draggable object leaves a valid drop object
		DragDrop		= 3			// when the draggable object has been dropped on a valid drop object
    }
	#endregion DragDropAction

    #region DockablePaneBase Enums

    #region WindowStyle
    /// <summary>
    /// Used to set the <see cref="UltraDockManager.WindowStyle"/>
    /// </summary>
    /// <seealso cref="UltraDockManager.WindowStyle"/>
    /// <seealso cref="UltraDockManager.TabStyle"/>
    /// <seealso cref="UltraDockManager.CaptionStyle"/>
    public enum WindowStyle
    {
        /// <summary>
        /// Displays captions in a flat style.
        /// </summary>
        VSNet,
        /// <summary>
        /// Displays captions in a 3D style.
        /// </summary>
        VC6,
        /// <summary>
        /// Displays captions as they would appear if they were part of a Windows Form in Windows.
        /// </summary>
        Windows,
		Default = VSNet
    }
    #endregion WindowStyle

    #endregion DockablePaneBase Enums

	#region PaneButtonEventArgs Enums

	#region PropertyItems

    #region PropertyCategories

    /// <summary>
    /// Identfies the categories displayed in the property page used to modify
    /// the settings of the UltraDockManager and the <see cref="DockableControlPane"/>s and
    /// <see cref="DockableWindow"/>s it hosts.
    /// </summary>
    /// <seealso cref="UltraDockManagerPropertyPageInfo"/>
    [Flags()]
    public enum PropertyCategories
    {
		None = 0,
        /// <summary>
        /// The general category is used for general properties of the docking window.
        /// </summary>
        General	= 0x1,
        /// <summary>
        /// The Settings category.
        /// </summary>
        Settings = 0x2,
        /// <summary>
        /// The GroupSettings category.
        /// </summary>
        GroupSettings = 0x4,
        /// <summary>
        /// The PaneSettings category.
        /// </summary>
        DefaultPaneSettings = 0x8,
        /// <summary>
        /// A combination of all available categories.
        /// </summary>
        All = Int32.MaxValue >> 15 & ~0x0
    }
    #endregion PropertyCategories

    #region PropertyIds

    /// <summary>
    /// Identifies the properties of the dock manager and its panes.
    /// </summary>
    public enum PropertyIds
    {
        /// <summary>
        /// The ids are explicit and contiguous from 0 to 112, which gives 113 ids. A new id should
        /// take 113 so existing numbers keep their meaning.
        /// </summary>
        CaptionLocation = 0,
        CloseButtonBehavior = 1,
        PinButtonBehavior = 2,
        SlidingGroupButtonStyle = 3,
        TabAreaAppearance = 4,
        TabLocation = 5,
        TabSizing = 6,
        Appearances = 7,
        ActiveCaptionAppearance = 8,
        ActivePaneAppearance = 9,
        ActiveTabAppearance = 10,
        AllowPin = 11,
        AllowDragging = 12,
        AllowDockLeft = 13,
        AllowDockTop = 14,
        AllowDockRight = 15,
        AllowDockBottom = 16,
        AllowClose = 17,
        AllowFloating = 18,
        AllowMaximize = 19,
        AllowMinimize = 20,
        AllowResize = 21,
        BorderStylePane = 22,
        BorderStyleCaption = 23,
        CaptionAppearance = 24,
        HotTrackingCaptionAppearance = 25,
        HotTrackingTabAppearance = 26,
        ShowCaption = 27,
        PaddingLeft = 28,
        PaddingRight = 29,
        PaddingTop = 30,
        PaddingBottom = 31,
        PaneAppearance = 32,
        TabAppearance = 33,
        TabWidth = 34,
        Closed = 35,
        IsSelectedTab = 36,
        Maximized = 37,
        Minimized = 38,
        /// <summary>
        /// The minimum and maximum size ids are adjacent, at 39 and 40.
        /// </summary>
        MinimumSize = 39,
        MaximumSize = 40,
        Settings = 41,
        ToolTipCaption = 42,
        ToolTipTab = 43,
        Control = 44,
        AutoHideDelay = 45,
        BorderStyleUnpinnedTabArea = 46,
        BorderStyleSplitterBars = 47,
        ControlPanes = 48,
        DefaultPaneSettings = 49,
        DefaultGroupSettings = 50,
        DragWindowStyle = 51,
        ImageList = 52,
        ImageSizeCaption = 53,
        ImageSizeTab = 54,
        DockAreas = 55,
        ScaleImages = 56,
        ShowPinButton = 57,
        ShowCloseButton = 58,
        ShowFloatingWindows = 59,
        ShowMaximizeButton = 60,
        ShowMinimizeButton = 61,
        ShowToolTips = 62,
        SplitterBarAppearance = 63,
        /// <summary>
        /// The id for the splitter bar width, the value whose zero keeps a docking area from adding
        /// a splitter element.
        /// </summary>
        SplitterBarWidth = 64,
        UseDefaultContextMenus = 65,
        UnpinnedTabAreaAppearance = 66,
        DockAreaPane = 67,
        DockablePaneBase = 68,
        DockableControlPane = 69,
        ChildPaneStyle = 70,
        Panes = 71,
        GroupSettings = 72,
        Text = 73,
        TextTab = 74,
        FloatingLocation = 75,
        ShowUnpinnedTabAreas = 76,
        ActiveSlidingGroupAppearance = 77,
        HotTrackingSlidingGroupAppearance = 78,
        SlidingGroupAppearance = 79,
        CaptionButtonStyle = 80,
        HotTracking = 81,
        SlidingGroupOrientation = 82,
        DragWindowColor = 83,
        DragWindowOpacity = 84,
        Size = 85,
        CaptionButtonAlignment = 86,
        Appearance = 87,
        Pinned = 88,
        ShowDisabledButtons = 89,
        /// <summary>
        /// The collection change ids come in runs of five per collection, at 90, 95 and 100: added,
        /// remove, clear, insert, add range.
        /// </summary>
        PaneAdded = 90,
        PaneRemove = 91,
        PaneClear = 92,
        PaneInsert = 93,
        PaneAddRange = 94,
        DockAreaAdded = 95,
        DockAreaRemove = 96,
        DockAreaClear = 97,
        DockAreaInsert = 98,
        DockAreaAddRange = 99,
        ControlPaneAdded = 100,
        ControlPaneRemoved = 101,
        ControlPaneClear = 102,
        ControlPaneInsert = 103,
        ControlPaneAddRange = 104,
        /// <summary>
        /// The ids after the collection runs continue from 105 to 112 rather than being grouped
        /// with related ids above.
        /// </summary>
        AnimationSpeed = 105,
        AnimationEnabled = 106,
        TabStyle = 107,
        WindowStyle = 108,
        CaptionStyle = 109,
        ImageTransparentColor = 110,
        AllowDrop = 111,
        DoubleClickAction = 112
    }

    #endregion PropertyIds

    #endregion PropertyItems
    #endregion PaneButtonEventArgs Enums
}
