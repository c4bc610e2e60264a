namespace Infragistics.Win.UltraWinDock
{
    #region Using directives
    using System;
    using System.ComponentModel;
    using System.Runtime.Serialization;

    using Infragistics.Shared;
    using Infragistics.Shared.Serialization;
    

    using Infragistics.Win;
    #endregion //Using directives
	
    /// <summary>
    /// Collection containing the 
    /// <see cref="Infragistics.Win.UltraWinDock.DockAreaPane">DockAreaPane</see> objects of an UltraDockManager.
    /// </summary>    
	/// <seealso cref="Infragistics.Win.UltraWinDock.DockAreaPane"/>
	/// <seealso cref="Infragistics.Win.UltraWinDock.UltraDockManager"/>
    [ Serializable, Editor(typeof(Infragistics.Win.UltraWinDock.DockablePanesCollectionEditor), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(PanesCollectionConverter))]
    public class DockAreasCollection : KeyedSubObjectsCollectionBase, ISerializable
    {

        #region Member Variables

        private UltraDockManager manager						= null;

		/// <summary>
		/// Five is the smallest hash capacity used; a larger serialized count raises it, and a
		/// smaller one never lowers it.
		/// </summary>
		private int initialCapacity = 5;
        
        #endregion //Member Variables

        #region Constructor

        internal DockAreasCollection():base()
        {
        }

        /// <summary>
        /// Constructor used when deserializing objects.
        /// </summary>
        /// <param name="info">The serialized data.</param>
        /// <param name="context">The streaming context.</param>
        protected DockAreasCollection(SerializationInfo info, StreamingContext context)
        {
            foreach (SerializationEntry entry in info)
            {
                // Pane entries are recognized by their value type, not their name, because they
                // are stored under their index.
                if (entry.Value is DockAreaPane)
                {
                    DockAreaPane pane = (DockAreaPane)Utils.DeserializeProperty(entry, typeof(DockAreaPane), null);

                    if (pane != null)
                        this.InternalAdd(pane);
                }
                else
                {
                    switch (entry.Name)
                    {
                        case "Count":
                            this.initialCapacity = Math.Max(this.initialCapacity, (int)Utils.DeserializeProperty(entry, typeof(int), this.initialCapacity));
                            break;
                        case "Tag":
                            this.DeserializeTag(entry);
                            break;
                    }
                }
            }
        }

        #endregion //Constructor

        #region Interface Implementations

        /// <summary>
        /// This collection is never read-only- it is visible so it can be edited with multiple selections.
        /// </summary>
        public override bool IsReadOnly
        {
            get{ return false; }
        }
		#endregion //Interface Implementations

		#region Base Class Overrides

		#region Indexer

        /// <summary>
        /// Indexer for the collection.
        /// </summary>
        public DockAreaPane this[ int index ]
        {
            get { return this.GetItem( index ) as DockAreaPane; }
        }
		#endregion //Indexer			

		#region this[ String key ]

        /// <summary>
        /// Retrieve an item from the collection by its key.
        /// </summary>
        public DockAreaPane this[ string key ]
        {
            get { return this.GetItem( key ) as DockAreaPane; }
        }

        #endregion // this[ string key]

        #region InitialCapacity
        /// <summary>
        /// Returns the capacity to use for the hashtable
        /// </summary>
        protected override int InitialCapacity
        {
            get { return this.initialCapacity; }
        }
        #endregion //InitialCapacity

        #endregion //Base Class Overrides

        #region Methods

        #region Add
        /// <summary>
        /// Adds a new DockAreaPane to the DockAreasCollection.
        /// </summary>
        /// <param name="pane">The instance of the DockAreaPane to add.</param>
        /// <returns>The index of the instance after it is added.</returns>
        /// <seealso cref="Add(DockedLocation)"/>
        /// <seealso cref="Add(DockedLocation, string)"/>
        public int Add( DockAreaPane pane )
        {
            int retValue = this.Add( pane, this.Count );

			this.NotifyPropChange( PropertyIds.DockAreaAdded );
			

            return retValue;
        }
        #endregion //Add

        #region Adding mutliple objects at a time

        /// <summary>
        /// Adds one or more DockAreaPanes to the DockAreasCollection.
        /// </summary>
        /// <param name="panes">Array of DockAreaPanes to add to this collection.</param>
        public void AddRange(DockAreaPane[] panes)
        {
            // Each item is added without its own notice, and one range notice is sent at the end.
            foreach ( DockAreaPane item in panes )
                this.Add( item, this.Count );

            this.NotifyPropChange( PropertyIds.DockAreaAddRange );

        }
        #endregion //Adding mutliple objects at a time

		#region Add (DockedLocation)
        /// <summary>
        /// Adds a new DockAreaPane to the collection with a specified docked location.
        /// </summary>
        /// <param name="location">The docked location the DockAreaPane will have.</param>
        /// <returns>The added instance of DockAreaPane.</returns>
        /// <seealso cref="DockedLocation"/>
        public DockAreaPane Add( DockedLocation location ) 
        {
            return this.Add( location, null );
        } 
		#endregion //Add (DockedLocation)

		#region Add (DockedLocation, string)
        /// <summary>
        /// Adds a new DockAreaPane to the collection with a specified docked location.
        /// </summary>
        /// <param name="location">The docked location the DockAreaPane will have.</param>
        /// <param name="key">The key to reference the DockAreaPane.</param>
        /// <returns>The added instance of DockAreaPane.</returns>
        /// <seealso cref="DockedLocation"/>
        public DockAreaPane Add( DockedLocation location, string key )
        {
	        DockAreaPane pane = new DockAreaPane( location, key );
	        this.Add( pane );
	        
	        return pane;
        }
		#endregion //Add (DockedLocation, string)

		#region Clear
        /// <summary>
        /// Clears all the elements in the collection.
        /// </summary>
        public void Clear()
        {
            if ( this.manager != null )
            {
                // Handlers and manager hooks exist only while a manager is attached, so they are
                // undone only in that case.
                foreach (DockAreaPane pane in this)
                {
                    //remove sub object property change notifications from the DockAreaPane and all children.
                    pane.SubObjectPropChanged          -= this.SubObjectPropChangeHandler;
                    this.manager.UnhookFromPane( pane );
                }
            }

            // remove the panes from the items array
            this.InternalClear();

            this.NotifyPropChange( PropertyIds.DockAreaClear );
        }
		
		#endregion //Clear

        #region Insert
        /// <summary>
        /// Inserts a DockAreaPane at a given location.
        /// </summary>
        /// <param name="pane">The DockAreaPane to be added.</param>
        /// <param name="index">The position in the collection where the object will be inserted.</param>
        /// <seealso cref="Add(DockAreaPane)"/>
        public void Insert( DockAreaPane pane, int index )
        {
            this.Add(pane, index);

            this.NotifyPropChange( PropertyIds.DockAreaInsert );
        }
        #endregion //Insert

		#region Remove (string)
		
		/// <summary>
	    /// Removes the pane with the specified key from the collection.
	    /// </summary>
	    /// <param name="key">The key of the object to remove.</param>
		public void Remove( string key )
		{
			DockAreaPane pane = this[key];
			this.Remove( pane );
		}
		#endregion //Remove (string)

		#region Remove

		/// <summary>
	    /// Removes the specified pane from the collection.
	    /// </summary>
	    /// <param name="pane">The object to remove.</param>
		public void Remove( DockAreaPane pane )
		{
            // Removing a pane that is not in the collection, including a key that finds no match,
            // throws instead of being ignored.
            if ( !this.Contains( pane ) )
                throw new ArgumentException( ResourceStringLookup.GetString("LE_V2_Exception_22"));

			if ( this.manager != null )
			{
				// remove notifications
				pane.SubObjectPropChanged -= this.SubObjectPropChangeHandler;

				// remove the item from the manager
				this.manager.UnhookFromPane( pane );
			}

            // remove the panes from the items array
            this.InternalRemove(pane);		
            this.NotifyPropChange( PropertyIds.DockAreaRemove );
		}
		#endregion //Remove
        
        #region RemoveAt
		/// <summary>
		/// Removes an item from the collection.
		/// </summary>
		/// <param name="index">The index within the collection of the object to remove</param>
        public void RemoveAt(int index)
        {
            this.Remove( this[index] );
        }

        #endregion RemoveAt  
		
		#region GetEnumerator

		/// <summary>
		/// Returns an enumator that enumerates all of the items in the collection
		/// </summary>
		/// <returns>Returns an enumerator specific to this collection</returns>
		public DockAreaPaneEnumerator GetEnumerator()
		{
			return new DockAreaPaneEnumerator(this);
		}

		#endregion //GetEnumerator

		#endregion //Methods

        #region Private/Internal Methods
		#region AttachManager
        internal void AttachManager( UltraDockManager mgr )
        {
            // Attaching is allowed once; the same manager is a no-op and a different one throws.
            if ( mgr == this.manager )
                return;

            if ( this.manager != null && this.manager != mgr )
                throw new NotSupportedException( ResourceStringLookup.GetString( "LE_V2_Exception_3" ) );

            this.manager = mgr;

			foreach ( DockAreaPane pane in this )
			{
				// Each existing pane gets its control, its change handler and its manager hooks,
				// the same order Add uses for new panes.
				pane.InitControl( this.manager );
				pane.SubObjectPropChanged += this.SubObjectPropChangeHandler;

				this.manager.HookupToPane( pane );
			}
        }
		#endregion // AttachManager

		#region CreateArray
		
		/// <summary>
		/// Creates an array of the type of object the collection holds
		/// </summary>
		/// <returns>An array of DockAreaPane objects</returns>
		protected override object[] CreateArray()
		{
			return new DockAreaPane[ this.Count ];
		}

		#endregion //CreateArray
		
        #region OnSubObjectPropChanged
		/// <summary>
		/// Notification from a sub object that the property has changed
		/// </summary>
		/// <param name="propChange">An encapsulated object contianing the notification</param>
		protected override void OnSubObjectPropChanged( PropChangeInfo propChange )
		{
			if ( propChange.Source is DockAreaPane )
				this.NotifyPropChange( PropertyIds.DockAreaPane, propChange );
			
		} 
		#endregion //OnSubObjectPropChanged

		#region Add( DockAreaPane pane, int index )
        private int Add( DockAreaPane pane, int index )
        {
			if ( pane == null )
				throw new ArgumentNullException( ResourceStringLookup.GetString("LE_V2_Exception_27") );

            // A pane already in the list is not added twice; its existing index is returned.
            if ( this.Contains( pane ) )
                return this.IndexOf( pane );

            // In design mode, or with no manager, a pane whose internal id matches one already
            // present counts as a duplicate, which guards against double loading.
            if ( this.manager == null || this.manager.IsDesignMode )
            {
                foreach ( DockAreaPane tmpPane in this )
                {
                    if ( pane.InternalIdString == tmpPane.InternalIdString )
                        return this.IndexOf( tmpPane );
                }
            }

			if ( pane.Manager != null && this.manager != null && pane.Manager != this.manager )
				throw new NotSupportedException( ResourceStringLookup.GetString( "LE_V2_Exception_5" ) );

            // Out-of-range indexes are clamped: for example, index 9 with 3 items inserts at 3,
            // and -2 inserts at 0.
            if(index > this.Count)
            {
                index = this.Count;
            }
            else if ( index < 0 )
            {
                index = 0;
            }

            this.InternalInsert(index, pane);

			// Hooks are made only with a manager; AttachManager hooks panes added before a manager
			// exists.
			if ( this.manager != null )
			{
				pane.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				pane.InitControl( this.manager );
				this.manager.HookupToPane( pane );				
			}

			return index;
        }
		#endregion // Add( DockAreaPane pane, int index )
		
		#endregion //Private/Internal Methods        

		#region ISerializable Members

		void ISerializable.GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AssemblyName = "Infragistics.Win.UltraWinDock";

			// Count is written first so deserialization can size the hash table; panes are keyed
			// by their index.
			Utils.SerializeProperty(info, "Count", this.Count);
			for(int i = 0; i < this.Count; i++ )
			{
				Utils.SerializeProperty(info, i.ToString(), this[i]);
			}
			this.SerializeTag(info);
		}

		#endregion
	}
	
    /// <summary>
    /// DockAreasCollection Enumerator.
    /// </summary>
	public class DockAreaPaneEnumerator : DisposableObjectEnumeratorBase
	{
		/// <summary>
		/// Initializes a new instance of the DockAreaPaneEnumerator class
		/// </summary>
		/// <param name="collection">The collection that is being enumerated</param>
		public DockAreaPaneEnumerator( DockAreasCollection collection) : base ( collection )
		{
		}

		#region Current
		/// <summary>
		/// Returns the current item in the enumeration
		/// </summary>
		public DockAreaPane Current
		{
			get{ return (DockAreaPane)base.Current; }
		}
		#endregion //Current
	}
}
