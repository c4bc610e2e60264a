using System;
using System.Resources;
using System.Runtime.Serialization;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Reflection;
using System.Drawing.Design;
using System.Windows.Forms;

using Infragistics.Shared;

namespace Infragistics.Win.UltraWinListBar
{
	#region Group

	/// <summary>
	/// Group objects are the parents of Items and can be placed in an Items
	/// collections to be displayed and managed by the ultraListBar control.
	/// <p class="body">Group instances are components that are usually added via the ultraListBar Component Gallery.
	/// However, if users wish to create them programmatically they can add a new instance to the Groups collection.</p>
	/// </summary>
	[Serializable()]
	[ TypeConverter(typeof(Group.GroupTypeConverter)) ]
	public class Group : KeyedSubObjectBase, ISerializable
	{
		#region constants
		
		/// <summary>
		/// Default header text. ShouldSerializeText compares against it, so changing it alters
		/// which texts get persisted.
		/// </summary>
		private const string Tag_NewGroup = "New Group";
        #endregion //constants

        #region Private Variables

        // Items collection
        private ItemsCollection items = null;

        // GroupUIElements
        private GroupUIElement groupUIElement = null;

        // Control
        private UltraListBar control = null;

        /// <summary>
        /// Starts at the default caption, so an unchanged group writes no Text entry.
        /// </summary>
        private string text = Group.Tag_NewGroup;
        private Style style = Style.LargeIcons;

        // Appearance
        private AppearanceHolder appearanceHolder = null;

        // Header Appearance
        private AppearanceHolder headerAppearanceHolder = null;           

        // ItemArea Appearance
        private AppearanceHolder itemAppearanceHolder = null;

        // set by app designer/deserializer to select this group when control is created.
        private bool selected = false;
 
        #endregion //Private Variables	

		#region Constructors

		/// <summary>
		/// Group constructor
		/// </summary>
		public Group()
			: base()
		{
		}
        
        /// <summary>
        /// Group constructor that initializes the selected state.
        /// </summary>
        /// <param name="selected">selected state</param>
		[EditorBrowsable (EditorBrowsableState.Never)]
		public Group(bool selected)
		{
			// This constructor does not attach a control; AttachOwner later applies the stored
			// flag through SetSelectedGroup.
			this.selected = selected;
		}
		
		/// <summary>
		/// The style is taken from the owner before InitControl runs. A null owner leaves the style
		/// at LargeIcons and the group detached.
		/// </summary>
		internal Group( UltraListBar owningControl )
			: base()
		{
			// initialize the style to the design-time default style
			//
			if (owningControl != null)
				this.style = owningControl.DefaultStyle;

			this.InitControl(owningControl);
		}

		internal Group( UltraListBar owningControl, string key )
			: base(key)
		{
			// initialize the style to the design-time default style
			//
			if (owningControl != null)
				this.style = owningControl.DefaultStyle;

			this.InitControl(owningControl);
		}

        #endregion //Constructors

        #region Lifecycle Related

        /// <summary>
        /// Puts the Group into the rename mode.
        /// </summary>
        public void Rename()
        {
            // Throws if the group has no control, because both Control and UIElement need an
            // owner.
            this.Control.ShowEditor(this, null, this.UIElement.RectInsideBorders, HorizontalAlignment.Center);
        }

        /// <summary>
        /// Setting PrimaryCollection ties the group to the control's Groups collection; a null
        /// control leaves it unset.
        /// </summary>
        private void InitControl( UltraListBar control )
        {
			this.control = control;

			// Set the subobject's primary collection as well.
			//
			if (this.control != null)
				this.PrimaryCollection = this.control.Groups;
		}

		#endregion Lifecycle Related

		#region ISerializable

		// Deserialization ctor.
		//
		/// <summary>
		/// Constructor used during deserialization.
		/// </summary>
		protected Group(SerializationInfo info, StreamingContext context)
		{
			// Entries are matched by name, so missing or unknown entries are skipped and their
			// fields keep their defaults. Items and the appearance holders stay detached until
			// AttachOwner runs.
			foreach( SerializationEntry entry in info )
			{
				switch( entry.Name )
				{
					case "Key":
						this.Key = (string)entry.Value;
						break;
					case "Appearance":
						this.appearanceHolder = entry.Value as AppearanceHolder;
						break;
					case "HeaderAppearance":
						this.headerAppearanceHolder = entry.Value as AppearanceHolder;
						break;
					case "ItemAppearance":
						this.itemAppearanceHolder = entry.Value as AppearanceHolder;
						break;
					case "Text":
						this.text = (string)entry.Value;
						break;
					case "Selected":
						// Only the presence of this entry matters, because GetObjectData writes it
						// only when the group is selected.
						this.selected = true;
						break;
					case "Style":
						// Style is stored as an int and cast back; an undefined value is not
						// validated here.
						this.style = (Style)(int) entry.Value;
						break;
					case "Items":
						this.items = (ItemsCollection)entry.Value;
						break;
				}
			}
		}


		/// <summary>
		/// Entries are written only when they differ from the defaults, matching the name switch in
		/// the deserialization constructor.
		/// </summary>
		void System.Runtime.Serialization.ISerializable.GetObjectData(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
		{
			// add this to the assemblyname serialization entries to ensure that
			// a binder will always be called for the UltraListBar to give custom
			// serialization the ability to rename namespaces and assemly names
			//
			info.AssemblyName = "Infragistics.Win.UltraWinListBar";
					
			// Writing the bare assembly name makes the serialization Binder see every request and
			// redirect it to the current assembly.
			if (this.ShouldSerializeKey())
				info.AddValue("Key", this.Key);			

			if (this.ShouldSerializeText())
				info.AddValue("Text", this.Text);

            if (this.Selected)
                info.AddValue("Selected", true);

            if (this.ShouldSerializeStyle())
				info.AddValue("Style", (int)this.style);

			if (this.ShouldSerializeAppearance())
				info.AddValue("Appearance", this.appearanceHolder);
		    
			if (this.ShouldSerializeItemAppearance())
				info.AddValue("ItemAppearance", this.itemAppearanceHolder);

			if (this.ShouldSerializeHeaderAppearance())
				info.AddValue("HeaderAppearance", this.headerAppearanceHolder);		

			if (this.ShouldSerializeItems())
				info.AddValue("Items", this.items);			
		}

		/// <summary>
		/// Called after deserialization or when the group is added. It reconnects items and
		/// appearance holders that the deserialization constructor left unattached; items that the
		/// Items getter hooked already stay hooked once.
		/// </summary>
		internal void AttachOwner( UltraListBar control )
		{
			this.InitControl(control);

			if (this.items != null)
			{
				this.items.AttachToGroup( this );
				this.items.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				this.items.SubObjectPropChanged += this.SubObjectPropChangeHandler;
			}				

			if (this.control != null)
			{
				if (this.appearanceHolder != null)
					this.appearanceHolder.Collection = this.control.Appearances;

				if (this.itemAppearanceHolder != null)
					this.itemAppearanceHolder.Collection = this.control.Appearances;

				if (this.headerAppearanceHolder != null)
					this.headerAppearanceHolder.Collection = this.control.Appearances;
			}

            // Selection is applied last, after items and appearances are wired, and only when the
            // group has a control.
            if (this.selected)
            {
                if (this.control != null)
                    this.control.SetSelectedGroup(this);
            }
		}

		/// <summary>
		/// Selected is not part of this check.
		/// </summary>
		internal bool HasSerializableState()
		{
			return this.ShouldSerializeKey() 
				|| this.ShouldSerializeStyle() 
				|| this.ShouldSerializeTag()
				|| this.ShouldSerializeText()
				|| this.ShouldSerializeItems()
				|| this.ShouldSerializeItemAppearance()
				|| this.ShouldSerializeHeaderAppearance()
				|| this.ShouldSerializeAppearance();
		}


		#endregion ISerializable

		#region OnDispose
		
		/// <summary>
		/// Called when the Group object is being disposed, and allows any derived classes to implment their own
		/// cleanup. 
		/// </summary>
		protected override void OnDispose()
		{
			// Each handler is detached before its object is reset or disposed, so teardown raises
			// no change notifications back into this group.
			if (this.items != null)
			{
				this.items.SubObjectPropChanged -= this.SubObjectPropChangeHandler;

				this.items.Dispose();
				this.items = null;
			}

			if (this.appearanceHolder != null)
			{
				this.appearanceHolder.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                
                this.appearanceHolder.Reset();
				this.appearanceHolder = null;
			}

			if (this.itemAppearanceHolder != null)
			{
				this.itemAppearanceHolder.SubObjectPropChanged -= this.SubObjectPropChangeHandler;

                this.itemAppearanceHolder.Reset();
				this.itemAppearanceHolder = null;
			}

			if (this.headerAppearanceHolder != null)
			{
				this.headerAppearanceHolder.SubObjectPropChanged -= this.SubObjectPropChangeHandler;

                this.headerAppearanceHolder.Reset();
				this.headerAppearanceHolder = null;
			}
		}

		#endregion OnDispose

		#region Properties

		#region Index
		/// <summary>
		/// Provides access to the zero based index of the Group in the Control.Groups collection.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public int Index
		{
			get
			{
				if (this.Control == null)
					return -1;

				// Returns -1 when the group is not in its control's Groups collection.
				return this.Control.Groups.IndexOf(this);
			}
		}

		#endregion Index

		#region Items
		/// <summary>
		/// Returns the Items collection of this Group.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]		
		public ItemsCollection Items		
		{ 
			get 
			{
				// Lazily created and hooked on first access. Reading Items therefore always
				// allocates a collection.
				if (this.items == null)
				{
					this.items = new ItemsCollection(this);
					this.items.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				return this.items; 
			}
		}
		/// <summary>
		/// Returns true if Items should be serialized.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeItems()
		{
			// An empty collection is not serialized, the same as no collection.
			return this.items != null && this.items.Count > 0;
		}

		/// <summary>
		/// Removes all Items from the Group.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetItems()
		{
			if (this.items != null)
			{
				this.items.Clear();
				this.NotifyPropChange(PropertyIds.Items);
			}
		}
		
		/// <summary>
		/// Overridden. Called when a sub object notifies that one of its properties has changed. Raises 
		/// this event if it was successful
		/// </summary>
		/// <param name="propChangeInfo">Detailed information about the change</param>
		protected override void OnSubObjectPropChanged(PropChangeInfo propChangeInfo)
		{
			// Reading Items here creates the collection if it is missing. Each appearance branch
			// compares against the root appearance because that is the object that raises the
			// notification.
			if (propChangeInfo.Source == this.Items)			
				this.NotifyPropChange( PropertyIds.Items, propChangeInfo );
			else if (this.HasAppearance && propChangeInfo.Source == this.appearanceHolder.RootAppearance)
				this.NotifyPropChange( PropertyIds.Appearance, propChangeInfo );
			else if (this.HasItemAppearance && propChangeInfo.Source == this.itemAppearanceHolder.RootAppearance)
				this.NotifyPropChange( PropertyIds.ItemAppearance, propChangeInfo ); 
			else if (this.HasHeaderAppearance && propChangeInfo.Source == this.headerAppearanceHolder.RootAppearance)
				this.NotifyPropChange( PropertyIds.HeaderAppearance, propChangeInfo ); 
		}

		#endregion Items

        #region Selected

        /// <summary>
		/// Returns true if the group is currently selected.
		/// </summary>
		/// <remarks>
		/// <p class="note"><B>Note:</B> Set this property to make the group the selected group.  Usually
		/// set by the ultraListBar Component Gallery, but it can be set programmatically.</p>
		/// </remarks>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool Selected
        {
            // When attached, the control's selection is authoritative and the stored flag is
            // ignored.
            get
            {
                if (this.control == null)
                    return this.selected;

                return this.control.SelectedGroup == this;
            }
            set
            {
                // Assigning false does nothing; deselection only happens when another group is
                // selected.
                if (value && this.control != null)
                {
                    this.control.SetSelectedGroup(this);
                }
            }
        }
        #endregion //Selected
        
		
		/// <summary>
		/// Resolves any appearance settings used to specify the look of the entire group.
		/// </summary>
		/// <param name="appData">Contains the resolved appearance settings.</param>
		/// <param name="requestedProps">Specifies which properties should be resolved</param>
		public void ResolveAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
		{
			// The group's own settings are merged first; the control fills in only the flags still
			// requested.
			if (this.HasAppearance)
			{
				this.appearanceHolder.Appearance.MergeData( ref appData, ref requestedProps );

				// A zero mask means every requested property was resolved, so the control is not
				// consulted. A detached group would throw at the Control call below.
				if (requestedProps == 0)
					return;
			}

			// allow the control to resolve any appearance not specified
			// by the group
			//
			this.Control.ResolveControlAppearance( ref appData, ref requestedProps );
		}

		/// <summary>
		/// Resolves any appearance settings used to specify the look of the group header.
		/// </summary>
		/// <param name="appData">Contains the resolved appearance settings.</param>
		/// <param name="requestedProps">Specifies which properties should be resolved</param>
		public void ResolveHeaderAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
		{
			if (this.HasHeaderAppearance)
			{
				this.headerAppearanceHolder.Appearance.MergeData( ref appData, ref requestedProps );

				if (requestedProps == 0)
					return;
			}

			// allow the control to resolve any appearance not specified
			// by the group
			//
			this.Control.ResolveHeaderAppearance( ref appData, ref requestedProps );
		}

		/// <summary>
		/// Resolves any appearance settings used to specify the look of all items within the group.
		/// </summary>
		/// <param name="appData">Contains the resolved appearance settings.</param>
		/// <param name="requestedProps">Specifies which properties should be resolved</param>
		public void ResolveItemAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
		{
			if (this.HasItemAppearance)
			{
				this.itemAppearanceHolder.Appearance.MergeData( ref appData, ref requestedProps );

				if (requestedProps == 0)
					return;
			}

			// allow the control to resolve any appearance not specified
			// by the group
			//
			this.Control.ResolveItemAppearance( ref appData, ref requestedProps );
		}

		/// <summary>
		///  Returns the UltraListBar control associated with the group.
		/// </summary>
		[Browsable(false)]
		public UltraListBar Control
		{
			get { return this.control; }
		}
		
		/// <summary>
		/// Forwards to UIElement, which creates the element and needs a control.
		/// </summary>
		internal int FirstItemIndex	
		{
			get { return this.UIElement.FirstItemIndex; }		
		}

		internal int LastItemIndex	
		{
			get { return this.UIElement.LastItemIndex; }		
		}
		
		#region Text
		
		/// <summary>
		/// Provides access to the text displayed in the Group.Header element.		
		/// </summary>
		[LocalizableAttribute(true)]
		public string Text
		{
			get { return this.text; }

			set 
			{
				this.text = value;
				this.NotifyPropChange(PropertyIds.Text);
			}
		}


		/// <summary>
		/// Returns true if Text should be serialized.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeText()
		{
			// Text must be non-null here; a null Text throws.
			return !this.Text.Equals(Group.Tag_NewGroup);
		}

		/// <summary>
		/// Reset the Text property to its default ("New Group").
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetText()
		{
			if (this.ShouldSerializeText() )
			{			
				this.text = Group.Tag_NewGroup;
				this.NotifyPropChange(PropertyIds.Text);
			}
		}

		#endregion Text

		/// <summary>
		/// Returns the Text property.
		/// </summary>
		public override string ToString()
		{
			return this.Text;
		}

		#region Style

		/// <summary>
		/// Determines what Style (LargeIcons, SmallIcons, OutlookBarStyles) is used to display the group's items.
		/// </summary>
		public Style Style
		{
			get{ return this.style; }
			set
			{
				if (value != this.style)
				{
					// Validated only when the value changes, so assigning the current value never
					// throws.
					if (!Enum.IsDefined(typeof(Style), value))
						throw new ArgumentException();

					this.style = value;

					// Marks the child elements dirty so items are laid out again in the new style.
					if (this.groupUIElement != null)
						this.groupUIElement.DirtyChildElements();

					this.NotifyPropChange( PropertyIds.Style );
				}
			}
		}

		/// <summary>
		/// Returns true if Style should be serialized.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeStyle()
		{
			// LargeIcons is the default and is not persisted, even when the owner's DefaultStyle
			// differs.
			if ( this.style == Infragistics.Win.UltraWinListBar.Style.LargeIcons )
				return false;

			return true;
		}
		/// <summary>
		/// Resets Style to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetStyle()
		{
			if ( this.style != Infragistics.Win.UltraWinListBar.Style.LargeIcons )
			{			
				this.style = Infragistics.Win.UltraWinListBar.Style.LargeIcons;
				
				this.NotifyPropChange(PropertyIds.Style);
			}
		}
		#endregion Style

		#region UIElement

		/// <summary>
		/// The GroupUIElement which displays the contents of the group
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]		
		[Browsable(false)]
		public GroupUIElement UIElement
		{
			// Needs an attached control; on a detached group this getter throws.
			get 
			{ 
				// lazy creation of the root UI element
				//
				if (this.groupUIElement == null)
				{
					// Use the ListBarElement as the parent
					this.groupUIElement = new GroupUIElement( this.control.UIElement, this );
				}

				return this.groupUIElement;
			}
		}

		#endregion UIElement

		#region Appearance

		/// <summary>
		/// Returns or sets an Appearance used to format the entire group.		
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_Group_P_Appearance")]		
		public AppearanceBase Appearance
		{
			get 
			{ 
				// A detached group returns null instead of creating a holder, so callers must
				// check for null.
				if (this.appearanceHolder == null)
				{
					// if the group is not initialized because it is not
					// currently in an UltraListBar control then return
					// null;
					if (this.Control == null)
						return null;

					// create the appearance holder object
					//
					this.appearanceHolder = new AppearanceHolder(  );

					// hook up the prop change notifications
					//
					this.appearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				// set the appearance collection
				// hook up the prop change notifications
				//
				if (this.Control != null)
					this.appearanceHolder.Collection = this.Control.Appearances;



				// return the actual appearance
				//				
				return this.appearanceHolder.Appearance;
			}
			set
			{
				// Assigning the appearance already held returns early and raises no notification.
				if (this.appearanceHolder == null || 
					!this.appearanceHolder.HasAppearance ||
					value != this.appearanceHolder.Appearance )
				{
					if (this.appearanceHolder == null)
					{
						// create the appearance holder object
						//
						this.appearanceHolder = new AppearanceHolder(  );

						// hook up the prop change notifications
						//
						this.appearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}


					// set the appearance collection
					// hook up the prop change notifications
					//
					if (this.Control != null)
						this.appearanceHolder.Collection = this.Control.Appearances;

					// set the appearance in the holder
					//
					this.appearanceHolder.Appearance = value;

					// notify listeners of the prop change
					//
					this.NotifyPropChange ( PropertyIds.Appearance );
				}
			}
		}

		/// <summary>
		/// Returns whether this object has an Appearance instantiated. 
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasAppearance 
		{ 
			get { return this.appearanceHolder != null && this.appearanceHolder.HasAppearance; }
		}


		/// <summary>
		/// Returns true if Appearance should be serialized.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeAppearance()
		{
			return this.HasAppearance && this.appearanceHolder.ShouldSerialize();
		}

		/// <summary>
		/// Resets the Group.Appearance to its default value by removing the Appearance object used to format the Group. 		
		/// </summary>
		/// <seealso cref="Appearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAppearance()
		{
			if ( this.HasAppearance )
			{			
				this.appearanceHolder.Reset();
				this.NotifyPropChange(PropertyIds.Appearance);
			}
		}
		#endregion Appearance

		#region ItemAppearance

		/// <summary>
		/// Returns an Appearance object that can be used to customize the appearance of its item image, text and background  
		/// </summary>
		/// <value>An Appearance object that is used to format ItemUIElement</value>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase ItemAppearance
		{
			get 
			{ 
				if (this.itemAppearanceHolder == null)
				{
					// if the group is not initialized because it is not
					// currently in an UltraListBar control then return
					// null;
					if (this.Control == null)
						return null;

					// create the appearance holder object
					//
					this.itemAppearanceHolder = new AppearanceHolder(  );

					// hook up the prop change notifications
					//
					this.itemAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				// set the appearance collection
				// hook up the prop change notifications
				//
				if (this.Control != null)
					this.itemAppearanceHolder.Collection = this.Control.Appearances;



				// return the actual appearance
				//				
				return this.itemAppearanceHolder.Appearance;
			}
			set
			{
				if (this.itemAppearanceHolder == null || 
					!this.itemAppearanceHolder.HasAppearance ||
					value != this.itemAppearanceHolder.Appearance )
				{
					if (this.itemAppearanceHolder == null)
					{
						// create the appearance holder object
						//
						this.itemAppearanceHolder = new AppearanceHolder(  );

						// hook up the prop change notifications
						//
						this.itemAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}


					// set the appearance collection
					// hook up the prop change notifications
					//
					if (this.Control != null)
						this.itemAppearanceHolder.Collection = this.Control.Appearances;

					// set the appearance in the holder
					//
					this.itemAppearanceHolder.Appearance = value;

					// notify listeners of the prop change
					//
					this.NotifyPropChange ( PropertyIds.Appearance );
				}

			}
		}

		/// <summary>
		/// Returns whether this object has an ItemAppearance instantiated. 
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasItemAppearance 
		{ 
			// The holder can exist while holding no appearance; both are required for this to be
			// true.
			get { return this.itemAppearanceHolder != null && this.itemAppearanceHolder.HasAppearance; }
		}

		/// <summary>
		/// Returns true if ItemAppearance should be serialized.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeItemAppearance()
		{
			return this.HasItemAppearance && this.itemAppearanceHolder.ShouldSerialize();
		}

		/// <summary>
		/// Resets the ItemAppearance to its default value by removing the Appearance object used to format items in the group. 		
		/// </summary>
		/// <seealso cref="ItemAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetItemAppearance()
		{
			if ( this.HasItemAppearance )
			{			
				this.itemAppearanceHolder.Reset();
				this.NotifyPropChange(PropertyIds.ItemAppearance);
			}
		}
		#endregion ItemAppearance

		#region HeaderAppearance

		/// <summary>
		/// Returns or set the Appearance object used to format Group header.		
		/// </summary>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_Group_P_HeaderAppearance")]		
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase HeaderAppearance
		{
			get 
			{ 
				if (this.headerAppearanceHolder == null)
				{
					// if the group is not initialized because it is not
					// currently in an UltraListBar control then return
					// null;
					if (this.Control == null)
						return null;

					// create the appearance holder object
					//
					this.headerAppearanceHolder = new AppearanceHolder(  );

					// hook up the prop change notifications
					//
					this.headerAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				// set the appearance collection
				// hook up the prop change notifications
				//
				if (this.Control != null)
					this.headerAppearanceHolder.Collection = this.Control.Appearances;



				// return the actual appearance
				//				
				return this.headerAppearanceHolder.Appearance;
			}
			set
			{
				if (this.headerAppearanceHolder == null || 
					!this.headerAppearanceHolder.HasAppearance ||
					value != this.headerAppearanceHolder.Appearance )
				{
					if (this.headerAppearanceHolder == null)
					{
						// create the appearance holder object
						//
						this.headerAppearanceHolder = new AppearanceHolder(  );

						// hook up the prop change notifications
						//
						this.headerAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}


					// set the appearance collection
					// hook up the prop change notifications
					//
					if (this.Control != null)
						this.headerAppearanceHolder.Collection = this.Control.Appearances;

					// set the appearance in the holder
					//
					this.headerAppearanceHolder.Appearance = value;

					// notify listeners of the prop change
					//
					this.NotifyPropChange ( PropertyIds.HeaderAppearance );
				}

			}
		}

		/// <summary>
		/// Returns whether this object has an HeaderAppearance instantiated. 
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasHeaderAppearance
		{ 
			get { return this.headerAppearanceHolder != null && this.headerAppearanceHolder.HasAppearance; }
		}

		/// <summary>
		/// Returns true if HeaderAppearance should be serialized.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeHeaderAppearance()
		{
			return this.HasHeaderAppearance && this.headerAppearanceHolder.ShouldSerialize();
		}

		/// <summary>
		/// Resets the HeaderAppearance to its default value by removing the Appearance object used to format Group header. 		
		/// </summary>
		/// <seealso cref="HeaderAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetHeaderAppearance()
		{
			if ( this.HasHeaderAppearance )
			{			
				this.headerAppearanceHolder.Reset();
				this.NotifyPropChange(PropertyIds.HeaderAppearance);
			}
		}
		#endregion HeaderAppearance
	
		#endregion Properties

		#region Group.GroupTypeConverter
		
		/// <summary>
		/// Defines a type converter that can be used to config how <c>Infragistics.Win.UltraWinListBar.Group</c> objects are generated
		/// by the ultraListBar designer.		
		/// </summary>
		/// <seealso cref="Infragistics.Win.UltraWinListBar.Group"/>
		public sealed class GroupTypeConverter : TypeConverter
		{
			/// <summary>
			/// Overridden. Returns whether this converter can convert an object of one type to another. 			
			/// For example, this can be used to specify whether the object should be turned into a code expression that is used to initialize the object at design time.
			/// </summary>
			/// <param name="context">An ITypeDescriptorContext that provides a format context.</param>
			/// <param name="destinationType">Specifies a Type that represents the type to convert the value to.</param>
			/// <returns>true if this converter can perform the conversion; otherwise, false. Will specify true if the destinationType is InstanceDescriptor. False otherwise.</returns>
			public override bool CanConvertTo(ITypeDescriptorContext context, System.Type destinationType) 
			{
				// returns an instance descriptor if requested. All other types are not supported (and are delegated to the base class when such a request arrives).
				//
				if (destinationType == typeof(InstanceDescriptor)) return true;
				
				return base.CanConvertTo(context, destinationType);
			}
			
			/// <summary>
			/// Overridden. Returns whether this converter can convert an object to the given destination type using the context.			
			/// </summary>
			/// <param name="context">An ITypeDescriptorContext that provides a format context.</param>
			/// <param name="culture">The Culture to which the value should be converted.</param>
			/// <param name="value">The Object to convert.</param>
			/// <param name="destinationType">A Type that repersents the type to convert the value to.</param>
			/// <returns>An Object that represents the converted value.</returns>
			public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType) 
			{
				if (destinationType == null)
				{
					// The exception message is taken from the localized resource string.
					throw new ArgumentNullException(LocalizedStrings.GetString("LE_ArgumentNullException_0"));
				}
				if (destinationType == typeof(InstanceDescriptor) && value is Group)
				{
					Group group = (Group) value;
					
					// Sets the constructor to be used in generating the code.
					//
					ConstructorInfo ctor;
					// A selected group is emitted through the bool constructor so that designer
					// code restores the selection.
					if (group.Selected)
					{
						ctor = typeof(Group).GetConstructor(new Type[] {typeof(bool)});
					}
					else
					{
						ctor = typeof(Group).GetConstructor(new Type[] {});
					}
					
					if (ctor != null)
					{
						// Creates a new instance of the group and sets its selected property.
						//
						if (group.Selected)
						{
							// The final false marks the descriptor as incomplete, so the designer
							// also writes the remaining properties.
							return new InstanceDescriptor(ctor, new object[] { true }, false);
						}
						else
						{
							return new InstanceDescriptor(ctor, new object[] { }, false);
						}
					}
				}
				return base.ConvertTo(context, culture, value, destinationType);
			}
		}
		#endregion Group.GroupTypeConverter		
	}

	#endregion Group
}
