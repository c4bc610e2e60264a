using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Drawing.Design;
using System.Collections;
using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinStatusBar
{
    #region UltraStatusPanelsCollection

    /// <summary>
    /// A specialized collection for
    /// holding populations of UltraStatusPanel instances.
    /// </summary>
    [Editor( typeof( Infragistics.Win.UltraWinStatusBar.Design.PanelsCollectionEditor ), typeof( System.Drawing.Design.UITypeEditor ) )]
	public class UltraStatusPanelsCollection : KeyedSubObjectsCollectionBase, System.Collections.IList
	{
        #region Private Members

        private UltraStatusBar owningControl = null;

        #endregion	//	Private Members
        		
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="UltraStatusPanelsCollection"/> class.
        /// </summary>
        /// <param name="owningControl">The <see cref="UltraStatusBar"/> instance to which this collection belongs.</param>
		public UltraStatusPanelsCollection(UltraStatusBar owningControl) : base()
		{
			// A collection is bound to one status bar for life; panels added later are tied to
			// this control.
			if (owningControl == null)
			{
				throw new ArgumentNullException();
			}
            this.owningControl = owningControl;
		}

        #endregion

        #region All

        /// <summary>
        /// The items that are currently being held in this collection.
        /// </summary>
        [ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden ) ]
        [Browsable( false )]
        public override object[] All
        {
            get
            {
                return base.All;
            }

            set
            {
                // Replacing the whole item array is refused; items change only through Add, Insert
                // and Remove, which also hook events and notify.
                throw new NotSupportedException();
            }
        }

        #endregion

        #region InitialCapacity
        /// <summary>
        /// The initial number of items that are to be put in this collection before
        /// the underlying array will have to be expanded. This property is overriden because
        /// the default initial capacity is 5 and we don't want to have all that extra array space
        /// when we only expect to have up to 3 panels in the status bar.
        /// </summary>
        protected override int InitialCapacity
        {
            get
            {
                // Starts the backing array at three slots instead of the base default.
                return 3;
            }
        }
        #endregion

        #region IsReadOnly

        /// <summary>
        /// Returns false to indicate whether the control is read only.
        /// </summary>
		public override bool IsReadOnly
		{
			get
			{
				return false;
			}
		}

        #endregion

        #region OwningControl

        internal UltraStatusBar OwningControl
        {
            get { return this.owningControl; }
        }

        #endregion

        #region IsFixedSize
        /// <summary>
        /// Returns false indicating that the collection can actually be resized.
        /// </summary>
		bool IList.IsFixedSize
		{
			get
			{
				return false;
			}
		}

        #endregion

        #region Index operator

        object IList.this[int index]
		{
			get
			{
				// The setter below moves a panel already in the collection rather than adding a
				// copy of it.
				return this.GetItem(index);
			}

			set
			{
				// make sure the value is not null
				//
				if ( value == null )
				{
					throw new ArgumentNullException();
				}

				// check the index range
				//
				if ( index < 0 || index > this.Count - 1 )
				{
					throw new ArgumentOutOfRangeException();
				}

				// make sure the value is a UltraStatusPanel
				//
				if ( ! ( value is UltraStatusPanel ) )
				{
					throw new ArgumentException( StringResources.GetString("LE_V2_Exception_17") );
				}

				UltraStatusPanel panel = (UltraStatusPanel)value;
					
				if ( this.Contains( panel ) )
				{
					// Assigning a panel to the slot it already holds does nothing and sends no
					// notification.
					if ( this.IndexOf( panel ) == index )
						return;

					// Removing first and reinserting at the index moves the panel; the index then
					// refers to the shortened list.
					this.Remove( panel );
				}

				// add the panel at the requested position
				//
				this.AddHelper( panel, true, index );
			}
		}

        /// <summary>
		/// Returns or sets an item at a specific location.
        /// </summary>
		/// <param name="index">Index to specify the location.</param>
        /// <returns>UltraStatusPanel</returns>
        public UltraStatusPanel this [ int index ]
		{
			get
			{
				// Returns null rather than throwing when the item is not an UltraStatusPanel.
				return this.GetItem(index) as UltraStatusPanel;
			}
		}

        /// <summary>
        /// Returns a UltraStatusPanel object by key if the collection is keyed.
        /// </summary>
		/// <remarks>
		/// <para class="body">If the collection is not keyed, an InvalidOperationException is thrown.</para>
		/// </remarks>
		/// <exception cref="System.InvalidOperationException">Thrown if the collection is not keyed.</exception>
		public UltraStatusPanel this[string key]
		{
			get
			{
				return this.GetItem( key ) as UltraStatusPanel;
			}

		}

        #endregion

        #region OnSubObjectPropChanged
        /// <summary>
        /// Invoked when a property of an item of the collection has changed.
        /// </summary>	
        /// <param name="propChangeInfo">Information about the change.</param>	
        protected override void OnSubObjectPropChanged(PropChangeInfo propChangeInfo)
        {
			// Every change to any panel is reported up as a change to the Panel property of the
			// status bar.
			base.NotifyPropChange( StatusBarPropertyIds.Panel, propChangeInfo );
        }

        #endregion

        #region CreateArray

        /// <summary>
        /// Returns an array of the appopriate type to be used to hold references to
        /// objects in this collection.
        /// </summary>
        /// <returns>An array of object instances.</returns>
        protected override object[] CreateArray()
        {
            // Typed as UltraStatusPanel[] so the All array can be cast to the panel type by
            // callers.
            return new UltraStatusPanel[this.Count];
        }

        #endregion

        #region Add
        
		/// <summary>
		/// Overloaded. An instance of the UltraStatusPanel can be passed in to this method instead of
		/// a Key and Text strings.
		/// </summary>
		public UltraStatusPanel Add()
		{
			// Uses an empty key and text with the Text style.
			return this.Add( string.Empty, string.Empty, PanelStyle.Text );
		}

        /// <summary>
        /// Overloaded. An instance of the UltraStatusPanel can be passed in to this method instead of
        /// a Key and Text strings.
        /// </summary>
        public UltraStatusPanel Add(string key)
        {
            return this.Add(key, string.Empty, PanelStyle.Text);
        }

        /// <summary>
        /// Overloaded. An instance of the UltraStatusPanel can be passed in to this method instead of
        /// a Key and Text strings.
        /// </summary>
        public UltraStatusPanel Add(PanelStyle style)
        {
			return this.Add( string.Empty, string.Empty, style );
		}

        /// <summary>
        /// Overloaded. An instance of the UltraStatusPanel can be passed in to this method instead of
		/// a Key and style.
        /// </summary>
        /// <param name="key">The unique key to assign to the member being added to the collection.</param>
        /// <param name="text">The text to be displayed in the pane.</param>
        public UltraStatusPanel Add(string key, string text)
        {
            return this.Add(key, text, PanelStyle.Text);
        }

		/// <summary>
		/// Overloaded. An instance of the UltraStatusPanel can be passed in to this method instead of
		/// a text and style.
		/// </summary>
		/// <param name="key">The unique key to assign to the member being added to the collection.</param>
		/// <param name="style"></param>
		public UltraStatusPanel Add( string key, PanelStyle style )
		{
			return this.Add( key, string.Empty, style );
		}

		/// <summary>
        /// Adds a UltraStatusPanel instance to the collection.
        /// </summary>
        /// <param name="key">The unique key to assign to the member being added to the collection.</param>
        /// <param name="text">The text to be displayed in the pane.</param>
        /// <param name="style">A PanelStyle enumeration value specifying the style of the pane</param>
        /// <returns>The newly-created UltraStatusPanel instance.</returns>
        public UltraStatusPanel Add(string key, string text, PanelStyle style)
        {
			// Checked before the panel is created, so a duplicate key throws without building an
			// unused panel.
			this.ValidateKeyDoesNotExist(key);

			UltraStatusPanel panel = new UltraStatusPanel(key, text, style, this);

			// AddHelper also validates the key, hooks the change event and binds the panel to the
			// status bar.
			this.AddHelper(panel, true);
			
			return panel;
        }

        /// <summary>
        /// Adds a UltraStatusPanel instance to the collection.
        /// The value must be of type UltraStatusPanel.
        /// </summary>
        /// <param name="value">An instance of UltraStatusPanel that will be positioned at the end of the
        /// collection.</param>
        /// <returns>The index at which the newly added UltraStatusPanel was inserted
        /// within the collection.</returns>
        public int Add(object value)
        {
            // we can only add UltraStatusPanels, attempting to add anyother values 
            // should cause an error
            //
			return this.AddHelper(value as UltraStatusPanel, true);
        }

        #endregion

        #region AddHelper
        /// <summary>
        /// Adds a status panel to the collection.
        /// </summary>
		/// <param name="panel">The UltraStatusPanel object to add to the collection.</param>
		/// <param name="notify">A boolean value indicating whether the notification should be sent at the conclusion of the insert.</param>
		/// <returns>The index at which the newly added panel was inserted within the collection.</returns>
		protected int AddHelper( UltraStatusPanel panel, bool notify )
		{
			// The current count is the append position, so the panel goes at the end.
			int newIndex = this.Count;

			this.AddHelper( panel, notify, newIndex );

			return newIndex;
		}

        /// <summary>
        /// Adds a UltraStatusPanel instance to the collection.
        /// The value must be of type UltraStatusPanel.
        /// </summary>
		/// <param name="panel">The UltraStatusPanel object to add to the collection.</param>
		/// <param name="notify">A boolean value indicating whether the notification should be sent at the conclusion of the insert.</param>
		/// <param name="newIndex">The location where the panel should be inserted.</param>
		/// <returns>The index at which the provided Panel was inserted within the collection.</returns>
		protected int AddHelper( UltraStatusPanel panel, bool notify, int newIndex )
		{
			if ( panel == null )
			{
				throw new ArgumentNullException( StringResources.GetString("LE_V2_Exception_18") );
			}

			// Count itself is valid and means append; anything past it throws.
			if ( newIndex < 0 || newIndex > this.Count )
			{
				throw new ArgumentOutOfRangeException();
			}

			// Adding a panel that is already here returns its current index, ignoring newIndex,
			// and sends no notification.
			if ( this.Contains( panel ) )
			{
				return this.IndexOf( panel );
			}
			

			// see if this object already is in a collection
			//
			if ( panel.UltraStatusBar != null &&
			     panel.UltraStatusBar != this.owningControl )
			{
				throw new NotSupportedException( StringResources.GetString("LE_V2_Exception_19") );
			}
            
			this.ValidateKeyDoesNotExist( panel.Key );

			// The panel goes in before the event hook and InitControl, so both see it as a member
			// of the collection.
			this.InternalInsert(newIndex, panel);

			panel.SubObjectPropChanged += new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);

			// initialize the control of the status bar panel
			panel.InitControl( this.owningControl );

			// notify the listeners of the insert
			//
			if ( notify )
			{
				this.NotifyPropChange( StatusBarPropertyIds.Panel );
			}

			return newIndex;
		}
        #endregion

        #region Insert

        /// <summary>
        /// Inserts a panel at a specific position within the collection.
        /// </summary>
        /// <param name="index">The desired ordinal position for the new panel within the collection.</param>
        /// <param name="panel">The instance of UltraStatusPanel to insert into the collection.</param>
        public void Insert(int index, UltraStatusPanel panel)
        {
			// Follows AddHelper's rules: 0 to Count is valid, and a panel already present stays
			// where it is.
			this.AddHelper( panel, true, index );
		}

        #endregion

		#region Clear
			
        /// <summary>
        /// Removes all panels from the collection.
        /// </summary>
        public void Clear()
        {
			// be sure to unhook all our listeners				
			foreach ( UltraStatusPanel panel in this )
			{
				panel.SubObjectPropChanged -= new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);
				panel.UnhookStatusBar();
			}

			// Sends one notification for the whole clear, even when the collection was already
			// empty.
			base.InternalClear();

			// Notify that this collection has been cleared out
			this.NotifyPropChange( StatusBarPropertyIds.Panel );
        }

        #endregion

        #region Remove

        /// <summary>
        /// Removes the specified panel.
        /// </summary>
        /// <param name="obj">The panel to remove. This must be an object of type
        /// UltraStatusPanel</param>
		/// <remarks>
		/// <para class="body">Use the <b>Contains</b> method of the collection to determine whether the panel is contained in the collection
		/// before attempting to remove it.</para>
		/// <para></para>
		/// <para class="body">Alternatively, you can use the method of the collection to determine the index of a panel in the collection, and then use
		/// the <b>RemoveAt</b> method of the collection to remove the panel at that location, if it exists.</para>
		/// </remarks>
        public void Remove(object obj)
        {
            UltraStatusPanel panel = obj as UltraStatusPanel;

            // A non-panel argument becomes null, and a null not in the collection returns without
            // doing anything.
            this.Remove(panel);
        }

        /// <summary>
        /// Removes the specified panel.
        /// </summary>
        /// <param name="panel">The instance of UltraStatusPanel to remove.</param>
		/// <remarks>
		/// <para class="body">Use the <b>Contains</b> method of the collection to determine whether the panel is contained in the collection
		/// before attempting to remove it.</para>
		/// <para></para>
		/// <para class="body">Alternatively, you can use the <b>IndexOf</b> method of the collection to determine the index of a panel in the collection, 
		/// and then use the <b>RemoveAt</b> method of the collection to remove the panel at that location, if it exists.</para>
		/// </remarks>
		public void Remove(UltraStatusPanel panel)
		{
            // Removing a panel that is not present, null included, does nothing and sends no
            // notification.
            if (!this.Contains(panel))
                return;

			if (panel == null)
			{
				throw new ArgumentException( StringResources.GetString("LE_V2_Exception_20") );
			}

			// unhook the listener
			//
			panel.SubObjectPropChanged -= new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);

			// unhook the panel from the status bar
			//
			panel.UnhookStatusBar();

			// and remove the panel
			//
			base.InternalRemove(panel);

			// Notify that this collection has changed
			//
			this.NotifyPropChange( StatusBarPropertyIds.Panel );
		}

		/// <summary>
		/// Removes an item at a specific index within the collection.
		/// </summary>
		/// <param name="index">The ordinal position of the item in the collection to remove.</param> 
		/// <remarks>
		/// <para class="body">Use the <b>Contains</b> method of the collection to determine whether the panel is contained in the collection
		/// before attempting to remove it.</para>
		/// <para></para>
		/// <para class="body">Alternatively, you can use the method of the collection to determine the index of a panel in the collection, and then use
		/// the <b>RemoveAt</b> method of the collection to remove the panel at that location, if it exists.</para>
		/// </remarks>
		public void RemoveAt(int index)
		{
			// An index outside the range fails in the indexer before the null check is reached.
			UltraStatusPanel panel = this[index];
			
			if ( panel == null )
			{
				throw new ArgumentOutOfRangeException();
			}

			// Unlike Remove, this path only unhooks the change event and does not call
			// UnhookStatusBar on the panel.
			panel.SubObjectPropChanged -= new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);

			base.InternalRemoveAt( index );

			// Notify that this collection has changed
			this.NotifyPropChange( StatusBarPropertyIds.Panel );
		}
		#endregion


		#region	IList Implementation

		#region Insert

		void System.Collections.IList.Insert(int index, object obj)
		{
			// A non-panel object becomes null and AddHelper throws ArgumentNullException.
			this.AddHelper( obj as UltraStatusPanel, true, index );
		}

		#endregion

        #region AddRange

        /// <summary>
        /// Adds the specified panels to the collection
        /// </summary>
        /// <param name="panels">An array of UltraStatusPanel objects to be added to the collection.</param>
        public void AddRange(UltraStatusPanel[] panels)
        {
            if (panels == null)
            {
                throw new ArgumentNullException();
            }

            for (int i = 0; i < panels.Length; i++)
            {
                UltraStatusPanel panel = panels[i];

                // Null and disposed entries are skipped silently; panels already present are not
                // added a second time.
                if (panel != null && !panel.Disposed)
                {
                    this.AddHelper(panel, false);
                }
            }

            // Notify regardless of whether any new items got added or not. If the
            // same items are pasted as they already exist, they won't get added since
            // the keys are same, however it still needs to be notified of the property change.
            //
            this.NotifyPropChange(StatusBarPropertyIds.Panel);
        }

		#endregion

		#region Enumerator

		/// <summary>Returns a PanelsEnumerator for enumerating over the collection.</summary>
        public PanelsEnumerator GetEnumerator()
        {
            // Returns the typed enumerator, so foreach over the collection gives UltraStatusPanel
            // items without a cast.
            return new PanelsEnumerator(this);
        }

		#endregion

		#region Contains

		bool System.Collections.IList.Contains(object panel)
		{
			// Delegates to the base Contains with the object as given; nothing here checks its
			// type.
			return base.Contains( panel );
		}
		#endregion

		#endregion
	}
    #endregion //UltraStatusPanelsCollection

	#region PanelsEnumerator

	/// <summary>
	/// Typesafe enumerator for enumerating a PanelsEnumerator.
	/// </summary>
	public class PanelsEnumerator : DisposableObjectEnumeratorBase
	{
		internal PanelsEnumerator( UltraStatusPanelsCollection panels ) : base( panels )
		{
		}

		/// <summary>
		/// Returns the UltraStatusPanel instance that the enumerator is currently positioned over.
		/// </summary>
		public UltraStatusPanel Current
		{
			get
			{
				// Casts the base enumerator's current item; every item is an UltraStatusPanel
				// because AddHelper only accepts that type.
				return (UltraStatusPanel)((System.Collections.IEnumerator)(this)).Current;
			}
		}
	}

	#endregion PanelsEnumerator

}
