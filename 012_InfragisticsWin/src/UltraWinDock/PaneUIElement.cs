using System.Drawing;


namespace Infragistics.Win.UltraWinDock
{
    /// <summary>
    /// PaneUIElement class definition
    /// </summary>
    public class PaneUIElement : Infragistics.Win.UIElement
	{
		#region Private Members

		// Private members
		PaneSlidingGroupUIElement	slidingGroupElement = null;
		PaneCaptionUIElement		captionElement      = null;
		PaneControlAreaUIElement	controlAreaElement  = null;
		DockablePaneBase			pane                = null;

		#endregion Private Members

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="PaneUIElement"/> class.
		/// </summary>
		/// <param name="parent">Parent UIElement.</param>
		public PaneUIElement( UIElement parent ) : base( parent )
		{
		}

		#endregion // Constructor
		
		#region Private Properties

		private PaneSlidingGroupUIElement SlidingGroupElement
		{
			get
			{
				// Child elements are created lazily and reused across layout passes, so their
				// state persists between calls.
				if ( null == this.slidingGroupElement )
					this.slidingGroupElement = new PaneSlidingGroupUIElement( this );
				return this.slidingGroupElement;
			}
		}

		private PaneCaptionUIElement CaptionElement
		{
			get
			{
				if ( null == this.captionElement )
					this.captionElement = new PaneCaptionUIElement( this );
				return this.captionElement;
			}
		}

		private PaneControlAreaUIElement ControlAreaElement
		{
			get
			{
				if ( null == this.controlAreaElement )
					this.controlAreaElement = new PaneControlAreaUIElement( this );

				return this.controlAreaElement;
			}
		}

		#endregion Private Properties

		#region Internal Methods

		/// <summary>
		/// The pane doubles as the primary context, which lets children such as the sliding group
		/// button find it through GetContext.
		/// </summary>
		internal void SetPane( DockablePaneBase pane )
		{
			this.pane = pane;

			// Set the context of the pane to Pane itself.
			this.PrimaryContext	= pane;			
		}

		#endregion Internal Methods
        
		#region Public Properties

		/// <summary>
		/// Gets the pane.
		/// </summary>
		public DockablePaneBase Pane
		{
			get { return this.pane; }
		}

		#endregion Public Properties

		#region Public Overrides

		/// <summary>
		/// Allows initialization of the child elements collection.
		/// The child elements collection is initialized every time 
		/// the PositionChildElements method is called.
		/// </summary>
		protected override void PositionChildElements()
		{
            // Children are cleared first, so any early return below leaves the element with no
            // children.
            this.ChildElements.Clear();
            
			DockablePaneBase thePane = this.Pane;

			// Make sure that we have a pane and the manager.
			//
			if ( null == thePane || null == thePane.Manager )
				return;

			Rectangle rectInsideBorders = this.RectInsideBorders;
			
			// Make sure that the pane has big enough area to display its
			// child elements.
			//
			if ( rectInsideBorders.Width <= 0 || 
				rectInsideBorders.Height <= 0 )
			{
				// Hide its control.
				//
				thePane.HideControls( );

				return; 
			}

			// The null collection argument is not used; children are added straight to
			// ChildElements.
			this.PositionChildElements( rectInsideBorders, thePane, null );
		}

		#endregion Public Overrides

		#region Private Methods

		private void PositionChildElements( Rectangle rectInsideBorders, DockablePaneBase thePane, UIElementsCollection childElements  )
		{
            // Only an explicit True shows the caption; Default hides it as well.
            bool showCaption = DefaultableBoolean.True == thePane.SettingsResolved.ShowCaption;
            
            // Create and position the caption element.
			//
			if ( showCaption )
			{
                // The sliding group button and the caption are exclusive: a pane gets one or the
                // other, in the same slot.
                bool slidingGroup = thePane.PaneStyle == ChildPaneStyle.SlidingGroup;

				Location captionLocation;
				bool verticalCaption;

				// If style is SlidingGroup then get the CaptionLocation from the 
				// SlidingGroupButtonLocation. Otherwise, get it from the CaptionLocation.
				//
				if ( slidingGroup )
				{
					// Check to see if the sliding panel button is vertical.
					//
					verticalCaption	= thePane.HasVerticalSlidingGroupButton;

					// A sliding group button only ever sits on the left (vertical) or top; the
					// pane's CaptionLocation is ignored for it.
					captionLocation	= verticalCaption ? Location.Left : Location.Top;
				}
				else
				{
					captionLocation	= thePane.CaptionLocation;

					// Check to see if the caption is vertical.
					//
					verticalCaption	= thePane.HasVerticalCaption;
				}

				// Get the Size and set the AppearanceData for the element.
				//
				Size captionSize;

				if ( slidingGroup )
					captionSize	= thePane.Metrics.SlidingGroupSize;
				else
					captionSize	= thePane.Metrics.CaptionSize;
	
				AppearanceData appData = new AppearanceData( );
				AppearancePropFlags requestedProps = AppearancePropFlags.AllRender;

				if ( slidingGroup )
					thePane.SettingsResolved.MergeSlidingGroupAppearanceLayers( ref appData, ref requestedProps, false, false );
				else
					thePane.SettingsResolved.MergeCaptionAppearanceLayers( ref appData, ref requestedProps, false, false );
				
				// The image comes from the resolved appearance, using the manager's image list.
				Image img    = appData.GetImage( thePane.Manager.ImageList );
	
				ImageAndTextUIElement imageAndTextUIElement;

				if ( slidingGroup )
				{
					this.SlidingGroupElement.Image = img;
					imageAndTextUIElement = this.SlidingGroupElement.ImageAndTextElement;
				}
				else
				{
					this.CaptionElement.ImageAndTextElement.Image = img;
					imageAndTextUIElement = this.CaptionElement.ImageAndTextElement;
				}
					
				imageAndTextUIElement.ImageElement.ColorMaps			= thePane.Manager.CreateImageColorMap( appData.Image );

				Point captionLocationPoint;

				// Each case carves the caption from the area and shrinks the remainder; e.g. a
				// 200x100 area with a 20-high top caption leaves a control area at Y+20 that is 80
				// high.
				switch ( captionLocation )
				{
					case Location.Bottom:
						captionLocationPoint = new Point( rectInsideBorders.X, rectInsideBorders.Bottom - captionSize.Height );
						// The caption spans the full extent across its edge, overriding the
						// metric's width or height on that axis.
						captionSize.Width = rectInsideBorders.Width;
						rectInsideBorders.Height -= captionSize.Height;
						break;

					case Location.Left:
						captionLocationPoint = rectInsideBorders.Location;
						captionSize.Height = rectInsideBorders.Height;
						rectInsideBorders.Width -= captionSize.Width;
						rectInsideBorders.X += captionSize.Width;
						break;

					case Location.Right:
						captionLocationPoint = new Point( rectInsideBorders.Right - captionSize.Width, rectInsideBorders.Y );
						captionSize.Height = rectInsideBorders.Height;
						rectInsideBorders.Width -= captionSize.Width;
						break;

						// Do Location.Top as default.
					default:
						captionLocationPoint = rectInsideBorders.Location;
						captionSize.Width = rectInsideBorders.Width;
						rectInsideBorders.Height -= captionSize.Height;
						rectInsideBorders.Y += captionSize.Height;
						break;
				}

				if ( slidingGroup )
				{
					this.SlidingGroupElement.Vertical		= verticalCaption;
					this.SlidingGroupElement.RotateText		= verticalCaption;
					this.SlidingGroupElement.ImageAndTextElement.TranslateAlignments	= true;
					this.SlidingGroupElement.UseTextPlacement				= false;
					this.SlidingGroupElement.Rect			= new Rectangle( captionLocationPoint, captionSize );
					this.ChildElements.Add( this.SlidingGroupElement );
				}
				else
				{
					this.CaptionElement.ImageAndTextElement.Vertical		= verticalCaption;
					this.CaptionElement.ImageAndTextElement.RotateText		= verticalCaption;
					this.CaptionElement.ImageAndTextElement.TranslateAlignments	= true;
					this.CaptionElement.ImageAndTextElement.UseTextPlacement			= false;
					this.CaptionElement.Rect		= new Rectangle( captionLocationPoint, captionSize );
					this.ChildElements.Add( this.CaptionElement );
				}
			}

			// The control area always gets what remains, even when no caption was placed.
			this.ControlAreaElement.Rect = rectInsideBorders;

            this.ChildElements.Add( this.ControlAreaElement );
            
        }
        #endregion Private Methods
    }
}
