/*
 * Resolves the effective value of per-pane settings for one dock pane by walking a fixed chain:
 * the pane's own Settings, then its parent's DefaultPaneSettings, then the manager's
 * DefaultPaneSettings, and finally a hard-coded or computed fallback. Enum settings treat Default
 * as unset and integer settings treat -1 as unset, so the first level holding any other value
 * wins. Several fallbacks depend on layout, such as caption visibility, padding and resize, and
 * some read other resolved values or recurse into child panes. The Merge...Appearance methods
 * build appearance data layer by layer in the same pane, parent, manager order, putting hot-track
 * and active layers ahead of the base ones and filling system-color defaults last for whatever is
 * still requested.
 */
using System;
using System.ComponentModel;
using System.Drawing;

using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinDock
{
	/// <summary>
	/// The <see cref="PaneSettingsResolved"/> object contains the resolved settings for a dockable pane.
	/// </summary>	
	public class PaneSettingsResolved	
	{
		#region Private Variables

		/// <summary>
		/// Fallback caption border, returned by BorderStyleCaption when no settings level sets one
		/// and the manager's resolved caption style is neither Windows nor VC6 (or there is no
		/// manager).
		/// </summary>
		internal const UIElementBorderStyle DefaultCaptionBorderStyle = UIElementBorderStyle.Raised;
		/// <summary>
		/// Fallback pane border, returned by BorderStylePane when none of the three settings levels
		/// sets a style.
		/// </summary>
		internal const UIElementBorderStyle DefaultPaneBorderStyle = UIElementBorderStyle.None;

		/// <summary>
		/// The pane whose settings are resolved. The constructor rejects null and nothing here
		/// reassigns it, so the getters dereference it directly.
		/// </summary>
		private DockablePaneBase pane = null;

		#endregion Private Variables

		#region Constructors
		/// <summary>
		/// Binds the resolver to one pane. Nothing is cached: every getter reads the pane, its
		/// parent and its manager each time, so results follow later changes at any of the three
		/// levels.
		/// </summary>
		public PaneSettingsResolved(DockablePaneBase pane)
		{
			// A null pane is rejected with ArgumentNullException carrying a message looked up from
			// resources.
			if (pane == null)
				throw new System.ArgumentNullException( ResourceStringLookup.GetString("LE_V2_Exception_31") );

			this.pane = pane;
		}

		#endregion Constructors

		#region Public Properties

		/// <summary>
		/// Returns a <see cref="Infragistics.Win.DefaultableBoolean"/> value that determines whether auto-hide button is visible within the caption.
		/// </summary>
		[ Browsable(false) ]
		public DefaultableBoolean AllowPin
		{
			// The first non-Default value among pane settings, parent defaults and manager
			// defaults wins; a null Parent or Manager is skipped. Example: pane Default, parent
			// False, manager True yields False. With every level Default the pin button is allowed
			// (True).
			get 
			{ 
				if ( this.pane.Settings.AllowPin != DefaultableBoolean.Default )
					return this.pane.Settings.AllowPin;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.AllowPin != DefaultableBoolean.Default)
					return this.pane.Parent.DefaultPaneSettings.AllowPin;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.AllowPin != DefaultableBoolean.Default)
					return this.pane.Manager.DefaultPaneSettings.AllowPin;

				return DefaultableBoolean.True;
			}
		}

		/// <summary>
		/// Returns a <see cref="Infragistics.Win.DefaultableBoolean"/> value that determines whether a pane can be dragged.
		/// </summary>
		[ Browsable(false) ]
		public DefaultableBoolean AllowDragging
		{
			// Design mode is tested before the explicit settings, so even a pane whose own setting
			// is False stays draggable in the designer.
			get
			{
				// Always return true when in design mode.
				//
				if ( this.pane.Manager != null && this.pane.Manager.IsDesignMode )
					return DefaultableBoolean.True;

				// Outside design mode, resolution follows the usual pane, parent, manager chain
				// and ends in True when no level decides.
				if ( this.pane.Settings.AllowDragging != DefaultableBoolean.Default )
					return this.pane.Settings.AllowDragging;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.AllowDragging != DefaultableBoolean.Default)
					return this.pane.Parent.DefaultPaneSettings.AllowDragging;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.AllowDragging != DefaultableBoolean.Default)
					return this.pane.Manager.DefaultPaneSettings.AllowDragging;


				return DefaultableBoolean.True;
			}
		}

		/// <summary>
		/// Returns a <see cref="Infragistics.Win.DefaultableBoolean"/> value that determines whether a pane can be docked on the left.
		/// </summary>
		[ Browsable(false) ]
		public DefaultableBoolean AllowDockLeft
		{
			// Same three-level chain as AllowPin. Example: pane Default and parent False returns
			// False even if the manager says True; only when every present level is Default does
			// the fallback True apply.
			get 
			{ 
				if ( this.pane.Settings.AllowDockLeft != DefaultableBoolean.Default )
					return this.pane.Settings.AllowDockLeft;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.AllowDockLeft != DefaultableBoolean.Default)
					return this.pane.Parent.DefaultPaneSettings.AllowDockLeft;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.AllowDockLeft != DefaultableBoolean.Default)
					return this.pane.Manager.DefaultPaneSettings.AllowDockLeft;

				return DefaultableBoolean.True;
			}
		}

		/// <summary>
		/// Returns a <see cref="Infragistics.Win.DefaultableBoolean"/> value that determines whether a pane can be docked on the top.
		/// </summary>
		[ Browsable(false) ]
		public DefaultableBoolean AllowDockTop
		{
			// Resolved independently of the other dock sides, so a parent default that forbids
			// docking on one side leaves the other sides at their own values.
			get 
			{ 
				if ( this.pane.Settings.AllowDockTop != DefaultableBoolean.Default )
					return this.pane.Settings.AllowDockTop;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.AllowDockTop != DefaultableBoolean.Default)
					return this.pane.Parent.DefaultPaneSettings.AllowDockTop;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.AllowDockTop != DefaultableBoolean.Default)
					return this.pane.Manager.DefaultPaneSettings.AllowDockTop;

				return DefaultableBoolean.True;
			}
		}

		/// <summary>
		/// Returns a <see cref="Infragistics.Win.DefaultableBoolean"/> value that determines whether a pane can be docked on the right.
		/// </summary>
		[ Browsable(false) ]
		public DefaultableBoolean AllowDockRight
		{
			// Right-side docking follows the same chain; a missing parent or manager is simply
			// skipped rather than treated as False.
			get 
			{ 
				if ( this.pane.Settings.AllowDockRight != DefaultableBoolean.Default )
					return this.pane.Settings.AllowDockRight;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.AllowDockRight != DefaultableBoolean.Default)
					return this.pane.Parent.DefaultPaneSettings.AllowDockRight;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.AllowDockRight != DefaultableBoolean.Default)
					return this.pane.Manager.DefaultPaneSettings.AllowDockRight;

				return DefaultableBoolean.True;
			}
		}

		/// <summary>
		/// Returns a <see cref="Infragistics.Win.DefaultableBoolean"/> value that determines whether a pane can be docked on the bottom.
		/// </summary>
		[ Browsable(false) ]
		public DefaultableBoolean AllowDockBottom
		{
			// Bottom-side docking resolves the same way and defaults to True.
			get 
			{ 
				if ( this.pane.Settings.AllowDockBottom != DefaultableBoolean.Default )
					return this.pane.Settings.AllowDockBottom;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.AllowDockBottom != DefaultableBoolean.Default)
					return this.pane.Parent.DefaultPaneSettings.AllowDockBottom;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.AllowDockBottom != DefaultableBoolean.Default)
					return this.pane.Manager.DefaultPaneSettings.AllowDockBottom;

				return DefaultableBoolean.True;
			}
		}

		/// <summary>
		/// Returns a <see cref="Infragistics.Win.DefaultableBoolean"/> value that determines whether the close button is visible within the caption.
		/// </summary>
		[ Browsable(false) ]
		public DefaultableBoolean AllowClose
		{
			// Close-button availability follows the same chain; with nothing set at any level the
			// close button is allowed.
			get 
			{ 
				if ( this.pane.Settings.AllowClose != DefaultableBoolean.Default )
					return this.pane.Settings.AllowClose;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.AllowClose != DefaultableBoolean.Default)
					return this.pane.Parent.DefaultPaneSettings.AllowClose;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.AllowClose != DefaultableBoolean.Default)
					return this.pane.Manager.DefaultPaneSettings.AllowClose;

				return DefaultableBoolean.True;
			}
		}

		
		/// <summary>
		/// Returns a <see cref="Infragistics.Win.DefaultableBoolean"/> value that determines whether a pane can be floated.
		/// </summary>
		[ Browsable(false) ]
		public DefaultableBoolean AllowFloating
		{
			// Floating permission resolves pane first, then parent defaults, then manager
			// defaults, and defaults to True.
			get 
			{ 
				if ( this.pane.Settings.AllowFloating != DefaultableBoolean.Default )
					return this.pane.Settings.AllowFloating;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.AllowFloating != DefaultableBoolean.Default)
					return this.pane.Parent.DefaultPaneSettings.AllowFloating;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.AllowFloating != DefaultableBoolean.Default)
					return this.pane.Manager.DefaultPaneSettings.AllowFloating;

				return DefaultableBoolean.True;
			}
		}

		/// <summary>
		/// Returns a <see cref="Infragistics.Win.DefaultableBoolean"/> value that determines whether the maximize button is visible within the caption.
		/// </summary>
		[ Browsable(false) ]
		public DefaultableBoolean AllowMaximize
		{
			// Maximize-button visibility resolves through the same chain and defaults to True.
			get 
			{ 
				if ( this.pane.Settings.AllowMaximize != DefaultableBoolean.Default )
					return this.pane.Settings.AllowMaximize;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.AllowMaximize != DefaultableBoolean.Default)
					return this.pane.Parent.DefaultPaneSettings.AllowMaximize;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.AllowMaximize != DefaultableBoolean.Default)
					return this.pane.Manager.DefaultPaneSettings.AllowMaximize;

				return DefaultableBoolean.True;
			}
		}

		/// <summary>
		/// Returns a <see cref="Infragistics.Win.DefaultableBoolean"/> value that determines whether the minimize button is visible within the caption.
		/// </summary>
		[ Browsable(false) ]
		public DefaultableBoolean AllowMinimize
		{
			// Minimize-button visibility resolves through the same chain and defaults to True.
			get			
			{ 
				if ( this.pane.Settings.AllowMinimize != DefaultableBoolean.Default )
					return this.pane.Settings.AllowMinimize;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.AllowMinimize != DefaultableBoolean.Default)
					return this.pane.Parent.DefaultPaneSettings.AllowMinimize;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.AllowMinimize != DefaultableBoolean.Default)
					return this.pane.Manager.DefaultPaneSettings.AllowMinimize;

				return DefaultableBoolean.True;
			}
		}

		/// <summary>
		/// Returns a <see cref="Infragistics.Win.DefaultableBoolean"/> value that determines whether a pane is resizable.
		/// </summary>
		[ Browsable(false) ]
		public DefaultableBoolean AllowResize	
		{
			// As with AllowDragging, design mode is checked before any explicit value, so a False
			// setting does not stop resizing in the designer.
			get 
			{
				// Always return true when in design mode.
				//
				if ( this.pane.Manager != null && this.pane.Manager.IsDesignMode )
					return DefaultableBoolean.True;

				if ( this.pane.Settings.AllowResize != DefaultableBoolean.Default )
					return this.pane.Settings.AllowResize;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.AllowResize != DefaultableBoolean.Default)
					return this.pane.Parent.DefaultPaneSettings.AllowResize;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.AllowResize != DefaultableBoolean.Default)
					return this.pane.Manager.DefaultPaneSettings.AllowResize;

				// Only when no level sets a value does a group pane derive its answer from its
				// children; a non-group pane falls through to True.
				if ( this.pane is DockableGroupPane )
				{
					DockableGroupPane dockableGroupPane = (DockableGroupPane)this.pane;
					// Recursive: each child's own resolved AllowResize is consulted, so nested
					// groups resolve bottom-up. Closed and unpinned children are ignored. Example:
					// a group whose children are one closed pane and one pinned pane resolving
					// False returns False; adding any open, pinned child resolving True makes the
					// group True.
					foreach ( DockablePaneBase childPane in dockableGroupPane.Panes )
					{
						if ( ! childPane.Closed && ! childPane.IsUnpinned && childPane.SettingsResolved.AllowResize == DefaultableBoolean.True )
							return DefaultableBoolean.True;
					}
						
					// Also reached for a group with no child panes, so an empty group resolves to
					// not resizable.
					return DefaultableBoolean.False;
				}
				return DefaultableBoolean.True;
			}
		}

		/// <summary>
		/// Returns a <see cref="Infragistics.Win.DefaultableBoolean"/> value that determines whether a pane displays the caption area.
		/// </summary>
		[ Browsable(false) ]
		public DefaultableBoolean ShowCaption	
		{
			// Explicit values at the pane, parent or manager level always win; the layout rules
			// below run only when all three are Default or absent.
			get 
			{ 
				if ( this.pane.Settings.ShowCaption != DefaultableBoolean.Default )
					return this.pane.Settings.ShowCaption;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.ShowCaption != DefaultableBoolean.Default)
					return this.pane.Parent.DefaultPaneSettings.ShowCaption;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.ShowCaption != DefaultableBoolean.Default)
					return this.pane.Manager.DefaultPaneSettings.ShowCaption;

				// If the docked dock area pane has exactly one visible child
				// pane, then we need to hide its caption.
				//
				if ( this.pane is DockAreaPane && DockedState.Docked == this.pane.DockedState )
				{
					// Only docked dock-area panes take this branch; a dock-area pane in another
					// state falls through to the style-based checks below.
					DockAreaPane dockAreaPane = (DockAreaPane)this.pane;

					// Don't hide the caption if the child pane style is sliding group.
					//
					if ( dockAreaPane.ChildPaneStyle != ChildPaneStyle.SlidingGroup && 
						dockAreaPane.Panes.GetVisibleCount( ) == 1 )
					{
						// The area hides its own caption only when its lone visible child resolves
						// ShowCaption True, leaving one caption instead of two. Example: a
						// HorizontalSplit area with one visible child that shows its caption
						// returns False; if that child's caption resolves False, control continues
						// to the TabGroup test and, for this style, returns True.
						DockablePaneBase childPane = dockAreaPane.FirstVisiblePane;
						if ( null != childPane && DefaultableBoolean.True == childPane.SettingsResolved.ShowCaption )
							return DefaultableBoolean.False;							
					}

					// Tab-group areas resolve False here whatever their visible-child count.
					if ( dockAreaPane.ChildPaneStyle == ChildPaneStyle.TabGroup )
						return DefaultableBoolean.False;

					// Any other docked dock-area pane, including a sliding-group area, shows its
					// caption.
					return DefaultableBoolean.True;
				}

				// Always render the caption if the pane's style is sliding group.
				//
				if ( this.pane.PaneStyle == ChildPaneStyle.SlidingGroup )
					return DefaultableBoolean.True;

				// If the pane is minimized, or has sliding group style, show the caption.
				//
				if ( this.pane is DockableGroupPane )
				{
					// For a group pane, being minimized takes precedence over its child style and
					// always shows the caption.
					if ( this.pane.MinimizedResolved )
						return DefaultableBoolean.True;

					// Split and tab groups resolve False and a sliding group resolves True; any
					// other child style leaves this block and ends at the final False.
					DockableGroupPane dockableGroupPane = (DockableGroupPane)this.pane;
					if ( ChildPaneStyle.VerticalSplit == dockableGroupPane.ChildPaneStyle
						|| ChildPaneStyle.HorizontalSplit == dockableGroupPane.ChildPaneStyle
						|| ChildPaneStyle.TabGroup == dockableGroupPane.ChildPaneStyle )
						return DefaultableBoolean.False;

                    if (ChildPaneStyle.SlidingGroup == dockableGroupPane.ChildPaneStyle)
                        return DefaultableBoolean.True;
				}
				else
				{
					// For a non-group pane the decision rests on its own PaneStyle: each listed
					// style shows a caption, and any other value ends at the final False.
					switch (this.pane.PaneStyle)
					{
						case ChildPaneStyle.VerticalSplit:
						case ChildPaneStyle.HorizontalSplit:
						case ChildPaneStyle.TabGroup:
						case ChildPaneStyle.SlidingGroup:
							return DefaultableBoolean.True;
					}
				}
				
				// Default for panes that matched none of the cases above.
				return DefaultableBoolean.False;                                
			}
		}

		/// <summary>
		/// Returns the border style for the pane itself.
		/// </summary>
		[ Browsable(false) ]
		public UIElementBorderStyle	BorderStylePane
		{
			// Pane border resolves through the three levels; UIElementBorderStyle.Default marks an
			// unset level, and with nothing set the None constant is returned.
			get 
			{ 
				if ( this.pane.Settings.BorderStylePane != UIElementBorderStyle.Default )
					return this.pane.Settings.BorderStylePane;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.BorderStylePane != UIElementBorderStyle.Default)
					return this.pane.Parent.DefaultPaneSettings.BorderStylePane;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.BorderStylePane != UIElementBorderStyle.Default)
					return this.pane.Manager.DefaultPaneSettings.BorderStylePane;

				return DefaultPaneBorderStyle;
			}
		}

		/// <summary>
		/// Returns the border style for the pane's caption.
		/// </summary>
		[ Browsable(false) ]
		public UIElementBorderStyle BorderStyleCaption
		{
			// Explicit caption borders at any level win before the caption-style rule is
			// consulted.
			get 
			{
				if ( this.pane.Settings.BorderStyleCaption != UIElementBorderStyle.Default )
					return this.pane.Settings.BorderStyleCaption;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.BorderStyleCaption != UIElementBorderStyle.Default)
					return this.pane.Parent.DefaultPaneSettings.BorderStyleCaption;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.BorderStyleCaption != UIElementBorderStyle.Default)
					return this.pane.Manager.DefaultPaneSettings.BorderStyleCaption;

				// When no level sets a caption border, Windows and VC6 caption styles resolve to
				// None; any other resolved style, or no manager at all, gives the Raised constant.
				if ( this.pane.Manager != null )
				{
					switch ( this.pane.Manager.CaptionStyleResolved )
					{
						case CaptionStyle.Windows:
						case CaptionStyle.VC6:
							return UIElementBorderStyle.None;
					}
				}

				return DefaultCaptionBorderStyle;
			}
		}

		/// <summary>
		/// Returns the left padding.
		/// </summary>
		[ Browsable(false) ]
		public int PaddingLeft
		{
			// -1 marks an unset padding at each level, so 0 is a valid explicit value that stops
			// the chain. Example: pane -1 and parent 0 returns 0 without computing the layout
			// fallback.
			get
			{
				if ( this.pane.Settings.PaddingLeft != -1 )
					return this.pane.Settings.PaddingLeft;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.PaddingLeft != -1)
					return this.pane.Parent.DefaultPaneSettings.PaddingLeft;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.PaddingLeft != -1)
					return this.pane.Manager.DefaultPaneSettings.PaddingLeft;

				// If the parent group takes up caption space on the left or tab space on the left,
				// add padding to account for them.
				//
				GroupSettingsResolved settings = this.pane.ParentGroupSettingsResolved;
				
				// We need to determine whether the tab area panes should be taken into
				// acount when deciding on the padding values.
				//
				bool useBuiltInTabs = null != this.pane.Manager && this.pane.Manager.IsPaneCaptionShown( this.pane );

				// The extra 2 pixels apply only when the parent group has resolved settings and
				// the manager's IsPaneCaptionShown returns false for this pane. Example: caption
				// showing, style not SlidingGroup, parent CaptionLocation Left gives 2 here, while
				// the other three sides give 0 unless a TabGroup pane's TabLocation matches them.
				if ( null != settings && ! useBuiltInTabs )
				{
					// Reads this resolver's own ShowCaption, so any change to caption resolution
					// also shifts the computed padding.
					if ( DefaultableBoolean.True == this.ShowCaption && 
						ChildPaneStyle.SlidingGroup != this.pane.PaneStyle &&
						Location.Left == settings.CaptionLocation )
						return 2;

					// Tab-group panes reserve the same 2 pixels when the parent's tabs sit on this
					// side; both tests return 2, so their order does not change the result.
					if ( ChildPaneStyle.TabGroup == this.pane.PaneStyle &&
						Location.Left == settings.TabLocation )
						return 2;
				}

				// No caption or tab space is needed on this edge, or no parent group settings
				// exist.
				return 0;
			}
		}

		
		/// <summary>
		/// Returns the right padding.
		/// </summary>
		[ Browsable(false) ]
		public int PaddingRight		
		{
			// Mirror of PaddingLeft for the right edge; only the Location compared against
			// CaptionLocation and TabLocation differs.
			get
			{
				if ( this.pane.Settings.PaddingRight != -1 )
					return this.pane.Settings.PaddingRight;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.PaddingRight != -1)
					return this.pane.Parent.DefaultPaneSettings.PaddingRight;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.PaddingRight != -1)
					return this.pane.Manager.DefaultPaneSettings.PaddingRight;

				// If the parent group takes up caption space on the right or tab space on the right,
				// add padding to account for them.
				//
				GroupSettingsResolved settings = this.pane.ParentGroupSettingsResolved;
				
				// We need to determine whether the tab area panes should be taken into
				// acount when deciding on the padding values.
				//
				bool useBuiltInTabs = null != this.pane.Manager && this.pane.Manager.IsPaneCaptionShown( this.pane );

				// Same gate as the left edge: padding is added only with parent group settings and
				// when IsPaneCaptionShown is false.
				if ( null != settings && ! useBuiltInTabs )
				{
					if ( DefaultableBoolean.True == this.ShowCaption && 
						ChildPaneStyle.SlidingGroup != this.pane.PaneStyle &&
						Location.Right == settings.CaptionLocation )
						return 2;

					if ( ChildPaneStyle.TabGroup == this.pane.PaneStyle &&
						Location.Right == settings.TabLocation )
						return 2;
				}

				return 0;
			}
		}

		/// <summary>
		/// Returns the top padding.
		/// </summary>
		[ Browsable(false) ]
		public int PaddingTop
		{
			// Mirror of PaddingLeft for the top edge, with -1 again meaning unset at each level.
			get
			{
				if ( this.pane.Settings.PaddingTop != -1 )
					return this.pane.Settings.PaddingTop;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.PaddingTop != -1)
					return this.pane.Parent.DefaultPaneSettings.PaddingTop;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.PaddingTop != -1)
					return this.pane.Manager.DefaultPaneSettings.PaddingTop;

				// If the parent group takes up caption space on the top or tab space on the top,
				// add padding to account for them.
				//
				GroupSettingsResolved settings = this.pane.ParentGroupSettingsResolved;

				// We need to determine whether the tab area panes should be taken into
				// acount when deciding on the padding values.
				//
				bool useBuiltInTabs = null != this.pane.Manager && this.pane.Manager.IsPaneCaptionShown( this.pane );

				// Top padding of 2 is added for a caption or tab strip placed on the top edge by
				// the parent group settings.
				if ( null != settings && ! useBuiltInTabs )
				{
					if ( DefaultableBoolean.True == this.ShowCaption && 
						ChildPaneStyle.SlidingGroup != this.pane.PaneStyle &&
						Location.Top == settings.CaptionLocation )
						return 2;

					if ( ChildPaneStyle.TabGroup == this.pane.PaneStyle &&
						Location.Top == settings.TabLocation )
						return 2;
				}

				return 0;
			}
		}

		/// <summary>
		/// Returns the bottom padding.
		/// </summary>
		[ Browsable(false) ]
		public int PaddingBottom
		{
			// Mirror of PaddingLeft for the bottom edge.
			get
			{
				if ( this.pane.Settings.PaddingBottom != -1 )
					return this.pane.Settings.PaddingBottom;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.PaddingBottom != -1)
					return this.pane.Parent.DefaultPaneSettings.PaddingBottom;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.PaddingBottom != -1)
					return this.pane.Manager.DefaultPaneSettings.PaddingBottom;

				// If the parent group takes up caption space on the bottom or tab space on the bottom,
				// add padding to account for them.
				//
				GroupSettingsResolved settings = this.pane.ParentGroupSettingsResolved;

				// We need to determine whether the tab area panes should be taken into
				// acount when deciding on the padding values.
				//
				bool useBuiltInTabs = null != this.pane.Manager && this.pane.Manager.IsPaneCaptionShown( this.pane );

				// Bottom padding of 2 is added for a caption or tab strip placed on the bottom
				// edge by the parent group settings.
				if ( null != settings && ! useBuiltInTabs )
				{
					if ( DefaultableBoolean.True == this.ShowCaption && 
						ChildPaneStyle.SlidingGroup != this.pane.PaneStyle &&
						Location.Bottom == settings.CaptionLocation )
						return 2;

					if ( ChildPaneStyle.TabGroup == this.pane.PaneStyle &&
						Location.Bottom == settings.TabLocation )
						return 2;
				}

				return 0;
			}
		}
		
		/// <summary>
		/// Returns the width in pixels of each tab when the parent's ChildPaneStyle is TabPane.
		/// </summary>
		[ Browsable(false) ]
		public int TabWidth
		{
			// Unlike the padding getters there is no layout fallback: -1 comes back when no level
			// sets a width, and callers must treat it as unset.
			get 
			{ 
				if ( this.pane.Settings.TabWidth != -1 )
					return this.pane.Settings.TabWidth;

				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.TabWidth != -1)
					return this.pane.Parent.DefaultPaneSettings.TabWidth;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.TabWidth != -1)
					return this.pane.Manager.DefaultPaneSettings.TabWidth;

				return -1;
			}
		}

		/// <summary>
		/// Gets the action performed when the pane caption is double-clicked with the left mouse button.
		/// </summary>
		[ Browsable(false) ]
		public PaneDoubleClickAction DoubleClickAction
		{
			get 
			{ 
				// If a value is explicity specified, return it.
				//
				if ( this.pane.Settings.DoubleClickAction != PaneDoubleClickAction.Default )
					return this.pane.Settings.DoubleClickAction;

				// Parent and then manager defaults are consulted, each only when present and not
				// Default.
				if ( this.pane.Parent != null && this.pane.Parent.DefaultPaneSettings.DoubleClickAction != PaneDoubleClickAction.Default)
					return this.pane.Parent.DefaultPaneSettings.DoubleClickAction;
				
				if ( this.pane.Manager != null && this.pane.Manager.DefaultPaneSettings.DoubleClickAction != PaneDoubleClickAction.Default)
					return this.pane.Manager.DefaultPaneSettings.DoubleClickAction;

				// By default toggle dock state if double-clicked on the caption.
				//
				return PaneDoubleClickAction.ToggleDockedState;
			}
		}

		/// <summary>
		/// Last fallback for every Merge...Layers method: fills each property that is still unset
		/// and still requested, then clears its request bit so callers see it resolved. The caption
		/// and tab methods assign all four color defaults before calling this, so on those paths
		/// only TextTrimming can be filled here; pane and sliding-group merges also get their
		/// colors from it.
		/// </summary>
		private void ApplyAppearancePropertyDefaults( ref AppearanceData data, ref AppearancePropFlags requestedProps )
		{
			// TextTrimming is tested with the named flag while the color blocks below test literal
			// masks; each block clears the named flag of the property it has just filled.
			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.TextTrimming ) && 0 != ( (int) requestedProps & (int) AppearancePropFlags.TextTrimming ) )
			{
				data.TextTrimming = TextTrimming.EllipsisCharacter;
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.TextTrimming );
			}
			
			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.BackColor ) && 1 == ( (int) requestedProps & 1 ) )
			{
				// SystemColors values are read at merge time, so the fallback colors follow the
				// current system color scheme.
				data.BackColor = SystemColors.Control;
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.BackColor );
			}

			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.ForeColor ) && 2 == ( (int) requestedProps & 2 ) )
			{
				data.ForeColor = SystemColors.ControlText;
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.ForeColor );
			}

			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.BorderColor ) && 4 == ( (int) requestedProps & 4 ) )
			{
				data.BorderColor = SystemColors.ControlDark;
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.BorderColor );
			}

			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.BorderColor3DBase ) 
				&& AppearancePropFlags.BorderColor3DBase == ( requestedProps & AppearancePropFlags.BorderColor3DBase ) )
			{
				// The 3D base defaults to the same Control color as the back color fallback.
				data.BorderColor3DBase = SystemColors.Control;
				requestedProps = requestedProps & ~AppearancePropFlags.BorderColor3DBase;
			}
		}

		/// <summary>
		/// Returns the resolved form of the pane appearance.
		/// </summary>
		/// <param name="data">Appearance Object passed by ref which is updated to reflect the resolved object.</param>
		/// <param name="requestedProps">Parameter indicating which properties are being requested. This is an input/output parameter. As values are resolved, the corresponding bits will be cleared.</param>
		internal void MergePaneAppearance( ref AppearanceData data, ref AppearancePropFlags requestedProps )
		{
			// A disposed pane leaves data and requestedProps untouched, so callers receive exactly
			// what they passed in.
			if ( null == this.pane || this.pane.Disposed )
				return;

			// Active state is sampled here and handed to the Layers method, which callers can also
			// invoke directly with a state of their own.
			bool active = this.pane.IsActive;
			
			this.MergePaneAppearanceLayers( ref data, ref requestedProps, active );
		}

		internal void MergePaneAppearanceLayers( ref AppearanceData data, ref AppearancePropFlags requestedProps, bool active )
		{
			// Each level is null unless its Has... check reports settings, and every merge below
			// skips null levels.
			PaneSettings settings = this.pane.HasSettings ? this.pane.Settings : null; 

			PaneSettings parentSettings = 
				( this.pane.Parent == null || ! this.pane.Parent.HasDefaultPaneSettings ) ? null : this.pane.Parent.DefaultPaneSettings;

			PaneSettings managerSettings = 
				( this.pane.Manager == null || ! this.pane.Manager.HasDefaultPaneSettings ) ? null : this.pane.Manager.DefaultPaneSettings;

			// Check if the pane is active. If so, then see if active pane appearances are 
			// defined. If so, then merge the settings into the result.
			//
			if ( active )
			{
				// Order sets precedence: earlier merges claim requested properties first, so pane
				// beats parent beats manager, and active layers beat plain pane layers. Example:
				// the pane's ActivePaneAppearance sets red BackColor and the manager's
				// PaneAppearance sets blue; an active pane gets red, an inactive one blue.
				if ( null != settings && settings.HasActivePaneAppearance )
					settings.ActivePaneAppearance.MergeData ( ref data, ref requestedProps );

				if ( null != parentSettings && parentSettings.HasActivePaneAppearance )
					parentSettings.ActivePaneAppearance.MergeData ( ref data, ref requestedProps );

				if ( null != managerSettings && managerSettings.HasActivePaneAppearance )
					managerSettings.ActivePaneAppearance.MergeData ( ref data, ref requestedProps );
			}

			// Plain pane appearances apply in both states and fill whatever the active layers left
			// requested.
			if ( null != settings && settings.HasPaneAppearance )
				settings.PaneAppearance.MergeData ( ref data, ref requestedProps );

			if ( null != parentSettings && parentSettings.HasPaneAppearance )
				parentSettings.PaneAppearance.MergeData ( ref data, ref requestedProps );

			if ( null != managerSettings && managerSettings.HasPaneAppearance )
				managerSettings.PaneAppearance.MergeData ( ref data, ref requestedProps );

			// The general Appearance layer follows every pane-specific layer at all three levels,
			// so a parent PaneAppearance outranks the pane's own Appearance.
			if (null != settings && settings.HasAppearance)
				settings.Appearance.MergeData(ref data, ref requestedProps);

			if (null != parentSettings && parentSettings.HasAppearance)
				parentSettings.Appearance.MergeData(ref data, ref requestedProps);

			if (null != managerSettings && managerSettings.HasAppearance)
				managerSettings.Appearance.MergeData(ref data, ref requestedProps);


			// Anything still unset and requested after all layers gets the system defaults.
			this.ApplyAppearancePropertyDefaults(ref data, ref requestedProps);
		}

		/// <summary>
		/// Returns the resolved form of the pane caption appearance.
		/// </summary>
		/// <param name="data">Appearance Object passed by ref which is updated to reflect the resolved object.</param>
		/// <param name="requestedProps">Parameter indicating which properties are being requested. This is an input/output parameter. As values are resolved, the corresponding bits will be cleared.</param>
		internal void MergeCaptionAppearance( ref AppearanceData data, ref AppearancePropFlags requestedProps )
		{
			// A disposed pane leaves the caption data unchanged.
			if ( null == this.pane || this.pane.Disposed )
				return;

			bool active = this.pane.IsActive;
			// Hot-tracking is sampled for the caption area only, so hovering over another part of
			// the pane does not select caption hover layers.
			bool hotTrack = this.pane.IsHotTracked( HotTrackPaneArea.Caption );

			this.MergeCaptionAppearanceLayers( ref data, ref requestedProps, active, hotTrack );
		}

		/// <summary>
		/// Layer order: hot-track, active together with the active defaults, caption, general
		/// Appearance, then the runtime defaults and the shared fallback.
		/// </summary>
		internal void MergeCaptionAppearanceLayers( ref AppearanceData data, ref AppearancePropFlags requestedProps, bool active, bool hotTrack )
		{
			PaneSettings settings = this.pane.HasSettings ? this.pane.Settings : null; 
			
			PaneSettings parentSettings = 
				( this.pane.Parent == null || ! this.pane.Parent.HasDefaultPaneSettings ) ? null : this.pane.Parent.DefaultPaneSettings;
				
			// Without a manager the caption style is Default and both flags below are false, which
			// steers the runtime defaults to the Control-based branch.
			UltraDockManager manager = this.pane.Manager;
			PaneSettings managerSettings = 
				( this.pane.Manager == null || ! this.pane.Manager.HasDefaultPaneSettings ) ? null : this.pane.Manager.DefaultPaneSettings;

			CaptionStyle captionStyle = manager != null ? manager.CaptionStyleResolved : CaptionStyle.Default;
			// The manager's IsPaneCaptionShown result selects the caption-color family below; the
			// padding getters use the same call.
			bool groupedIntoDockAreaPane = manager != null ? manager.IsPaneCaptionShown( this.pane ) : false;
			bool isVCStyleCaption = manager != null ? manager.IsVCStyleCaption : false;

			// Hot-tracking layers come before active ones, so a hot-tracked active caption takes
			// hover values first.
			if ( hotTrack )
			{
				if ( null != settings && settings.HasHotTrackingCaptionAppearance )
					settings.HotTrackingCaptionAppearance.MergeData ( ref data, ref requestedProps );

				if ( null != parentSettings && parentSettings.HasHotTrackingCaptionAppearance )
					parentSettings.HotTrackingCaptionAppearance.MergeData ( ref data, ref requestedProps );

				if ( null != managerSettings && managerSettings.HasHotTrackingCaptionAppearance )
					managerSettings.HotTrackingCaptionAppearance.MergeData ( ref data, ref requestedProps );
			}

			if ( active )
			{
				if ( null != settings && settings.HasActiveCaptionAppearance )
					settings.ActiveCaptionAppearance.MergeData ( ref data, ref requestedProps );

				if ( null != parentSettings && parentSettings.HasActiveCaptionAppearance )
					parentSettings.ActiveCaptionAppearance.MergeData ( ref data, ref requestedProps );
				
				if ( null != managerSettings && managerSettings.HasActiveCaptionAppearance )
					managerSettings.ActiveCaptionAppearance.MergeData ( ref data, ref requestedProps );

				// Active defaults are filled right after the active layers and before the caption
				// and Appearance layers; once they clear the color bits, those later layers have
				// no requested color left to supply for an active caption. VC-style captions
				// outside IsPaneCaptionShown use control colors, all others the system
				// active-caption colors.
				if ( ! data.HasPropertyBeenSet( AppearancePropFlags.BackColor ) && 1 == ( (int) requestedProps & 1 ) )
				{
					if ( isVCStyleCaption && ! groupedIntoDockAreaPane )
						data.BackColor = SystemColors.Control;
					else
						data.BackColor = SystemColors.ActiveCaption;
					requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.BackColor );
				}
				
				if ( ! data.HasPropertyBeenSet( AppearancePropFlags.ForeColor ) && 2 == ( (int) requestedProps & 2 ) )
				{
					// Fore color makes the same VC-style choice as the back color: ControlText or
					// ActiveCaptionText.
					if ( isVCStyleCaption && ! groupedIntoDockAreaPane )
						data.ForeColor = SystemColors.ControlText;
					else
						data.ForeColor = SystemColors.ActiveCaptionText;
					requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.ForeColor );
				}
				
				if ( ! data.HasPropertyBeenSet( AppearancePropFlags.BorderColor ) && 4 == ( (int) requestedProps & 4 ) )
				{
					// Active border color is ControlText for VC-style captions outside
					// IsPaneCaptionShown and ActiveBorder otherwise.
					if ( isVCStyleCaption && ! groupedIntoDockAreaPane )
						data.BorderColor = SystemColors.ControlText;
					else
						data.BorderColor = SystemColors.ActiveBorder;
					requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.BorderColor );
				}

				if ( ! data.HasPropertyBeenSet( AppearancePropFlags.BorderColor3DBase ) 
					&& AppearancePropFlags.BorderColor3DBase == ( requestedProps & AppearancePropFlags.BorderColor3DBase ) )
				{
					// The 3D base follows the same split, using Control or ActiveBorder.
					if ( isVCStyleCaption && ! groupedIntoDockAreaPane )
						data.BorderColor3DBase = SystemColors.Control;
					else
						data.BorderColor3DBase = SystemColors.ActiveBorder;
					requestedProps = requestedProps & ~AppearancePropFlags.BorderColor3DBase;
				}				
			}

			// Caption-specific appearances at each level come before the general Appearance
			// layers.
			if ( null != settings && settings.HasCaptionAppearance )
				settings.CaptionAppearance.MergeData ( ref data, ref requestedProps );

			if ( null != parentSettings && parentSettings.HasCaptionAppearance )
				parentSettings.CaptionAppearance.MergeData ( ref data, ref requestedProps );
				
			if ( null != managerSettings && managerSettings.HasCaptionAppearance )
				managerSettings.CaptionAppearance.MergeData ( ref data, ref requestedProps );
			
			if (null != settings && settings.HasAppearance)
				settings.Appearance.MergeData(ref data, ref requestedProps);

			if (null != parentSettings && parentSettings.HasAppearance)
				parentSettings.Appearance.MergeData(ref data, ref requestedProps);

			if (null != managerSettings && managerSettings.HasAppearance)
				managerSettings.Appearance.MergeData(ref data, ref requestedProps);

			// Apply runtime defaults.
			//
			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.BackColor ) && 1 == ( (int) requestedProps & 1 ) )
			{
				// Inactive back color: under IsPaneCaptionShown, VC style gives ActiveCaption and
				// otherwise InactiveCaption; outside it, Windows caption style gives
				// InactiveCaption and any other style Control. Example: with no manager the style
				// is Default and the flag false, so Control.
				if ( groupedIntoDockAreaPane )
				{
					if ( isVCStyleCaption )
						data.BackColor = SystemColors.ActiveCaption;
					else
						data.BackColor = SystemColors.InactiveCaption;
				}
				else if ( CaptionStyle.Windows == captionStyle )
				{
					data.BackColor = SystemColors.InactiveCaption;
				}
				else
				{
					data.BackColor = SystemColors.Control;
				}
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.BackColor );
			}			
			
			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.ForeColor ) && 2 == ( (int) requestedProps & 2 ) )
			{
				// Fore color follows the same three-way choice as the back color, using the
				// matching text colors.
				if ( groupedIntoDockAreaPane )
				{
					if ( isVCStyleCaption )
						data.ForeColor = SystemColors.ActiveCaptionText;
					else
						data.ForeColor = SystemColors.InactiveCaptionText;
				}
				else if ( CaptionStyle.Windows == captionStyle )
				{
					data.ForeColor = SystemColors.InactiveCaptionText;
				}
				else
				{
					data.ForeColor = SystemColors.ControlText;
				}
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.ForeColor );
			}
			
			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.BorderColor ) && 4 == ( (int) requestedProps & 4 ) )
			{
				// Border color has no Windows-style branch; outside IsPaneCaptionShown it is
				// ControlDark for every caption style.
				if ( groupedIntoDockAreaPane )
				{
					if ( isVCStyleCaption )
						data.BorderColor = SystemColors.ActiveBorder;
					else
						data.BorderColor = SystemColors.InactiveBorder;
				}
				else
				{
					data.BorderColor = SystemColors.ControlDark;
				}
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.BorderColor );
			}

			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.BorderColor3DBase ) 
				&& AppearancePropFlags.BorderColor3DBase == ( requestedProps & AppearancePropFlags.BorderColor3DBase ) )
			{
				// Docked dock-area panes use InactiveBorder; other panes copy data.BackColor as it
				// stands after the back-color step, so the 3D base follows a back color set by a
				// layer or by the default above when BackColor was requested.
				if ( this.pane is DockAreaPane && DockedState.Docked == this.pane.DockedState )
					data.BorderColor3DBase = SystemColors.InactiveBorder;
				else
					data.BorderColor3DBase = data.BackColor;

				requestedProps = requestedProps & ~AppearancePropFlags.BorderColor3DBase;
			}

			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.TextHAlign ) && 16 == ( (int) requestedProps & 16 ) )
			{
				// Caption text and image align left and center vertically unless a layer set them;
				// tabs center their text horizontally instead.
				data.TextHAlign = HAlign.Left;
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.TextHAlign );
			}
			
			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.TextVAlign ) && 32 == ( (int) requestedProps & 32 ) )
			{
				data.TextVAlign = VAlign.Middle;
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.TextVAlign );
			}

			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.ImageHAlign ) && 64 == ( (int) requestedProps & 64 ) )
			{
				data.ImageHAlign = HAlign.Left;
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.ImageHAlign );
			}
						
			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.ImageVAlign ) && 128 == ( (int) requestedProps & 128 ) )
			{
				data.ImageVAlign = VAlign.Middle;
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.ImageVAlign );
			}

			// On this path the colors and alignments are already settled, leaving TextTrimming for
			// the shared fallback.
			this.ApplyAppearancePropertyDefaults(ref data, ref requestedProps);
		}

		/// <summary>
		/// Returns the resolved form of the pane tab appearance
		/// </summary>
		/// <param name="data">Appearance Object passed by ref which is updated to reflect the resolved object.</param>
		/// <param name="requestedProps">Parameter indicating which properties are being requested. This is an input/output parameter. As values are resolved, the corresponding bits will be cleared.</param>
		internal void MergeTabAppearance( ref AppearanceData data, ref AppearancePropFlags requestedProps )
		{
			// A disposed pane leaves the tab data unchanged.
			if ( null == this.pane || this.pane.Disposed )
				return;

			bool active = this.pane.IsActive;
			// Hot-tracking is sampled for the tab area only.
			bool hotTrack = this.pane.IsHotTracked( HotTrackPaneArea.Tab );

			this.MergeTabAppearanceLayers( ref data, ref requestedProps, active, hotTrack );
		}

		/// <summary>
		/// Same layer order as the caption merge, with tab-specific layers and tab-style-dependent
		/// runtime defaults.
		/// </summary>
		internal void MergeTabAppearanceLayers( ref AppearanceData data, ref AppearancePropFlags requestedProps, bool active, bool hotTrack )
		{
			PaneSettings settings = this.pane.HasSettings ? this.pane.Settings : null; 
			
			PaneSettings parentSettings = 
				( this.pane.Parent == null || ! this.pane.Parent.HasDefaultPaneSettings ) ? null : this.pane.Parent.DefaultPaneSettings;

			PaneSettings managerSettings = 
				( this.pane.Manager == null || ! this.pane.Manager.HasDefaultPaneSettings ) ? null : this.pane.Manager.DefaultPaneSettings;

			// Tab hover layers outrank the active and plain tab layers.
			if ( hotTrack )
			{
				if ( null != settings && settings.HasHotTrackingTabAppearance )
					settings.HotTrackingTabAppearance.MergeData ( ref data, ref requestedProps );

				if ( null != parentSettings && parentSettings.HasHotTrackingTabAppearance )
					parentSettings.HotTrackingTabAppearance.MergeData ( ref data, ref requestedProps );

				if ( null != managerSettings && managerSettings.HasHotTrackingTabAppearance )
					managerSettings.HotTrackingTabAppearance.MergeData ( ref data, ref requestedProps );
			}

			if ( active )
			{
				if ( null != settings && settings.HasActiveTabAppearance )
					settings.ActiveTabAppearance.MergeData ( ref data, ref requestedProps );

				if ( null != parentSettings && parentSettings.HasActiveTabAppearance )
					parentSettings.ActiveTabAppearance.MergeData ( ref data, ref requestedProps ); 
				
				if ( null != managerSettings && managerSettings.HasActiveTabAppearance )
					managerSettings.ActiveTabAppearance.MergeData ( ref data, ref requestedProps ); 

				// Active tabs default to plain control colors, unlike active captions; once these
				// clear the color bits, the later tab layers and the tab-style defaults below have
				// no requested color left to fill for an active tab.
				if ( ! data.HasPropertyBeenSet( AppearancePropFlags.BackColor ) && 1 == ( (int) requestedProps & 1 ) )
				{
					data.BackColor = SystemColors.Control;
					requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.BackColor );
				}
			
				if ( ! data.HasPropertyBeenSet( AppearancePropFlags.ForeColor ) && 2 == ( (int) requestedProps & 2 ) )
				{
					data.ForeColor = SystemColors.ControlText;
					requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.ForeColor );
				}
			
				if ( ! data.HasPropertyBeenSet( AppearancePropFlags.BorderColor ) && 4 == ( (int) requestedProps & 4 ) )
				{
					data.BorderColor = SystemColors.ControlDark;
					requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.BorderColor );
				}

				if ( ! data.HasPropertyBeenSet( AppearancePropFlags.BorderColor3DBase ) 
					&& AppearancePropFlags.BorderColor3DBase == ( requestedProps & AppearancePropFlags.BorderColor3DBase ) )
				{
					data.BorderColor3DBase = SystemColors.Control;
					requestedProps = requestedProps & ~AppearancePropFlags.BorderColor3DBase;
				}
			}
			
			// Plain tab appearances fill what the hot-track and active tiers left requested.
			if ( null != settings && settings.HasTabAppearance )
				settings.TabAppearance.MergeData ( ref data, ref requestedProps );

			if ( null != parentSettings && parentSettings.HasTabAppearance )
				parentSettings.TabAppearance.MergeData ( ref data, ref requestedProps );

			if ( null != managerSettings && managerSettings.HasTabAppearance )
				managerSettings.TabAppearance.MergeData ( ref data, ref requestedProps );

			if (null != settings && settings.HasAppearance)
				settings.Appearance.MergeData(ref data, ref requestedProps);

			if (null != parentSettings && parentSettings.HasAppearance)
				parentSettings.Appearance.MergeData(ref data, ref requestedProps);

			if (null != managerSettings && managerSettings.HasAppearance)
				managerSettings.Appearance.MergeData(ref data, ref requestedProps);

			// Apply runtime defaults.
			//

			Infragistics.Win.UltraWinTabs.TabSettings tabSettings = null;
			// Tab style is read through the pane's tab and its tab info when both exist; otherwise
			// tabSettings stays null and the non-flat defaults apply.
			if ( null != this.pane && null != this.pane.Tab && null != this.pane.Tab.TabInfo )
				tabSettings = this.pane.Tab.TabInfo.Settings;

			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.BackColor ) && 1 == ( (int) requestedProps & 1 ) )
			{
				// Flat tabs get a Transparent back color; any other style, or no tab info, gets
				// Control.
				if ( null != tabSettings && 
					Infragistics.Win.UltraWinTabs.TabStyle.Flat == tabSettings.TabStyleResolved )
					data.BackColor = Color.Transparent;
				else
					data.BackColor = SystemColors.Control;
				
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.BackColor );
			}			
			
			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.ForeColor ) && 2 == ( (int) requestedProps & 2 ) )
			{
				if ( null != tabSettings )
				{
					// For a style not listed, no fore color is assigned, yet the request bit is
					// still cleared after the switch.
					switch ( tabSettings.TabStyleResolved )
					{
						case Infragistics.Win.UltraWinTabs.TabStyle.Flat:
						{
							// Use the part tee's color.
							//
							Color color = SystemColors.ControlDark;
							// Scales ControlDark's brightness by 0.8 while keeping its hue and
							// saturation. Example: a brightness of 0.5 becomes 0.4, a darker shade
							// of the same color; Math.Max keeps the value from dropping below 0.
							float b = Math.Max( 0.8f * color.GetBrightness( ), 0 );
							Color teeColor = XPItemColor.ColorFromHLS( color.GetHue( ), b, color.GetSaturation( ) );
							data.ForeColor = teeColor;
							break;
						}						
						case Infragistics.Win.UltraWinTabs.TabStyle.Standard:
						case Infragistics.Win.UltraWinTabs.TabStyle.PropertyPage:
							// Standard and property-page tabs use plain control text.
							data.ForeColor = SystemColors.ControlText;
							break;
						case Infragistics.Win.UltraWinTabs.TabStyle.VisualStudio:
							// Visual Studio style tabs use the dimmer ControlDark text.
							data.ForeColor = SystemColors.ControlDark;
							break;
					}
				}
				else
					data.ForeColor = SystemColors.ControlText;

				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.ForeColor );
			}
			
			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.BorderColor ) && 4 == ( (int) requestedProps & 4 ) )
			{
                // Border color defaults to ControlDark regardless of tab style.
                data.BorderColor = SystemColors.ControlDark;

				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.BorderColor );
			}

			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.BorderColor3DBase ) 
				&& AppearancePropFlags.BorderColor3DBase == ( requestedProps & AppearancePropFlags.BorderColor3DBase ) )
			{
				// If the back color was set then use the back color, else use ControlLight.
				//
				if ( data.HasPropertyBeenSet( AppearancePropFlags.BackColor ) )
					data.BorderColor3DBase = data.BackColor;
				else
					data.BorderColor3DBase = SystemColors.ControlLight;

				requestedProps = requestedProps & ~AppearancePropFlags.BorderColor3DBase;
			}

			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.TextHAlign ) && 16 == ( (int) requestedProps & 16 ) )
			{
				// Tab text centers horizontally, unlike caption text, and centers vertically.
				data.TextHAlign =  HAlign.Center;
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.TextHAlign );
			}
			
			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.TextVAlign ) && 32 == ( (int) requestedProps & 32 ) )
			{
				data.TextVAlign = VAlign.Middle;
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.TextVAlign );
			}

			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.ImageHAlign ) && 64 == ( (int) requestedProps & 64 ) )
			{
				// Tab images default to left, vertically centered, matching the caption defaults.
				data.ImageHAlign = HAlign.Left;
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.ImageHAlign );
			}
						
			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.ImageVAlign ) && 128 == ( (int) requestedProps & 128 ) )
			{
				data.ImageVAlign = VAlign.Middle;
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.ImageVAlign );
			}

			// After the tab defaults only TextTrimming is left for the shared fallback.
			this.ApplyAppearancePropertyDefaults(ref data, ref requestedProps);
		}

		/// <summary>
		/// Returns the resolved form of the pane sliding group appearance.
		/// </summary>
		/// <param name="data">Appearance Object passed by ref which is updated to reflect the resolved object.</param>
		/// <param name="requestedProps">Parameter indicating which properties are being requested. This is an input/output parameter. As values are resolved, the corresponding bits will be cleared.</param>
		internal void MergeSlidingGroupAppearance( ref AppearanceData data, ref AppearancePropFlags requestedProps )
		{
			// A disposed pane leaves the sliding-group data unchanged.
			if ( null == this.pane || this.pane.Disposed )
				return;

			bool active = this.pane.IsActive;
			// Hot-tracking is sampled for the sliding-group area only.
			bool hotTrack = this.pane.IsHotTracked( HotTrackPaneArea.SlidingGroup );

			this.MergeSlidingGroupAppearanceLayers( ref data, ref requestedProps, active, hotTrack );
		}

		/// <summary>
		/// Same layering as the other merges: hot-track, active, sliding-group, then general
		/// Appearance. No colors get a sliding-group default here, so unset colors fall through to
		/// ApplyAppearancePropertyDefaults.
		/// </summary>
		internal void MergeSlidingGroupAppearanceLayers( ref AppearanceData data, ref AppearancePropFlags requestedProps, bool active, bool hotTrack )
		{
			PaneSettings settings = this.pane.HasSettings ? this.pane.Settings : null; 
			
			PaneSettings parentSettings = 
				( this.pane.Parent == null || ! this.pane.Parent.HasDefaultPaneSettings ) ? null : this.pane.Parent.DefaultPaneSettings;

			PaneSettings managerSettings = 
				( this.pane.Manager == null || ! this.pane.Manager.HasDefaultPaneSettings ) ? null : this.pane.Manager.DefaultPaneSettings;

			// Hover layers for the sliding group outrank its active and plain layers.
			if ( hotTrack )
			{
				if ( null != settings && settings.HasHotTrackingSlidingGroupAppearance )
					settings.HotTrackingSlidingGroupAppearance.MergeData ( ref data, ref requestedProps );

				if ( null != parentSettings && parentSettings.HasHotTrackingSlidingGroupAppearance )
					parentSettings.HotTrackingSlidingGroupAppearance.MergeData ( ref data, ref requestedProps );

				if ( null != managerSettings && managerSettings.HasHotTrackingSlidingGroupAppearance )
					managerSettings.HotTrackingSlidingGroupAppearance.MergeData ( ref data, ref requestedProps );
			}

			// Unlike captions and tabs, no active defaults are filled here, so an active sliding
			// group still takes colors from the later layers.
			if ( active )
			{
				if ( null != settings && settings.HasActiveSlidingGroupAppearance )
					settings.ActiveSlidingGroupAppearance.MergeData ( ref data, ref requestedProps );

				if ( null != parentSettings && parentSettings.HasActiveSlidingGroupAppearance )
					parentSettings.ActiveSlidingGroupAppearance.MergeData ( ref data, ref requestedProps );
				
				if ( null != managerSettings && managerSettings.HasActiveSlidingGroupAppearance )
					managerSettings.ActiveSlidingGroupAppearance.MergeData ( ref data, ref requestedProps );
			}

			if ( null != settings && settings.HasSlidingGroupAppearance )
				settings.SlidingGroupAppearance.MergeData ( ref data, ref requestedProps );

			if ( null != parentSettings && parentSettings.HasSlidingGroupAppearance )
				parentSettings.SlidingGroupAppearance.MergeData ( ref data, ref requestedProps );

			if ( null != managerSettings && managerSettings.HasSlidingGroupAppearance )
				managerSettings.SlidingGroupAppearance.MergeData ( ref data, ref requestedProps );
			
			// The general Appearance layer comes last among the merged layers, after the
			// sliding-group layers at all three levels.
			if ( null != settings && settings.HasAppearance )
				settings.Appearance.MergeData ( ref data, ref requestedProps );

			if ( null != parentSettings && parentSettings.HasAppearance )
				parentSettings.Appearance.MergeData ( ref data, ref requestedProps );
				
			if ( null != managerSettings && managerSettings.HasAppearance )
				managerSettings.Appearance.MergeData ( ref data, ref requestedProps );
			
			// Apply runtime defaults.
			//
			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.TextHAlign ) && 16 == ( (int) requestedProps & 16 ) )
			{
				// Sliding-group text centers both horizontally and vertically by default.
				data.TextHAlign = HAlign.Center;
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.TextHAlign );
			}
			
			if ( ! data.HasPropertyBeenSet( AppearancePropFlags.TextVAlign ) && 32 == ( (int) requestedProps & 32 ) )
			{
				data.TextVAlign = VAlign.Middle;
				requestedProps = (AppearancePropFlags)( (int)requestedProps & ~(int)AppearancePropFlags.TextVAlign );
			}

			// Colors and text trimming still requested after all layers come from the shared
			// fallback.
			this.ApplyAppearancePropertyDefaults(ref data, ref requestedProps);
		}	
		
		#endregion Public Properties
	}
}
