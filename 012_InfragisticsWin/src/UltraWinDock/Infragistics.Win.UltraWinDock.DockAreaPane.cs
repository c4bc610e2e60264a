namespace Infragistics.Win.UltraWinDock
{
	#region Using directives

	using System;
	using System.Windows.Forms;
	using System.Drawing;
	using Microsoft.Win32;
	using System.ComponentModel;
	using System.Drawing.Design;
	using System.ComponentModel.Design.Serialization;
	using System.Windows.Forms.Design;
    using System.Runtime.Serialization;
    



	using Infragistics.Win;
	using Infragistics.Shared;
    using Infragistics.Shared.Serialization;

	#endregion Using directives


	/// <summary>
	/// Class represents the outermost DockableGroupPane which can contain docking group panes.
	/// </summary>
	[ Serializable
    , TypeConverter(typeof(DockAreaPaneConverter))
    ]
    public class DockAreaPane : DockableGroupPane, ISerializable
    {
		//User can only set initial location.
		private const DockedLocation			DEFAULT_DOCKED_LOCATION		= DockedLocation.DockedTop;
        internal static readonly Point DefaultFloatingLocation = new Point(0, 0);

        private DockedLocation                  dockedLocation              = DEFAULT_DOCKED_LOCATION;
		private WindowDockingArea				container					= null;
        
        private Point                           floatingLocation            = DefaultFloatingLocation;

        
        private GroupSettingsResolved           parentGroupSettingsResolved = null;

		
		#region Constructors

		#region DockAreaPane( DockedLocation location, Guid internalId )

		/// <summary>
		/// Constructor.
		/// </summary>
		/// <param name="location">Docked location.</param>
		/// <param name="internalId">Id for serialization.</param>
        public DockAreaPane(DockedLocation location, Guid internalId) 
                            :   base(internalId, Guid.Empty, -1, Guid.Empty, -1)
		{
			// Only this constructor, which the designer serializes through, rejects undefined
			// locations; the key constructor does not check.
			if ( Enum.IsDefined( typeof( DockedLocation ), location ) == false )
				throw new InvalidEnumArgumentException( "location", (int)location, typeof( DockedLocation ) );

			this.dockedLocation = location;
		}

		#endregion //DockAreaPane( DockedLocation location, Guid internalId )

        #region DockAreaPane( DockedLocation location, string key )

        /// <summary>
		/// Constructor.
		/// </summary>
		/// <param name="location">Docked location.</param>
		/// <param name="key">Key for referencing.</param>
		public DockAreaPane( DockedLocation location, string key ) :  base(key)
		{
			this.dockedLocation = location;
		}
        #endregion //DockAreaPane( DockedLocation location, string key )

        #region DockAreaPane( DockedLocation location )

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="location">Docked location.</param>
        public DockAreaPane(DockedLocation location) : this(location, string.Empty)
        {
        }

        #endregion //DockAreaPane( DockedLocation location )


        #region DockAreaPane( System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context )

        /// <summary>
        /// Constructor used when deserializing objects.
        /// </summary>
        /// <param name="info">The serialized data.</param>
        /// <param name="context">The streaming context.</param>
        protected DockAreaPane(
                                SerializationInfo info,
                                StreamingContext context)
            : base(info, context)
        {
            // Only entries that are present are read, so a missing entry keeps the field default:
            // top and (0,0).
            foreach (SerializationEntry entry in info)
            {
	            switch (entry.Name)
	            {
	                case "DockedLocation":
		                dockedLocation          = (DockedLocation)Utils.DeserializeProperty(entry, typeof(DockedLocation),          dockedLocation);
		                break;
	                case "FloatingLocation":
                        floatingLocation        = (Point) Utils.DeserializeProperty(entry, typeof(Point), floatingLocation);
		                break;
	            }
            }
			
            
        }
        
        #endregion //DockAreaPane( System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context )
		#endregion Constructors

		#region Public Properties

		#region DockedLocation
		/// <summary>
		/// Returns the current location of the window (Top, Bottom, Left, or Right).
		/// </summary>
		/// <seealso cref="UltraDockManager.DockAll()"/>
		[ DescriptionLocalized("LD_DockAreaPane_P_DockedLocation") ]		
		[ CategoryLocalized("LC_Appearance")]		
		[ Browsable(false) ]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public DockedLocation DockedLocation
		{
			get { return this.dockedLocation; }
		}
		#endregion //DockedLocation

		#region FloatingLocation

		/// <summary>
		/// Gets / Sets the screen location of the floating window.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>FloatingLocation</b> of a DockAreaPane represents the point where the 
		/// upper left corner of the floating window that contains this DockAreaPane should be placed. The 
		/// location is specified in <b>screen coordinates</b>.</p>
		/// If a custom collection editor is written for the DockAreasCollection then the designer that 
		/// is used to edit the collection should apply the DesignerSerializationVisibilityAttribute with a 
		/// value of <b>Content</b> to the DockAreaPanes collection in order to ensure that the 
		/// serialization of DockAreaPanes within the collection is done in a manner that supports their 
		/// corresponding FloatingLocations (within the designer generated code) and that any code afterwards,
		/// which may change the FloatingLocation of a DockAreaPane within the collection, will be serialized 
		/// properly. It should also apply that attribute to specific panes that are changed in designer 
		/// generated code.
		/// </remarks>
		[ DescriptionLocalized("LD_DockAreaPane_P_FloatingLocation") ]		
		[ CategoryLocalized("LC_Appearance")]		
        public Point FloatingLocation
        {
            get
            {
                return this.floatingLocation;
            }
            set
            {
				if (value == this.floatingLocation)
					return;

                this.floatingLocation = value;

                // The notification is raised only after a real change, because equal values return
                // above.
                this.PropertyChanged(PropertyIds.FloatingLocation);
            }
        }
        /// <summary>
        /// Indicates whether the FloatingLocation differs from its default value.
		/// </summary>
		/// <returns>True if the FloatingLocation needs to be serialized.</returns>
		protected bool ShouldSerializeFloatingLocation()
		{
			return this.floatingLocation != DefaultFloatingLocation;
		}

		/// <summary>
		/// Reset the FloatingLocation to the default location (0,0)
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public void ResetFloatingLocation()
		{
			this.FloatingLocation = DefaultFloatingLocation;
		}

		#endregion //FloatingLocation

		#region MinimumSizeResolved

        /// <summary>
        /// Returns a Size representing the minimum permitted size of the pane at runtime.
        /// </summary>
        public override Size MinimumSizeResolved
        {
        get
        {
        Size actualMinimumSize = this.ActualMinimumSize;
        // An unset minimum size becomes 20x20, so a dock area can never be shrunk to nothing.
        return (actualMinimumSize.IsEmpty) ? new Size(20, 20) : actualMinimumSize;
        }
        }
		#endregion //MinimumSizeResolved

		#region ParentGroupSettingsResolved

		/// <summary>
		/// A read-only GroupSettingsResolved instance used for resolving properties marked as inheritable.
		/// </summary>
		protected internal override GroupSettingsResolved ParentGroupSettingsResolved
        {
            get
            {
                // Created once with no owner, and the manager is set again on each read so it
                // follows a change of manager.
                if ( this.parentGroupSettingsResolved == null )
                    this.parentGroupSettingsResolved = new GroupSettingsResolved( null );

                this.parentGroupSettingsResolved.Manager = this.Manager;

                return this.parentGroupSettingsResolved;
            }
        }
        #endregion //ParentGroupSettingsResolved
		#region ContainingControl
		/// <summary>
		/// Returns the window docking area that contains this pane.
		/// </summary>
		protected internal override DockControlBase ContainingControl
		{
			get
			{
				return this.Container;
			}
		}
		#endregion //ContainingControl

		#region Container

		internal WindowDockingArea Container
		{
			get
			{
				return this.container;
			}
			set
			{
				this.container = value;
			}
		}

		#endregion //Container

        #endregion //Public Properties
				
		#region Base Class Overrides

		#region GetObjectData

        /// <summary>
        /// for ISerializable
        /// </summary>
        /// <param name="info">The object to populate with data.</param>
        /// <param name="context">The streaming context.</param>
        public override void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            base.GetObjectData(info, context);

			// Top is the default, so it is written only when the location differs, matching the
			// read default.
			if (this.dockedLocation != DockedLocation.DockedTop)
				Utils.SerializeProperty(info, "DockedLocation", this.dockedLocation);

			if (this.ShouldSerializeFloatingLocation())
				Utils.SerializeProperty(info, "FloatingLocation", this.floatingLocation);
        }

		#endregion //GetObjectData

		#region Reset
		/// <summary>
		/// Resets all appearance related properties to their default values.		
		/// </summary>        
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override void Reset()
		{
			base.Reset ();
			this.ResetFloatingLocation();
		}

		#endregion //Reset

		#region ToString
		/// <summary>
		/// Returns a string that represents the current DockAreaPane.
		/// </summary>
		/// <returns>A string that represents the current DockAreaPane.</returns>
		public override string ToString()
		{
			if (this.Key != null && this.Key.Length > 0)
				return string.Format("DockAreaPane ({0}) - {1}", this.DockedLocation.ToString(), this.Key);
			else
				return string.Format("DockAreaPane - {0}", this.DockedLocation.ToString());
		}
		#endregion //ToString

		#region CanParent

		/// <summary>
		/// Helper method. Test whether the specified child pane can be parent.
		/// </summary>
		/// <param name="pane">Test pane</param>
		/// <returns>False if pane is 1. the same pane, 2. DockedAreaDockingPane; else true</returns>
		protected internal override bool CanParent(DockablePaneBase pane)
		{
			// DockAreaPane can't be parented by another DockAreaPane.   Also, do not want the same pane to be child of itself.
			if ( pane == this || pane is DockAreaPane || pane == null )
				return false;
			else
				return true;
		}
		#endregion //CanParent

		#region RequiresSplitterBar

		//This is used by PaneSplitterInfo
		internal bool RequiresSplitterBar
		{
			get
			{
				// No splitters when floating.
				//
				return this.DockedState != DockedState.Floating;
			}
		}
		#endregion //RequiresSplitterBar		

		#endregion Base Class Overrides
				
		#region Other Non-Overrides

		#region ToDockStyle

		/// <summary>
		/// Any location without a side, such as floating, maps to Fill.
		/// </summary>
		internal static DockStyle ToDockStyle(DockedLocation location)
		{
			switch (location)
			{
				case DockedLocation.DockedTop:		return DockStyle.Top;
				case DockedLocation.DockedRight:	return DockStyle.Right;
				case DockedLocation.DockedLeft:		return DockStyle.Left;
				case DockedLocation.DockedBottom:	return DockStyle.Bottom;
				default:							return DockStyle.Fill;
			}
		}
		#endregion //ToDockStyle

		#region ToDockedLocation

		internal static DockedLocation ToDockedLocation(DockStyle style)
		{
			switch (style)
			{
				case DockStyle.Top:		return DockedLocation.DockedTop;
				case DockStyle.Right:	return DockedLocation.DockedRight;
				case DockStyle.Left:	return DockedLocation.DockedLeft;
				case DockStyle.Bottom:	return DockedLocation.DockedBottom;
				default:		return DockedLocation.Floating;
			}
		}    
		#endregion //ToDockedLocation

		#region ToDockedLocationFromSide

		internal static DockedLocation ToDockedLocationFromSide(DockedSide side)
		{
			switch (side)
			{
				case DockedSide.Left:	return DockedLocation.DockedLeft;
				case DockedSide.Right:	return DockedLocation.DockedRight;
				case DockedSide.Bottom:	return DockedLocation.DockedBottom;
				case DockedSide.Top:	return DockedLocation.DockedTop;
				default:				return DockedLocation.Floating;
			}
		}
		#endregion //ToDockedLocationFromSide

		#region ToDockedSide

		internal static DockedSide ToDockedSide(DockedLocation location)
		{
			switch (location)
			{		
				case DockedLocation.DockedLeft:		return DockedSide.Left;
				case DockedLocation.DockedRight:	return DockedSide.Right;
				case DockedLocation.DockedBottom:	return DockedSide.Bottom;
				case DockedLocation.DockedTop:		return DockedSide.Top;
				default:							return DockedSide.Right; // default
			}
		}
		#endregion //ToDockedSide

		#endregion //Other Non-Overrides

		#region Protected Internal Methods

		#region CreateNewPane

		/// <summary>
		/// Creates a new instance of an object of this type and initializes it with the 
		/// member variables of this object.
		/// </summary>
		/// <returns>A new instance of DockAreaPane using the current location.</returns>
		protected internal override DockablePaneBase CreateNewPane()
		{
			// Only the location is carried over; the copy gets a new pane with an empty key.
			return new DockAreaPane(this.dockedLocation);
		}
		#endregion //CreateNewPane

		#region InitializeFrom

		/// <summary>
		/// Helper method. Initializes this instance based on another object of this type.
		/// May not be able to initialize from a DockableGroupPane.
		/// </summary>
		/// <param name="source">The object from which to initialize this instance. May not be a DockableGroupPane.</param>
		/// <param name="categories">Specifies which categories of properties should be copied.</param>
		protected internal override void InitializeFrom(DockablePaneBase source, Infragistics.Win.UltraWinDock.PropertyCategories categories)
		{
			if (categories == PropertyCategories.None)
				return;

			base.InitializeFrom(source, categories);

			DockAreaPane pane = source as DockAreaPane;
			if (pane == null)
				return;

			// The floating location is copied only when General properties are requested and the
			// source is a DockAreaPane.
			if ((categories & PropertyCategories.General) != 0)
				this.floatingLocation = pane.FloatingLocation;

		}
		#endregion //InitializeFrom
		
		#endregion //Protected Internal Methods

		#region Private Methods

		#region OnSubObjectPropChanged
		/// <summary>
		/// Method fired when a Sub-Object notifies of a change.
		/// </summary>
		/// <param name="propChange">Contains property change information.</param>
		protected override void OnSubObjectPropChanged( PropChangeInfo propChange )
		{
			base.OnSubObjectPropChanged(propChange);
			#region Set Pane Container Visible
			
			// We need to sync the size because changes in the child panes may affect this
			// pane too.
			//
            if (this.HasChildPanes() && propChange.Source == this.Panes )
			{
				Control container = this.ContainingControl;

				// make sure that the control visibility matches the pane
				//
				if ( container != null )
				{
					container.Visible = this.IsVisible;				
					
					// The size is processed again so the area follows its children's new minimum
					// sizes.
					ReprocessPaneSize();
				
					this.DirtyUIElement();
				}
			}
			#endregion //Set Pane Container Visible
			
		}

		#endregion //OnSubObjectPropChanged

		#region PropertyChanged
		/// <summary>
		/// Method fired when a pane property changes.
		/// </summary>
		/// <param name="propId">Id of the modified property.</param>
		protected override void PropertyChanged(PropertyIds propId)
		{

			Control control;
			
			switch ( propId )
			{
				#region Closed
			case PropertyIds.Closed:

				// make sure that the control visibility matches the pane
				//
																
				control = this.ContainingControl;

				if ( control != null )
					control.Visible = this.IsVisible;
				
				break;
				#endregion //Closed
                					
			}
			base.PropertyChanged (propId);
		}
		
		#endregion //PropertyChanged

		#region EnforceMinMax

		/// <summary>
		/// Enforces the minimum and maximum size along the dimension in which the area can be resized.
		/// </summary>
		/// <param name="requestedSize">The requested size.</param>
		/// <returns>The size after the constraints were applied.</returns>
		protected override Size EnforceMinMax(Size requestedSize)
		{
			// A top or bottom area is resized only in height, and a left or right area only in
			// width; floating enforces both.
			bool enforceWidth = this.DockedLocation != DockedLocation.DockedBottom && this.DockedLocation != DockedLocation.DockedTop;
			bool enforceHeight = this.DockedLocation != DockedLocation.DockedLeft && this.DockedLocation != DockedLocation.DockedRight;

			return this.EnforceMinMax(requestedSize, enforceWidth, enforceHeight);
		}

		#endregion //EnforceMinMax

		#region InternalProcessPaneSize

		/// <summary>
		/// This is an internal version of ProcessPaneSize. It just provides a way to avoid
		/// performing duplicate checks of IsLayoutSuspended.
		/// </summary>
		/// <param name="enforceMinMax">True to enforce the minimum and maximum size.</param>
		/// <param name="newSize">The new size of the pane.</param>
		/// <param name="displaySize">The display size of the pane.</param>
		protected internal override void InternalProcessPaneSize( bool enforceMinMax, Size newSize, Size displaySize )
		{
			// Nothing is done while layout is suspended; the size is expected to be processed
			// again once layout resumes.
			if ( this.IsLayoutSuspended )
				return;

			base.InternalProcessPaneSize( enforceMinMax, newSize, displaySize );

			PaneSizeHost area = this.ContainingControl as PaneSizeHost;

			// The hosting area is told of the new size so the docking area control can resize to
			// match.
			if ( area != null )
				area.OnAreaSizeChanged( this.Size );
		}
		#endregion // InternalProcessPaneSize

		#region ReprocessPaneSize

		/// <summary>
		/// Forces the DockableGroupPane to update its size based on the EZLayout algorithm in the 
		/// case when its NaturalSize is less than its MinSize, or the component widths are all the same as 
		/// its RequestedSize (and so EZLayout would not be entered).
		/// </summary>
		internal void ReprocessPaneSize()
		{
			this.ProcessPaneSize(true, this.Size);
		}

		#endregion // ReprocessPaneSize

		#endregion //Private Methods				

		#region ISerializable Members

		void ISerializable.GetObjectData(SerializationInfo info, StreamingContext context)
		{
			this.GetObjectData(info, context);
		}

		#endregion
    }

	/// <summary>
	/// Type converter for a DockAreaPane.
	/// </summary>
    public sealed class DockAreaPaneConverter : PaneBaseConverter
    {
		/// <summary>
		/// Constructor
		/// </summary>
		public DockAreaPaneConverter() : base()
		{
		}

		#region CanConvertTo

		/// <summary>
		/// Returns whether this converter can convert an object of one type to the type of 
		/// another.
		/// </summary>
		/// <param name="context">An ITypeDescriptorContext that provides a format context.</param>
		/// <param name="destinationType">A Type that represents the type you want to convert to.</param>
		/// <returns>True if the conversion is supported; otherwise false.</returns>
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType) 
		{
			if (destinationType == typeof(InstanceDescriptor))
				return true;
			
			return base.CanConvertTo(context, destinationType);

		}
		#endregion //CanConvertTo

		#region ConvertTo

		/// <summary>
		/// Converts the given value object to the specified type, using the specified context and 
		/// culture information.
		/// </summary>
		/// <param name="context">An ITypeDescriptorContext that provides a format context.</param>
		/// <param name="culture">A CultureInfo. If a null reference (Nothing in Visual Basic) is passed, the current culture is assumed.</param>
		/// <param name="value">The Object to convert.</param>
		/// <param name="destinationType">The Type to convert the value parameter to.</param>
		/// <returns>The converted value.</returns>
		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType) 
		{
			
			if (destinationType == null)
					throw new ArgumentNullException(ResourceStringLookup.GetString("LE_V2_Exception_20"));

			if ( destinationType == typeof(InstanceDescriptor) && value is DockAreaPane )
			{
				DockAreaPane pane = (DockAreaPane)value;
				// The designer emits a call to the (location, id) constructor, which keeps the
				// pane's identity across code generation.
				System.Reflection.ConstructorInfo ctor = value.GetType().GetConstructor(new Type[]{typeof(DockedLocation), typeof(Guid)});

				if ( ctor != null )
					return new InstanceDescriptor(ctor, new object[]{ pane.DockedLocation, pane.InternalId }, false );
			}

			return base.ConvertTo(context, culture, value, destinationType);

		}
		#endregion //ConvertTo
	}
}
