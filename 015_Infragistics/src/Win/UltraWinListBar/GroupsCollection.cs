using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Runtime.Serialization;
using System.Windows.Forms;
using Infragistics.Shared;


namespace Infragistics.Win.UltraWinListBar
{
	#region GroupsCollection
	/// <summary>
	/// A strongly typed collection containing <see cref="Group"/> objects.
	/// </summary>
	[ListBindable(false)]
    [Serializable()]
    public class GroupsCollection : KeyedSubObjectsCollectionBase, IList, System.Runtime.Serialization.ISerializable
	{
		#region MemberVariables

		/// <summary>
		/// Add and Insert with key or text read owningControl.SelectedGroup, so those calls require
		/// an owner. The capacity constructor leaves this null.
		/// </summary>
		private UltraListBar owningControl = null;
		/// <summary>
		/// Capacity handed to the base collection. It stays 5 unless the capacity constructor or
		/// deserialization sets it.
		/// </summary>
		private int initialCapacity = 5;

		#endregion MemberVariables	

		#region Constructors

		internal GroupsCollection(int initialCapacity) 
		{
			this.initialCapacity = initialCapacity;
		}

		internal GroupsCollection( UltraListBar owningControl )
		{
			this.owningControl = owningControl;
		}

		/// <summary>
		/// Each key goes through Add, so a duplicate key throws, and the first group is selected if
		/// the control has no selected group.
		/// </summary>
		internal GroupsCollection( UltraListBar owningControl, string[] keys )
		{
			this.owningControl = owningControl;

			for ( int i = 0; i < keys.Length; i++ )
			{
				this.Add( keys[ i ] );
			}
		}

		#endregion Constructors

		#region Base Class Overrides

		#region ISerializable.GetObjectData

		/// <summary>
		/// Writes "Count" plus one entry per group, named by its index ("0", "1", ...). The reading
		/// constructor ignores those names and finds the groups by type.
		/// </summary>
		void System.Runtime.Serialization.ISerializable.GetObjectData( System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context  )
		{
			// The assembly is recorded under this simple name, which deserialization uses to
			// resolve the collection type.
			info.AssemblyName = "Infragistics.Win.UltraWinListBar";
			
			info.AddValue( "Count", this.Count );

			for ( int i = 0; i < this.Count; i++ )
				info.AddValue( i.ToString( ), this[ i ] );
		}

		#endregion ISerializable.GetObjectData

		#region Protected constructor for deserialization

		/// <summary>
		/// Constructor (for deserialization only).
		/// </summary>
		/// <param name="info">SerializationInfo instance</param>
		/// <param name="context">The StreamingContext</param>
		/// <remarks>
		/// <p class="body">
		/// This constructor is only for use by the serialization services.
		/// </p>
		/// </remarks>
		protected GroupsCollection( System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context )
		{
			// Groups are picked out by entry type rather than by name, so they are added in the
			// order the entries appear in the stream. The owningControl field is still null here;
			// SetOwner is what later attaches an owner to the groups already in the collection.
			foreach ( System.Runtime.Serialization.SerializationEntry entry in info )			
			{
				if ( typeof( Group ) == entry.ObjectType )
				{
					Group grp = (Group)entry.Value;
					this.AddGroup( grp );
				}
				else switch ( entry.Name )
				{
					case "Count":
					{
						// Capacity is never lowered below the field's starting value. A stored
						// Count of 12 gives 12, while a Count of 2 keeps 5.
						this.initialCapacity = Math.Max(this.initialCapacity, (int)entry.Value );					
					}
					break;
				}
			}
		}

		#endregion Protected constructor for deserialization

		#endregion Base Class Overrides

		#region IList Implementation

        object System.Collections.IList.this[int index]
		{
			get
			{
				return this.GetItem( index );
			}
			set
			{
				// Validation and ownership attachment happen before the removal. A value that is
				// not a Group, or that belongs to another control, throws with the collection
				// unchanged.
				Group group = this.VerifyGroupAndOwnership( value );
				// The replaced group goes through Remove, which unhooks it and clears the
				// selection if it was selected. The new group is then inserted at the same index.
				this.RemoveAt( index );
				this.InternalInsert( index, group );
			}
		}

		/// <summary>
		/// Returns false since the size of the collection is not fixed.
		/// </summary>
		public bool IsFixedSize
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// Adds the specified <see cref="Group"/> to the collection.
		/// </summary>
		/// <param name="value">The group to add.</param>
		/// <returns>The index at which the group was added.</returns>
		public int Add( object value )
		{
			return this.AddGroup( this.VerifyGroupAndOwnership( value ) );					
		}

		
		void IList.Remove( object value )
		{
			this.Remove( VerifyGroupAndOwnership( value ) );
		}

		/// <summary>
		/// Removes the <see cref="Group"/> at the specified index.
		/// </summary>
		/// <param name="index">The index of the group to remove.</param>
		public void RemoveAt( int index )
		{
			this.Remove( this[ index ] );
		}

		/// <summary>
		/// Accepts only Group instances. A group with no control is adopted by this collection's
		/// owner as a side effect, even if the caller's operation fails afterwards. A group that
		/// already belongs to a different control is rejected.
		/// </summary>
		private Group VerifyGroupAndOwnership( object value )
		{
			Group group = value as Group;
			
			if ( null == group )
				throw new ArgumentException( LocalizedStrings.GetString( "LE_ArgumentException_1" ));

			if ( null == group.Control )
				group.AttachOwner( this.owningControl );
			else if ( group.Control != this.owningControl )							
				throw new ArgumentException( LocalizedStrings.GetString( "LE_ArgumentException_2" ));
			
			return group;
		}

        void System.Collections.IList.Insert(int index, object value)
		{
			this.InternalInsert( index, this.VerifyGroupAndOwnership( value ) );			
		}

		#endregion IList Implementation		

		#region Private/Internal Methods

		/// <summary>
		/// Points the collection and every existing group at the new control, and hooks each
		/// group's change handler.
		/// </summary>
		internal void SetOwner( UltraListBar owningControl )
		{
			this.owningControl = owningControl;
			
			foreach ( Group group in this )
			{
				group.AttachOwner( owningControl );
				group.SubObjectPropChanged += new SubObjectPropChangeEventHandler( this.SubObjectPropChangeHandler );
			}
		}

		#endregion Private/Internal Methods

		#region Group filter methods

		/// <summary>
		/// Gets the <see cref="Group"/> at the specified position in the <see cref="GroupsCollection"/>.
		/// </summary>
		/// <param name="index">The index of the Group to be returned from the collection.</param>
		/// <returns>Group object.</returns>
		/// <remarks>
		/// <p class="body"><b>Note:</b> Use this method to get a <see cref="Group"/> by its index when you are not sure of it's key value.</p>
		/// </remarks>
		new public Group this[ int index ]
		{
			get
			{
				return (Group)base.GetItem( index );
			}
			set
			{
				// Validation and ownership attachment happen before the removal, so a rejected
				// value leaves the collection unchanged.
				Group group = this.VerifyGroupAndOwnership( value );
				this.RemoveAt( index );
				this.InternalInsert( index, group );
			}
		}

		/// <summary>
		/// Gets the <see cref="Group"/> from the collection with the specified key.
		/// If the <see cref="Group"/> is not found, this property will return null.
		/// </summary>
		public Group this[ string key ] 
		{
			get
			{
				return (Group)base.GetItem( key );
			}
		}

		#endregion Group Filter Methods

		#region Base Class Overrides
		/// <summary>
		/// Returns a String representing this Control.
		/// </summary>
		/// <returns>A String representing this Control.</returns>
		public override string ToString()
		{
			return "";
		}
		#endregion Base Class Overrides

		#region Hidden Properties
		/// <summary>
		/// Gets the number of <see cref="Group"/> objects that the collection can hold before resizing.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		protected override int InitialCapacity
		{
			get
			{
				return this.initialCapacity;
			}
		}
		#endregion Hidden Properties
		
		#region Control Properties

		/// <summary>
		/// Gets the owning <see cref="UltraListBar"/>.
		/// </summary>
		public UltraListBar Control
		{
			get
			{
				return this.owningControl;
			}
		}

		#endregion Control Properties

		#region Add Methods

		/// <summary>
		/// Creates and new <see cref="Group"/> and adds it to the collection.
		/// </summary>
		/// <returns>A reference to the newly created group.</returns>
		public Group Add()
		{
			return this.Add("", "");
		}

		/// <summary>
		/// Creates and new <see cref="Group"/> and adds it to the collection.
		/// </summary>
		/// <param name="key">The key that will be assigned to the new group.</param>
		/// <returns>A reference to the newly created group.</returns>
		public Group Add( string key )
		{
			return this.Add( key, "" );
		}

		/// <summary>
		/// Creates and new <see cref="Group"/> and adds it to the collection.
		/// </summary>
		/// <param name="key">The key that will be assigned to the new group.</param>
		/// <param name="text">The <see cref="Infragistics.Win.UltraWinListBar.Group.Text"/> to assign to the group.</param>
		/// <returns>A reference to the newly created group.</returns>
		public Group Add( string key, string text )
		{
			Group group;

			// An empty key creates an unkeyed group. A non-empty key must be unique in the
			// collection, or ValidateKeyDoesNotExist stops the add before any group is created.
			if ( key != "" )
			{
				this.ValidateKeyDoesNotExist( key );

				group = new Group( this.Control, key );
			}
			else
			{
				group = new Group( this.Control );
			}

			// Empty text leaves the group's own default text in place.
			if ( "" != text )
				group.Text = text;

			this.AddGroup( group );

			// If no group is selected then select this newly added group.
			// 
			if ( 1 == this.Count && null == this.owningControl.SelectedGroup )
				group.Selected = true;

			return group;
		}

		/// <summary>
		/// Every group in the collection is hooked to SubObjectPropChangeHandler, and Clear and
		/// Remove unhook it. Any path that adds a group must therefore come through here or
		/// InternalInsert.
		/// </summary>
		internal int AddGroup( Group group )
		{
			group.SubObjectPropChanged += new SubObjectPropChangeEventHandler( this.SubObjectPropChangeHandler );
			
			int index = base.InternalAdd( group );

			this.NotifyPropChange( PropertyIds.Groups );

			return index;
		}

		#endregion Add Methods

		#region Insert Methods

		/// <summary>
		/// Creates and new <see cref="Group"/> and inserts it in the collection at the specified index.
		/// </summary>
		/// <param name="index">The index at which to insert the new group.</param>
		/// <returns>A reference to the newly created group.</returns>
		public Group Insert( int index )
		{
			return this.Insert( index, "", "" );
		}

		/// <summary>
		/// Creates and new <see cref="Group"/> and inserts it in the collection at the specified index.
		/// </summary>
		/// <param name="index">The index at which to insert the new group.</param>
		/// <param name="key">The key that will be assigned to the new group.</param>
		/// <returns>A reference to the newly created group.</returns>
		public Group Insert( int index, string key )
		{
			return this.Insert( index, key, "" );
		}

		/// <summary>
		/// Creates and new <see cref="Group"/> and inserts it in the collection at the specified index.
		/// </summary>
		/// <param name="index">The index at which to insert the new group.</param>
		/// <param name="key">The key that will be assigned to the new group.</param>
		/// <param name="text">The <see cref="Infragistics.Win.UltraWinListBar.Group.Text"/> to assign to the group.</param>
		/// <returns>A reference to the newly created group.</returns>
		public Group Insert( int index, string key, string text )
		{
			Group group;

			// Same key rule as Add: an empty key means unkeyed, and a non-empty key must not
			// already exist.
			if ( key != "" )
			{
				this.ValidateKeyDoesNotExist( key );

				group = new Group( this.Control, key );
			}
			else
			{
				group = new Group( this.Control );
			}

			if ( "" != text )
				group.Text = text;

			this.InternalInsert( index, group );

			// If no group is selected then select this newly added group.
			// 
			if ( 1 == this.Count && null == this.owningControl.SelectedGroup )
				group.Selected = true;

			return group;
		}
		#endregion Insert Methods

		#region InetrnalInsert MEthods

		private void InternalInsert( int index, Group group )
		{
			group.SubObjectPropChanged += new SubObjectPropChangeEventHandler( this.SubObjectPropChangeHandler );			
			
			base.InternalInsert( index, group );

			this.NotifyPropChange( PropertyIds.Groups );
		}
		#endregion InternalInsert Methods

		#region Methods

		#region Contains
		bool IList.Contains( object item )
		{
			return base.Contains( item );
		}

		#endregion Contains

		#region Clear
		/// <summary>
		/// Clears the collection.
		/// </summary>
		public void Clear( )
		{
			// Handlers are removed while the groups can still be reached by index; after
			// InternalClear they no longer can.
			for ( int i = 0; i < this.Count; i++ )			
				this[i].SubObjectPropChanged -= new SubObjectPropChangeEventHandler( this.SubObjectPropChangeHandler );
						
			base.InternalClear();

			this.NotifyPropChange( PropertyIds.Groups );
		}
		#endregion Clear

		#region Remove
		/// <summary>
		/// Removes a <see cref="Group"/> from the collection.
		/// </summary>
        public void Remove(Group value)
		{			
			value.SubObjectPropChanged -= new SubObjectPropChangeEventHandler( this.SubObjectPropChangeHandler );

			// If this item is selected, deselect it.
			//
			if ( value.Selected )
				this.Control.SetSelectedGroup( null );

			base.InternalRemove( value );
			// A null PropChangeInfo raises the Groups notification without a chained sub-object
			// change.
			this.NotifyPropChange( PropertyIds.Groups, (PropChangeInfo)null );
		}

		#endregion Remove
					
		#region GetEnumerator

		/// <summary>
		/// Returns a strongly typed enumerator.
		/// </summary>
		public new GroupEnumerator GetEnumerator()
		{
			return new GroupEnumerator( this );
		}
		#endregion GetEnumerator

		#endregion Methods

		#region Properties
		/// <summary>
		/// Returns false if items can be added or removed from the collection.
		/// </summary>
		public override bool IsReadOnly 
		{
			get
			{
				return false;
			}
		}

		#region OnSubObjectPropChanged
		/// <summary>
		/// Called when a sub object notifies 
		/// </summary>
		/// <param name="propChangeInfo">The PropChangeInfo describing the event raise</param>
		protected override void OnSubObjectPropChanged( PropChangeInfo propChangeInfo )
		{
			// A change inside any group is re-raised as a Groups change, carrying the group's own
			// notification along with it.
			base.NotifyPropChange( PropertyIds.Groups, propChangeInfo );
		}

		#endregion OnSubObjectPropChanged


		#endregion Properties
	}
	#endregion GroupsCollection
		
	/// <summary>
	/// Enumerator used to get <see cref="Group"/>s in a <see cref="GroupsCollection"/>. Use <b>for each</b> construct in C#, <b>For Each</b> construct in VB.NET or <b>For Each/In</b> construct in C++ to enumerate groups.
	/// </summary>
	/// <remarks>
	/// <p class="body">
	/// <seealso cref="Infragistics.Win.UltraWinListBar.GroupsCollection"/>
	/// 
	/// Example on how to iterate through GroupsCollection using
	/// GroupEnumerator. In this example there is a groups collection whose
	/// items are defined in groups array and iterate through the
	/// collection. Notice that for each, For each In and Item are interchangable
	/// since the later three are just aliases generated by the compiler as special cases to for and IEnumerable interface.
	/// Refer to your appropriate language framework guide for more details.
	/// </p>
	/// <p class="code">[C#] Enumerate through the GroupsCollection using for each. <br />
	/// 			GroupEnumerator enumerator = groups.GetEnumerator(); <br />
	/// 			foreach ( Group group in this.ultraListBar1.Groups )<br />
	/// 			{<br />
	/// 				// do something with item<br />
	/// 			}<br />
	/// </p>
	/// <p class="code">[VB.NET] Enumerate through the GroupsCollection using For Each In.<br />
	/// 			Dim enumerator As GroupEnumerator = groups.GetEnumerator() <br />
	/// 			Dim group AS Group<br />
	/// 			' using the enumerator<br />
	/// 			While (enumerator.MoveNext()) <br />
	/// 			group = enumerator.Current <br />
	/// 			' do something with group<br />
	/// 			End While<br />
	/// 			' or using For Each<br />
	/// 			For Each group In Me.UltraListBar1.Groups<br />
	/// 				' do something with item<br />
	/// 			Next<br />
	/// </p>
	/// 
	/// <p class="code">[C++] Enumerate through the GroupsCollection using for each.<br />
	/// 		GroupEnumerator* enumerator = groups->GetEnumerator(); <br />
	/// 		while (enumerator->MoveNext())<br />
	/// 		{<br />
	/// 			Group group = enumerator->Current; <br />
	/// 			 <br />
	/// 			 <br />
	/// 			// do something with item.<br />
	/// 		}<br />
	/// </p>
	///
	/// <p class="body">
	/// <b>Note</b> that enumerator always starts before the first group so a call to MoveNext is required to set 
	/// the enumerator on the first group. Enumumerating once through the collection via IEnumerator will transfer the ownership
	/// of the enumerator to the client application so resetting the enumerator will cause an exception to be thrown. 
	/// </p>
	/// </remarks>
	/// <seealso cref="Infragistics.Win.UltraWinListBar.GroupsCollection" />

	public class GroupEnumerator : DisposableObjectEnumeratorBase
	{
		#region Constructors
		internal GroupEnumerator( GroupsCollection groups ) : base( groups )
		{
		}
		#endregion Constructors

		#region Properties
		/// <summary>
		/// Returns the current <see cref="Group"/> in the enumeration.
		/// </summary>
		public Group Current
		{
			get
			{
				// Typed view of the base enumerator's Current.
				return (Group)((IEnumerator)this).Current;
			}
		}
		#endregion Properties
	}
	
	
	#region GroupUIElement Class
		
	/// <summary>
	/// UIElement for <see cref="Group"/> objects.
	/// </summary>
	public class GroupUIElement : UIElement
	{
		#region Constants

		/// <summary>
		/// Scroll buttons are 16 by 16 pixels and sit 4 pixels in from the item area's edges.
		/// </summary>
		private const int BUTTON_SIZE			= 16;
		private const int BUTTON_OFFSET			= 4;			
		/// <summary>
		/// Measuring text with a capital letter and a descender covers the full line height,
		/// whatever the header actually says.
		/// </summary>
		private const string SAMPLE_TEXT		= "Wy";

		#endregion Constants

		#region Member Vars

		private int lastItemIndex;
		private GroupHeaderUIElement headerElement = null;
		private GroupItemAreaUIElement itemsArea = null;
		
		// index of first child
		private int firstItemIndex = 0;
		#endregion Member Vars

		#region Constructors

		/// <summary>
		/// Constructor.
		/// </summary>
		/// <param name="parent">The parent UIElement.</param>
		/// <param name="group">The Group that is associated with this element.</param>
		public GroupUIElement( UIElement parent, Group group ) : base( parent )
		{
			this.PrimaryContext = group;
						
			// The header is created and its click handler hooked only once. PositionChildElements
			// clears and re-adds this same instance, so the handler is never hooked twice.
			this.headerElement = new GroupHeaderUIElement( this );
			this.ChildElements.Add( this.headerElement );

			this.headerElement.ElementClick += new UIElementEventHandler( OnHeaderClicked );
		}
				
		#endregion Constructors

		#region Base Class Overrides
		
		#region DrawBackColor
		/// <summary>
		/// Draws the back color
		/// </summary>
		/// <param name="drawParams">The UIElementDrawParams to use.</param>
		protected override void DrawBackColor( ref UIElementDrawParams drawParams )
		{
			// do nothing
		}
		#endregion DrawBackColor

		#region DrawImageBackground
		/// <summary>
		/// Draws the image background.
		/// </summary>
		/// <param name="drawParams">The UIElementDrawParams to use.</param>
		protected override void DrawImageBackground( ref UIElementDrawParams drawParams )
		{
			// do nothing
		}
		#endregion DrawImageBackground

		#region DrawBorders
		/// <summary>
		/// Draws the border.
		/// </summary>
		/// <param name="drawParams">The UIElementDrawParams to use.</param>
		protected override void DrawBorders( ref UIElementDrawParams drawParams )
		{
			// do nothing
		}
		#endregion DrawBorders

		#endregion Base Class Overrides

		#region Public Properties

		/// <summary>
		/// Returns the Group associated with this element.
		/// </summary>
		public Group Group
		{
			get
			{
				return (Group)this.GetContext( typeof(Group) );
			}
		}

		/// <summary>
		/// Used to determine if the children of this element are clipped to it.
		/// </summary>
		protected override bool ClipChildren
		{
			get
			{
				return true;
			}
		}
		#endregion Public Properties

		#region Internal Properties

		/// <summary>
		/// The index of the first group item that is currently displayed.
		/// </summary>
		internal int FirstItemIndex
		{
			get
			{
				return this.firstItemIndex;
			}
			set
			{
				this.firstItemIndex = value;
			}
		}

		/// <summary>
		/// The index of the last group item that is currently displayed.
		/// </summary>
		internal int LastItemIndex
		{
			get
			{
				return this.lastItemIndex;
			}
			set
			{
				this.lastItemIndex = value;
			}
		}
		#endregion Internal Properties

		#region Base Class Overrides
		/// <summary>
		/// Overridden. Called by infrastrucure of <see cref="Infragistics.Win.UIElement"/> to position child elements.
		/// </summary>
		protected override void PositionChildElements()
		{
			Rectangle groupRectangle;
			bool isHorzLayout = false;
			bool isLargeStyle = false;

			this.GetLayoutFlags( ref isHorzLayout, ref isLargeStyle );

			// Children are rebuilt on every layout pass. Scroll buttons from the previous pass are
			// dropped here, and new ones are created below as needed.
			this.ChildElements.Clear();

			// When headers are hidden, the header is left out but still positioned.
			// MeasureHeaderHeight returns 0 then, so the item area takes the whole rectangle.
			if ( ((UltraListBar)this.Control).GroupHeadersVisible )
				this.ChildElements.Add( this.headerElement );

			groupRectangle = this.PositionHeader( isHorzLayout );

			// We should not have to calculate the rest if we are not selected
			// because none of the elements get added to the collection.
			// 
			if ( this.Group.Control.SelectedGroup != this.Group )
				return;

			// create the item container.
			// 
			if ( null == itemsArea )
				itemsArea = new GroupItemAreaUIElement( this );
			else
				itemsArea.DirtyChildElements( false );

			// The items area is reused between passes; DirtyChildElements(false) above makes it
			// rebuild its item elements.
			this.ChildElements.Add( itemsArea );

			// Get the item rectangle.
			this.itemsArea.Rect = this.GetItemRectangle( isHorzLayout, groupRectangle );
			
			// With no items the empty area is still placed, but no item elements or scroll buttons
			// are created.
			if ( this.Group.Items.Count < 1 )
				return;

			this.itemsArea.VerifyChildElements();

			// do the scroll buttons
			this.PositionScrollButtons( isHorzLayout, this.itemsArea.Rect );
		}

		#endregion Base Class Overrides
			
		#region Private Methods
		#region GetLayoutFlags

		internal void GetLayoutFlags( ref bool isHorzLayout, ref bool isLargeStyle )
		{
			if ( ( (UltraListBar)this.Control ).Orientation == Orientation.Horizontal )
				isHorzLayout = true;
			else
				isHorzLayout = false;

			if ( this.Group.Style == Style.LargeIcons )
				isLargeStyle = true;
			else
				isLargeStyle = false;
		}

		#endregion GetLayoutFlags

		#region PositionAndStretchGroupItems

		/// <summary>
		/// Returns the layout flags the item area hands to each item: the first is set when the
		/// bar is vertical (items span the width and are stacked downwards), the second when the
		/// group shows large images.
		/// </summary>
		internal void PositionAndStretchGroupItems( ref bool bHorizontalPositioning, ref bool bVerticalPositioning )
		{
			bool isHorzLayout = false;
			bool isLargeStyle = false;

			this.GetLayoutFlags( ref isHorzLayout, ref isLargeStyle );

			bHorizontalPositioning = !isHorzLayout;
			bVerticalPositioning = isLargeStyle;
		}

		#endregion PositionAndStretchGroupItems

		#region GroupWidthHeight

		/// <summary>
		/// The extent of the group along the bar when it is not selected: its header.
		/// </summary>
		internal int GroupWidthHeight
		{
			get { return this.MeasureHeaderHeight(); }
		}

		#endregion GroupWidthHeight

		private Rectangle PositionHeader( bool isHorzLayout )
		{
			Rectangle rect = this.RectInsideBorders;
			
			// In horizontal layout the header is a full-width band as tall as the measured text.
			// In vertical layout it is a strip down the left side, and the same measurement
			// becomes its width.
			if ( true == isHorzLayout )
				rect.Height = this.MeasureHeaderHeight();
			else
				rect.Width = this.MeasureHeaderHeight();

			this.headerElement.Rect = rect;

			this.headerElement.Text = this.Group.Text;

			this.headerElement.Vertical = !isHorzLayout;

			return rect;
		}

		private Rectangle GetItemRectangle( bool isHorzLayout, Rectangle groupRectangle )
		{
			// Starts from the whole element rectangle and cuts the header away. Example: a group
			// 300 pixels tall with a 22 pixel header, in horizontal layout, gives an item area 22
			// pixels lower and 278 tall.
			Rectangle itemRectangle = this.rectValue;

			if ( true == isHorzLayout )
			{
				// move the top of the item area to the bottom of the header.
				itemRectangle.Offset( 0, groupRectangle.Height );

				itemRectangle.Height -= groupRectangle.Height;
			}
			else
			{
				// move the item area to the right of the vertical header.
				itemRectangle.Offset( groupRectangle.Width, 0 );

				itemRectangle.Width -= groupRectangle.Width;
			}

			return itemRectangle;
		}

		/// <summary>
		/// Positions the scroll buttons and create the UIElements for them if necessary.
		/// </summary>
		/// <param name="isHorzLayout">True if the layout is horizontal.</param>
		/// <param name="rect">The rectangle in which the buttons must be displayed.</param>
		private void PositionScrollButtons( bool isHorzLayout, Rectangle rect )
		{
			if ( isHorzLayout )
			{
				this.PositionHorizontalLayoutScrollButtons( rect );
				return;
			}

			this.PositionVerticalLayoutScrollButtons( rect );
		}

		private void PositionHorizontalLayoutScrollButtons( Rectangle rect )
		{
			// The up button exists only after scrolling has happened. The down button exists only
			// while the last displayed item is not the group's last item.
			if ( this.FirstItemIndex != 0 )
			{
				ItemScrollButtonUIElement elem = new ItemScrollButtonUIElement( this, ScrollButton.Up );

				this.ChildElements.Add( elem );

				// Example: an item area with Right 200 and Top 30 puts the 16 by 16 up button at
				// (180, 34).
				elem.Rect = new Rectangle( rect.Right - BUTTON_OFFSET - BUTTON_SIZE, rect.Top + BUTTON_OFFSET, BUTTON_SIZE, BUTTON_SIZE );

				elem.ElementClick += new UIElementEventHandler( OnScrollUp );
			}

			if ( this.LastItemIndex < this.Group.Items.Count - 1 ) 
			{
				ItemScrollButtonUIElement elem = new ItemScrollButtonUIElement( this, ScrollButton.Down );

				this.ChildElements.Add( elem );

				elem.Rect = new Rectangle( rect.Right - BUTTON_OFFSET - BUTTON_SIZE, rect.Bottom - BUTTON_OFFSET - BUTTON_SIZE, BUTTON_SIZE, BUTTON_SIZE );

				elem.ElementClick += new UIElementEventHandler( OnScrollDown );
			}
		}

		private void PositionVerticalLayoutScrollButtons( Rectangle rect )
		{
			if ( this.FirstItemIndex != 0 )
			{
				ItemScrollButtonUIElement elem;

				// Large-image groups scroll sideways, with a left button at the bottom-left corner
				// and a right button at the bottom-right. Small-image groups use up and down
				// buttons on the right edge.
				if ( this.Group.Style == Style.LargeIcons )
				{
					elem = new ItemScrollButtonUIElement( this, ScrollButton.Left );

					this.ChildElements.Add( elem );

					elem.Rect = new Rectangle( rect.Left + BUTTON_OFFSET, rect.Bottom - BUTTON_OFFSET - BUTTON_SIZE, BUTTON_SIZE, BUTTON_SIZE );
				}
				else
				{
					elem = new ItemScrollButtonUIElement( this, ScrollButton.Up );

					this.ChildElements.Add( elem );

					elem.Rect = new Rectangle( rect.Right - BUTTON_OFFSET - BUTTON_SIZE, rect.Top + BUTTON_OFFSET, BUTTON_SIZE, BUTTON_SIZE );
				}

				elem.ElementClick += new UIElementEventHandler( OnScrollUp );
			}

			if ( this.LastItemIndex < this.Group.Items.Count - 1 ) 
			{
				ItemScrollButtonUIElement elem;

				if ( this.Group.Style == Style.LargeIcons )
					elem = new ItemScrollButtonUIElement( this, ScrollButton.Right );
				else
					elem = new ItemScrollButtonUIElement( this, ScrollButton.Down );

				this.ChildElements.Add( elem );

				elem.Rect = new Rectangle( rect.Right - BUTTON_OFFSET - BUTTON_SIZE, rect.Bottom - BUTTON_OFFSET - BUTTON_SIZE, BUTTON_SIZE, BUTTON_SIZE );

				elem.ElementClick += new UIElementEventHandler( OnScrollDown );
			}
		}

		#region OnHeaderClicked

		/// <summary>
		/// Called when the header is clicked on.
		/// </summary>
		/// <param name="sender">The sender of the event</param>
		/// <param name="e">Additional information about the event.</param>
		private void OnHeaderClicked(object sender, UIElementEventArgs e)
		{
			// activate the appropriate group.
			this.Group.Selected = true;
		}

		#endregion OnHeaderClicked

		#region OnScrollDown

		/// <summary>
		/// Called when the scroll arrow is clicked on.
		/// </summary>
		/// <param name="sender">The sender of the event</param>
		/// <param name="e">Additional information about the event.</param>
		private void OnScrollDown(object sender, UIElementEventArgs e)
		{
			// An empty group has no last item to test.
			if ( this.Group.Items.Count < 1 )
				return;

			// Check if the last item is already visible
			//
			Item lastItem = this.Group.Items[ this.Group.Items.Count - 1 ];
			// Scrolling stops once the last item is fully shown, so the list cannot scroll past
			// its end.
			if ( lastItem.IsVisible )
				return;

			// Paints any pending invalidated areas before the first index changes.
			this.Group.Control.Update();

			// Keeps FirstItemIndex within 0..Count-1.
			if ( this.FirstItemIndex < this.Group.Items.Count - 1 )
				this.FirstItemIndex ++;

			((UltraListBar)this.Control).UIElement.DirtyChildElements( false );
			
			this.Invalidate();
		}

		#endregion OnScrollDown

		#region OnScrollUp

		/// <summary>
		/// Called when the scroll arrow is clicked on.
		/// </summary>
		/// <param name="sender">The sender of the event</param>
		/// <param name="e">Additional information about the event.</param>
		private void OnScrollUp(object sender, UIElementEventArgs e)
		{
			// Already at the top; scrolling up never takes FirstItemIndex below 0.
			if ( this.FirstItemIndex < 1 )
				return;

			this.Group.Control.Update();

			this.FirstItemIndex --;

			((UltraListBar)this.Control).UIElement.DirtyChildElements( false );
			
			this.Invalidate();
		}

		#endregion OnScrollUp

		#region ResetFirstItemIndex

		internal void ResetFirstItemIndex()
		{
			this.firstItemIndex = 0;
		}

		#endregion ResetFirstItemIndex

		internal int MeasureHeaderHeight()
		{
			// Get the appearance data based on what we would get based on the context.
			//
			AppearanceData appearanceHolder = new AppearanceData( );
			AppearancePropFlags flags = (AppearancePropFlags)0x3E00008;
			// Resolves the header appearance so that a font set there is the one used for
			// measuring.
			this.Group.ResolveHeaderAppearance( ref appearanceHolder, ref flags );
				
			Graphics graphics = this.Control.CreateGraphics( );

			Font font = this.Group.Control.Font;
			Font resolvedFont = null;
			if ( appearanceHolder.HasFontData )
			{
				// A font created from appearance data is owned here and disposed after measuring.
				// The control's own Font is only borrowed and is never disposed.
				resolvedFont = appearanceHolder.CreateFont( font );
				if ( null != resolvedFont )
					font = resolvedFont;
			}

			SizeF size = graphics.MeasureString( SAMPLE_TEXT, font );

			graphics.Dispose( );

			// Dispose off the font.
			//
			if ( null != resolvedFont )
				resolvedFont.Dispose( );

			// Example: a measured text height of 13.8 gives 13 + 7 = 20 pixels. Hidden headers
			// take no space.
			if ( ((UltraListBar)this.Control).GroupHeadersVisible )
				return (int)size.Height + 7;
			else
				return 0;
		}

        /// <summary>
        /// A right-click outside design mode, with ShowContextMenus on, opens the group context
        /// menu at the click point and skips the base handling.
        /// </summary>
        protected override bool OnMouseDown(MouseEventArgs e, bool adjustableArea, ref UIElement captureMouseForElement)
        {
            UltraListBar owningControl = this.Control as UltraListBar;

			// Don't show the context menu when designing it
			if (owningControl != null &&
				!(owningControl.IsDesignMode) && 

				owningControl.ShowContextMenus &&
				e.Button == MouseButtons.Right)
			{
				owningControl.GetGroupContextMenu().Show( this.Control, new Point(e.X, e.Y) );
				return false;
			}
			else
				return base.OnMouseDown (e, adjustableArea, ref captureMouseForElement);
		}
		#endregion Private Methods		
	}
	#endregion GroupUIElement Class

	#region ItemScrollButtonUIElement Class

	/// <summary>
	/// Scroll Button
	/// </summary>
	public class ItemScrollButtonUIElement : ScrollButtonUIElement
	{
		#region Constructors

		public ItemScrollButtonUIElement( UIElement parent, ScrollButton direction ) : base( parent, direction )
		{
		}
		#endregion Constructors
	}
	#endregion ItemScrollButtonUIElement Class	

	#region Item Class
	/// <summary>
	/// Represents a single item in a Group.
	/// </summary>
	[TypeConverter( typeof(Item.ListItemTypeConverter))]
    [Serializable()]
    public class Item : KeyedSubObjectBase, System.Runtime.Serialization.ISerializable
	{
		#region Private Members

		/// <summary>
		/// Text equal to this value is treated as the default and is not persisted, even when it
		/// was set explicitly.
		/// </summary>
		private const string DefaultText = "New ListItem";

		private string text = DefaultText;
		private Group owningGroup = null;		
		private AppearanceHolder appHolder = null;
		/// <summary>
		/// -1 means no image; InitializeObject sets both indexes to it.
		/// </summary>
		private int smallImageIndex, largeImageIndex;

		// these flags are used to apply the 'highlighted' state (decribed by 'flat' style) 
		// for the image and the text.
		//
		private bool bMouseInItemImage = false;
		private bool bMouseInItemText = false;

		#endregion Private Members
		
		#region Constructors

		/// <summary>
		/// Constructor
		/// </summary>
		public Item() : base()
		{
			this.InitializeObject();
		}
		
		internal Item( Group owningGroup ) : base()
		{			
			this.owningGroup = owningGroup;

			if ( null != this.owningGroup )
				this.PrimaryCollection = this.owningGroup.Items;

			this.InitializeObject();
		}

		internal Item( Group owningGroup, string key ) : base( key )
		{			
			this.owningGroup = owningGroup;

			if ( null != this.owningGroup )
				this.PrimaryCollection = this.owningGroup.Items;

			this.InitializeObject();
		}

		#region Protected constructor for deserialization

		/// <summary>
		/// Constructor (for deserialization only).
		/// </summary>
		/// <param name="info">SerializationInfo instance</param>
		/// <param name="context">The StreamingContext</param>
		/// <remarks>
		/// <p class="body">
		/// This constructor is only for use by the serialization services.
		/// </p>
		/// </remarks>
		protected Item( System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context )
		{
			// Defaults are set first, so image indexes missing from the stream stay -1. Entries
			// are matched by name, and unknown names are ignored.
			this.InitializeObject();

			foreach ( System.Runtime.Serialization.SerializationEntry entry in info )			
			{
				switch ( entry.Name )
				{
					case "Key":
					{						
						this.Key = (string)entry.Value;
					}
					break;

					case "Text":
					{						
						this.text = (string)entry.Value;
					}
					break;

					case "Tag":
					{						
						this.Tag = entry.Value;
					}
					break;

					case "SmallImageIndex":
					{						
						this.smallImageIndex = (int)entry.Value;
					}
					break;

					case "LargeImageIndex":
					{						
						this.largeImageIndex = (int)entry.Value;
					}
					break;

					case "Appearance":
					{						
						// "as" leaves the holder null when the entry is not an AppearanceHolder.
						this.appHolder = entry.Value as AppearanceHolder;
					}
					break;
				}
			}
		}

		#endregion Protected constructor for deserialization

		#region GetObjectData

		void System.Runtime.Serialization.ISerializable.GetObjectData( System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context  )
		{
			info.AssemblyName = "Infragistics.Win.UltraWinListBar";
			
			// Only values that differ from their defaults are written; the reading constructor
			// leaves absent ones at their defaults.
			if ( this.ShouldSerializeKey() )
				info.AddValue( "Key", this.Key );

			if ( this.ShouldSerializeText() )
				info.AddValue( "Text", this.Text );

			if ( this.ShouldSerializeSmallImageIndex() )
				info.AddValue( "SmallImageIndex", this.smallImageIndex );

			if ( this.ShouldSerializeLargeImageIndex() )
				info.AddValue( "LargeImageIndex", this.largeImageIndex );

			if ( this.ShouldSerializeAppearance() )
				info.AddValue( "Appearance", this.appHolder );
			
			if ( base.ShouldSerializeTag() )
				info.AddValue( "Tag", base.Tag );
		}
		#endregion GetObjectData 
		
		#endregion Constructors

		#region Base class overrides
		#region OnDispose
		/// <summary>
		/// Called when the object is about to be disposed of.
		/// </summary>
		protected override void OnDispose()
		{
			// unhook that we were listening to
			//
			if ( null != this.appHolder )
			{
				// The item unhooks before Reset, so resetting the holder does not notify this item
				// while it is being disposed.
				this.appHolder.SubObjectPropChanged -= new SubObjectPropChangeEventHandler( this.SubObjectPropChangeHandler );
				this.appHolder.Reset();
				this.appHolder = null;
			}
		}
		#endregion OnDispose

		#region ToString
		/// <summary>
		/// 	<para>Returns a string that represents the current object.</para>
		/// </summary>
		public override string ToString()
		{
				return this.Key;
		}
		#endregion ToString

		#region OnSubObjectPropChanged
		/// <summary>
		/// Called when a sub object notifies of a property change.
		/// </summary>
		/// <param name="propChangeInfo">The PropChangeInfo describing the change.</param>
		protected override void OnSubObjectPropChanged( PropChangeInfo propChangeInfo )
		{
			// Only changes from the root appearance are forwarded, re-raised as this item's
			// Appearance change.
			if ( this.HasAppearance && propChangeInfo.Source == (object)this.appHolder.RootAppearance )
				this.NotifyPropChange( PropertyIds.Appearance, propChangeInfo );
		}
		#endregion OnSubObjectPropChanged
		#endregion Base class overrides

		#region Public Methods

		#region Rename
		/// <summary>
		/// Puts the text of this item into edit mode so the user can rename it.
		/// </summary>
		public void Rename()
		{
			// Order matters here. First end any edit in progress, then bring the item into view
			// (which may select its group and scroll), then Update so the item's elements exist
			// before they are looked up. It gives up quietly if the item is still not visible or
			// its text element is missing.
			this.Group.Control.ExitEditMode();

			this.EnsureVisible();

			this.Group.Control.Update();

			if ( !this.IsVisible )
				return;

			UIElement textElement = this.Group.UIElement.GetDescendant( typeof(ItemTextUIElement), this );

			if ( null == textElement )
				return;

			// The editor is laid over the text element's rectangle, left-aligned.
			this.Group.Control.ShowEditor( null, this, textElement.Rect, HorizontalAlignment.Left );
		}
		#endregion Rename

		#endregion Public Methods

		#region Public Properties

		#region Index

		/// <summary>
		/// Returns the index of this item in the owning collection, or -1 if the item is not currently part of a collection.
		/// </summary>
		/// <returns>The index of this item in the owning collection.</returns>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public int Index
		{
			get
			{
				if ( null == this.owningGroup )
					return -1;

				// Also -1 when the group no longer lists this item.
				return this.owningGroup.Items.IndexOf( this );
			}
		}

		#endregion Index

		#region Group

		/// <summary>
		/// Returns the group that owns this item.
		/// </summary>
		[Browsable( false ), DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public Group Group
		{
			get
			{
				return this.owningGroup;
			}
		}

		internal void SetGroup( Group owningGroup )
		{
			this.owningGroup = owningGroup;

			if ( null != this.owningGroup )
			{
				this.PrimaryCollection = this.owningGroup.Items;

				// The holder follows the new control's shared Appearances collection. With no
				// control yet, it keeps its current one.
				if ( null != this.appHolder && null != owningGroup.Control )
					this.appHolder.Collection = owningGroup.Control.Appearances;
			}
		}
		#endregion


		#region IsVisible 09/25/01
		/// <summary>
		/// Returns true if the this item is currently entirely visible.
		/// <p class="body"><b>Note-</b> This APIs was added to support keyboard navigation.</p>
		/// </summary>
		[Browsable( false ), DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public bool IsVisible
		{
			get
			{
				// Items in an unselected group never count as visible.
				if ( this.Group.Selected )
				{
					// Check if our index falls between the first and last
					// items of this group's UIElement

					int index = this.Index;

					// The range is inclusive. Example: FirstItemIndex 3 and LastItemIndex 8 make
					// indexes 3 through 8 visible.
					if ( index >= Group.FirstItemIndex &&
						index <= Group.LastItemIndex )
						return true;
				}

				return false;
			}
		}


		#region EnsureVisible
		/// <summary>
		/// Ensures this listbar item is visible to the user.
		/// </summary>
		public void EnsureVisible()
		{
			if ( !this.Group.Selected )
			{
				// Selecting the group and verifying the control's elements at once builds the
				// group's layout, so IsVisible below reads current first and last indexes.
				this.Group.Selected = true;
				this.Group.Control.UIElement.VerifyChildElements( true );
			}

			if ( this.IsVisible )
				return;

			// Scrolls so this item becomes the first one displayed. Example: item 7, with items 0
			// to 4 showing, gives FirstItemIndex 7.
			this.Group.UIElement.FirstItemIndex = this.Index;
			this.Group.UIElement.DirtyChildElements( true );
			this.Group.UIElement.VerifyChildElements( true );
		}

		#endregion EnsureVisible

		#endregion IsVisible
		#region Text
		/// <summary>
		/// Gets or Sets the text that is displayed on the List Item.
		/// </summary>		
        [Localizable(true)]
		public string Text
		{
			get
			{
				return this.text;
			}
			set
			{
				// There is no equality check, so setting the same text still notifies.
				this.text = value;
				
				this.NotifyPropChange( PropertyIds.Text );
			}
		}

		#region ShouldSerializeText
		/// <summary>
		/// Determines whether Text should be persisted.
		/// </summary>
		/// <returns>Returns true if the text differs from the default text.</returns>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeText()
		{
			return !this.Text.Equals( DefaultText );
		}
		#endregion ShouldSerializeText

		#region ResetText
		/// <summary>
		/// Resets <see cref="Text"/> to the default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetText()
		{
			this.text = DefaultText;

			this.NotifyPropChange( PropertyIds.Text );
		}
		#endregion ResetText
		#endregion Text

		#region SmallImageIndex
		/// <summary>
		/// Returns or sets the index of the image in the small image ImageList to be used to represent this item in the UI.
		/// </summary>
		public int SmallImageIndex
		{
			get
			{
				return this.smallImageIndex;
			}
			set
			{
				// Notifies only on an actual change.
				if ( this.smallImageIndex != value )
				{
					this.smallImageIndex = value;
					
					this.NotifyPropChange( PropertyIds.SmallImageIndex );
				}
			}		
		}		
		#region ShouldSerializeSmallImageIndex
		/// <summary>
		/// Determines whether SmallImageIndex should be persisted.
		/// </summary>
		/// <returns>Returns true if a SmallImageIndex is set</returns>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeSmallImageIndex()
		{
			// Any negative value counts as unset, not just -1; it is neither persisted nor used
			// for display.
			return (this.smallImageIndex >= 0);
		}
		#endregion ShouldSerializeSmallImageIndex
		#region ResetSmallImageIndex
		/// <summary>
		/// Resets <see cref="SmallImageIndex"/> to the default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetSmallImageIndex()
		{
			// Notifies only when there was an index to clear.
			if ( this.ShouldSerializeSmallImageIndex() )
			{
				this.smallImageIndex = -1;

				this.NotifyPropChange( PropertyIds.SmallImageIndex );
			}
		}
		#endregion ResetSmallImageIndex
		#endregion SmallImageIndex
		#region LargeImageIndex
		/// <summary>
		/// Returns or sets the index of the image in the large image ImageList to be used to represent this item in the UI.
		/// </summary>
		public int LargeImageIndex
		{
			get
			{
				return this.largeImageIndex;
			}
			set
			{
				// Notifies only on an actual change.
				if ( this.largeImageIndex != value )
				{
					this.largeImageIndex = value;
					
					this.NotifyPropChange( PropertyIds.LargeImageIndex );
				}
			}	
		}
		#region ShouldSerializeLargeImageIndex
		/// <summary>
		/// Determines whether LargeImageIndex should be persisted.
		/// </summary>
		/// <returns>Returns true if a LargeImageIndex is set</returns>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeLargeImageIndex()
		{
			// Any negative value counts as unset and is neither persisted nor used for display.
			return ( this.largeImageIndex >= 0 );
		}
		#endregion ShouldSerializeLargeImageIndex
		#region ResetLargeImageIndex
		/// <summary>
		/// Resets <see cref="LargeImageIndex"/> to the default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetLargeImageIndex()
		{
			if ( this.ShouldSerializeLargeImageIndex() )
			{
				this.largeImageIndex = -1;

				this.NotifyPropChange( PropertyIds.LargeImageIndex );
			}
		}
		#endregion ResetLargeImageIndex
		#endregion LargeImageIndex

		#region GetItemUIElement
		internal ItemUIElement GetItemUIElement()
		{
			return (ItemUIElement)this.Group.UIElement.GetDescendant(typeof(ItemUIElement), this );
		}

		#endregion GetItemUIElement

		#region GetDisplayImage
		internal Image GetDisplayImage()
		{
			// An image from the item's appearance takes precedence over the image lists.
			Image image = this.GetAppearanceImage();

			if ( null != image )
				return image;

			// No item appearance image found - get the item's group image

			ImageList list;

			if ( this.Group.Style == Style.LargeIcons )
			{
				list = this.Group.Control.LargeImageList;

				// The index must fall in 0..Count-1 of the list, or the control's default image is
				// used. Example: with 3 images, index 3 falls back to DefaultImageLarge.
				if ( null != list && list.Images.Count > 0
					&& this.largeImageIndex > -1 && this.largeImageIndex < list.Images.Count )
					return list.Images[this.largeImageIndex];
				else
					return this.Group.Control.DefaultImageLarge;
			}
			else
			{
				list = this.Group.Control.SmallImageList;

				if ( null != list && list.Images.Count > 0
					&& this.smallImageIndex > -1 && this.smallImageIndex < list.Images.Count )
					return list.Images[this.smallImageIndex];
				else
					return this.Group.Control.DefaultImageSmall;
			}
		}
		#endregion GetDisplayImage

		#region GetAppearanceImage
		internal Image GetAppearanceImage()
		{
			// A null holder, appearance or image means there is no appearance image, and the
			// caller falls back to the image lists.
			if ( null == this.appHolder ||
				 null == this.appHolder.Appearance ||			
				 null == this.appHolder.Appearance.Image ) return null;

			ImageList defaultImageList = null;

			if ( this.Group != null && this.Group.Control != null )
			{
				if ( this.Group.Style == Style.LargeIcons )
					defaultImageList = this.Group.Control.LargeImageList;
				else
					defaultImageList = this.Group.Control.SmallImageList;
			}

			// The list matching the group style is passed so the appearance can resolve its image
			// against it. With no group or control, null is passed.
			return this.Appearance.GetImage( defaultImageList );
		}
		#endregion GetAppearanceImage

		#region Appearances
		/// <summary>
		/// Returns or sets the <see cref="Infragistics.Win.AppearanceBase"/> object used to set the visual properties for this item.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceBase Appearance
		{
			get
			{
				// Lazy create the headder and hook into its notifications
				//
				if ( null == this.appHolder )
				{
					// Reading Appearance creates and hooks the holder on first use. The collection
					// is refreshed on every read, so the holder follows the current control's
					// Appearances.
					this.appHolder = new AppearanceHolder();
					this.appHolder.SubObjectPropChanged += new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);
				}

				if ( this.Group != null && this.Group.Control != null )
					this.appHolder.Collection = this.Group.Control.Appearances;

				return this.appHolder.Appearance;
			}

			set
			{
				// The work is skipped only when an existing holder already has this same
				// appearance.
				if ( null == this.appHolder || false == this.appHolder.HasAppearance ||
					value != this.appHolder.Appearance )
				{
					// Lazy create the headder and hook into its notifications
					//
					if ( null == this.appHolder )
					{
						this.appHolder = new AppearanceHolder();
						this.appHolder.SubObjectPropChanged += new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);
					}
                
					this.appHolder.Appearance = value;

					if ( this.Group != null && this.Group.Control != null )
						this.appHolder.Collection = this.Group.Control.Appearances;
		
					this.NotifyPropChange( PropertyIds.Appearance );
				}
			}
		}
		#endregion Appearances

		#region HasAppearance
		/// <summary>
		/// Returns true if this item has an appearance object.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public bool HasAppearance
		{
			get
			{
				return ( null != this.appHolder && this.appHolder.HasAppearance );
			}
		}
		#endregion HasAppearance

		#region MouseInItemImage
		internal bool MouseInItemImage
		{
			get
			{
				return this.bMouseInItemImage;
			}
			set
			{
				this.bMouseInItemImage = value;
			}
		}
		#endregion MouseInItemImage

		#region MouseInItemText
		internal bool MouseInItemText
		{
			get
			{
				return this.bMouseInItemText;
			}
			set
			{
				this.bMouseInItemText = value;
			}
		}
		#endregion MouseInItemText

		#region ShouldSerializeAppearance

		/// <summary>
		/// Determines whether ShouldSerializeAppearance should be persisted.
		/// </summary>
		/// <returns>Returns true if Appearance was modified.</returns>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeAppearance()
		{
			return this.HasAppearance && this.appHolder.ShouldSerialize();
		}
		#endregion ShouldSerializeAppearance

		#region ResetAppearance

		/// <summary>
		/// Resets <see cref="Appearance"/> to the default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAppearance()
		{
			if ( this.HasAppearance )
			{
				this.appHolder.Reset();
				this.NotifyPropChange( PropertyIds.Appearance );
			}
		}
		#endregion ResetAppearance

		#region ResolveAppearance
		/// <summary>
		/// Resolves the properties of a specified appearance to determine the true value of the property.
		/// </summary>
		/// <param name="appData">AppearanceData structure to be set with resolved property values.</param>
		/// <param name="requestedProps">The flags indicating what properties are being requested.</param>
		/// <remarks>
		/// <p class="body">Use ResolveAppearance to determine the true value of a property as applied by the UltraListBar. UltraListBar attempts to resolve the appearance properties from the Item, Group or the UltraListBar if any of them have appearance set.</p>
		/// </remarks>
		public void ResolveAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
		{
			// First get from the item's appearance
			//		
			if (this.HasAppearance)
			{
				// Item values come first. Once no requested flags remain, the group is not
				// consulted; otherwise the group resolves whatever is left.
				this.appHolder.Appearance.MergeData (ref appData, ref requestedProps);
				if (requestedProps == AppearancePropFlags.None)
					return;
			}

			// resolve from the group
			this.Group.ResolveItemAppearance( ref appData, ref requestedProps );
		}
		#endregion ResolveAppearance

		#endregion Public Properties

		#region Private Methods

		private void InitializeObject()
		{
			this.smallImageIndex = this.largeImageIndex = -1;
		}

		#endregion Private Methods

		#region ListItemTypeConverter
		/// <summary>
		/// Type converter that allows an <see cref="Item"/> to be converted to an instance descriptor.
		/// </summary>
		public sealed class ListItemTypeConverter : TypeConverter
		{			
			/// <summary>
			/// Returns true if the item can be converted to the specified type.
			/// </summary>
			public override bool CanConvertTo ( ITypeDescriptorContext context,  Type destinationType )
			{
				if ( destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor) )
					return true;
                
				return base.CanConvertTo( context, destinationType );
			}
			/// <summary>
			/// Converts the item to the specified type.
			/// </summary>
			public override object ConvertTo ( ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType )
			{
				// A null destination type throws ArgumentNullException.
				if ( destinationType == null )
					throw new ArgumentNullException( LocalizedStrings.GetString( "LE_ArgumentNullException_0" ) );

				if ( destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor) && value is Item )
				{
					Type itemType = typeof( Item );

					// The designer recreates an item through the public parameterless constructor.
					// isComplete false tells it to persist the properties separately after
					// construction.
					ConstructorInfo ci = itemType.GetConstructor(new Type[]{});

					if (ci != null)
						return new System.ComponentModel.Design.Serialization.InstanceDescriptor(ci, new object[]{}, false);
				}

				return base.ConvertTo( context, culture, value, destinationType );
			}
		}
		#endregion ListItemTypeConverter
	}
	#endregion Item Class

	#region ItemImageUIElement Class

	/// <summary>
	/// UIElement used for the image within an <see cref="ItemUIElement"/>.
	/// </summary>
	public class ItemImageUIElement : ImageUIElement
	{
		/// <summary>
		/// Constructor.
		/// </summary>
		/// <param name="parent">The parent element.</param>
		/// <param name="image">The UIElement rectangle is adjusted to allow this image to fit in and clip the image</param>
		public ItemImageUIElement( UIElement parent, Image image ) : base( parent, image )
		{
		}
		#region DrawBackColor
		/// <summary>
		/// Draws the back color
		/// </summary>
		/// <param name="drawParams">The UIElementDrawParams to use.</param>
		protected override void DrawBackColor( ref UIElementDrawParams drawParams )
		{
			// Back color is painted only in flat mode, and then only while the parent item is
			// pressed or hot: state button down, or the mouse over the item's image or text.
			// Otherwise nothing is drawn, so whatever lies behind shows through.
			if( this.ControlElement.UltraControl.IsFlatMode )
			{
				if ( null == this.Parent || !(this.Parent is ItemUIElement) || !(this.Control is UltraListBar) )
					return;

				ItemUIElement parentElement = (ItemUIElement)this.Parent;
				bool bSelected = ( UIElementButtonState.MouseDown == ( parentElement.ButtonState & UIElementButtonState.MouseDown ));
				bool bMouseIn = ( UIElementButtonState.StateButtonDown == ( parentElement.ButtonState & UIElementButtonState.StateButtonDown )
					|| parentElement.Item.MouseInItemImage
					|| parentElement.Item.MouseInItemText );

				if( bSelected || bMouseIn )
					drawParams.DrawBackColor( drawParams.InvalidRect );
			}
		}
		#endregion DrawBackColor

		/// <summary>
		/// Overriden
		/// </summary>
		protected override void PositionChildElements()
		{
		}

		#region Item
		/// <summary>
		/// Returns the <see cref="Item"/> associated with this element.
		/// </summary>
		public Item Item
		{
			get
			{
				return (Item)this.GetContext( typeof(Item) );
			}
		}
		#endregion Item

		#region AdjustImageDisplayRect
		/// <summary>
		/// Called to adjust the image display rectangle to the max possible area.
		/// </summary>
		/// <param name="displayRect">Adjustable smallest container for the button content, inset for the borders</param>
		protected override void AdjustImageDisplayRect( ref Rectangle displayRect )
		{
			if( null == this.Parent || !(this.Control is UltraListBar) )
				return;

			UltraListBar list = (UltraListBar)this.Control;

			UIElementButtonStyle buttonStyle = list.ItemButtonStyleResolved;
			// Fits the image inside the client area of the resolved item button style, so it stays
			// clear of the button borders.
			displayRect = DrawUtility.CalculateSmallestButtonClientRect( buttonStyle, this.Rect, this );
		}
		#endregion AdjustImageDisplayRect

		#region DrawBorders
		/// <summary>
		/// Draws the border.
		/// </summary>
		/// <param name="drawParams">The UIElementDrawParams to use.</param>
		protected override void DrawBorders( ref UIElementDrawParams drawParams )
		{
			if ( null == this.Parent || !(this.Parent is ItemUIElement) || !(this.Control is UltraListBar) )
				return;

			ItemUIElement parentElement = (ItemUIElement)this.Parent;

			UIElementButtonStyle buttonStyle = ((UltraListBar)this.Control).ItemButtonStyleResolved;

			// Borders use the parent item's button state, so the image frame follows the item's
			// pressed state.
			drawParams.DrawButtonBorders( buttonStyle, parentElement.ButtonState );
		}
		#endregion DrawBorders

		#region InitAppearance
		/// <summary>
		/// Initializes appropriate appearance.
		/// </summary>
		/// <param name="appearance">Appearance to initialize.</param>
		/// <param name="requestedProps">Requested properties.</param>
		protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
		{
			bool			isHorzLayout		= false;
			bool			isHighStyle			= false;
			
			// isHighStyle receives the isLargeStyle result from GetLayoutFlags.
			this.Item.Group.UIElement.GetLayoutFlags( ref isHorzLayout, ref isHighStyle );

			// Only Scaled is set; appearance and requestedProps are left untouched. Large style
			// expects 32 by 32 and small style 16 by 16, and any other ImageRect size scales the
			// image. Example: large style with a 24 by 24 ImageRect sets Scaled.
			Size largeSize = new Size( 32, 32 );
			Size smallSize = new Size( 16, 16 );

			Size itemImageSize = isHighStyle ? largeSize : smallSize;

			if( itemImageSize == this.ImageRect.Size )
				this.Scaled = false;
			else
				this.Scaled = true;

			return;
		}
		#endregion InitAppearance
	}
	#endregion ItemImageUIElement Class
}
