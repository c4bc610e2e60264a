namespace Infragistics.Win.UltraWinListBar
{
	#region Using Directives

	using System;
	using System.Collections;
	using System.ComponentModel;
	using Infragistics.Shared;
    using System.Runtime.Serialization;

	#endregion 

	/// <summary>
	/// A collection of <see cref="Infragistics.Win.UltraWinListBar.Item"/> objects.
	/// </summary>
	[ 
        Serializable(),
		ListBindable( false )
	]
	public class ItemsCollection : KeyedSubObjectsCollectionBase, ISerializable, IList, ICollection, IEnumerable
	{
		#region Private Members

        // We need to keep track of the owning group so we can
        // set it for items that get deserialized.
        //
        Group group = null;

        // Indicates the capacity of the collection.
        //
        private int capacity = 5;

		#endregion //Private Members

		#region Constructor

		/// <summary>
		/// The owning group is kept so items created or deserialized into this collection can be
		/// given it before they are validated.
		/// </summary>
		internal ItemsCollection( Group owningGroup  )
		{
            this.group = owningGroup;
		}

		/// <summary>
		/// Constructor used during deserialization.
		/// </summary>
		/// <param name="info">The serialized data.</param>
		/// <param name="context">The context of the deserialization.</param>
		protected ItemsCollection( System.Runtime.Serialization.SerializationInfo info, 
			System.Runtime.Serialization.StreamingContext context )
		{

			// Serialized entries are walked in stored order; an Item entry is added at once, so
			// items keep the order GetObjectData wrote them in.
			SerializationInfoEnumerator siEnumerator = info.GetEnumerator();

			while (siEnumerator.MoveNext())
			{
				SerializationEntry currentEntry = siEnumerator.Current;

				if (currentEntry.ObjectType == typeof(Item))
				{
					Item item = (Item) currentEntry.Value;
					// The group is set before ValidateItem, so a deserialized item never fails the
					// same-group check. At this point the group field is still null, because this
					// constructor never assigns it; AttachToGroup supplies the real group later.
					item.SetGroup(this.group);
					this.Add(this.ValidateItem(item));
				}
				else
				{
					switch (currentEntry.Name)
					{
						case "Count":
							// The stored count only raises the initial capacity and never lowers
							// it below 5. For example, a stored Count of 12 gives 12, and a stored
							// Count of 3 keeps 5.
							this.capacity = Math.Max(this.capacity, (int) currentEntry.Value);
							break;
						default:
							break;
					}

				}
			}

		}
		#endregion //Constructor

		#region GetObjectData

		void ISerializable.GetObjectData(SerializationInfo info, StreamingContext context)
		{
            // The assembly name is fixed, so deserialization resolves the collection by this name
            // and not by the full name of whichever assembly wrote it.
            info.AssemblyName = "Infragistics.Win.UltraWinListBar"; 

			info.AddValue("Count", this.Count);

			for ( int i = 0; i < this.Count; i++ )
			{
				// Each item is stored under its index as its name, and "Count" is stored as a
				// separate entry. The constructor recognises items by their entry type, not by
				// these names.
				info.AddValue(i.ToString(), this[i] );
			}
		}
		#endregion //GetObjectData
  
        #region AttachToGroup

        /// <summary>
        /// This is called after deserialization to bind the collection and its items to their real
        /// group and to hook up change forwarding. Add has hooked each item already, so the handler
        /// is unhooked first and each item stays hooked once.
        /// </summary>
        internal void AttachToGroup(Group newGroup)
        {
            this.group = newGroup;
            for ( int i = 0; i < this.Count; i ++ )
            {
                this[i].SetGroup(newGroup);

                //Wire event handler to new collection
                this[i].SubObjectPropChanged -= new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);
                this[i].SubObjectPropChanged += new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);
            }
        }

        #endregion //AttachToGroup

		#region ICollection

		#region  IList.this

		object System.Collections.IList.this[int index]
		{
			get
			{
				return this.GetItem( index );
			}
			set
			{
                // The item is validated before the old one is removed, so a rejected value leaves
                // the collection unchanged.
                Item item = this.ValidateItem(value); //make sure Item added has no parent.
                this.RemoveAt( index );
				this.Insert( index, item );
			}
		}

		#endregion //IList.this

        #region IsFixedSize
        /// <summary>
        /// Specifies whether the collection is fixed size.
        /// </summary>
        /// <value>Always false.</value>
        public bool IsFixedSize
        {
            get 
            {
                return false;
            }
        }
        #endregion IsFixedSize

		#region Add( object )

        /// <summary>
        /// Adds the specified Item to the end of the collection.
        /// </summary>
        /// <param name="value">The Item to add.</param>
        /// <returns>The index of the added Item.</returns>
        public int Add( object value )
        {
            return this.Add(this.ValidateItem(value));
        }
		#endregion

		#region IList.Remove

        void System.Collections.IList.Remove( object value )
        {
			this.Remove( this.ValidateItem(value) ); 
        }

        #endregion //IList.Remove

		#region RemoveAt

        /// <summary>
        /// Removes an item at the specified index.
        /// </summary>
        /// <param name="index">The index of the item to remove.</param>
        public void RemoveAt( int index )
        {
            // This goes through Remove so the change handler is unhooked and a change notification
            // is raised.
            this.Remove( this[ index ] );
        }

		#endregion //RemoveAt


		#region ValidateItem

		/// <summary>
		/// Rejects anything that is not an Item. An item with no group is adopted into this
		/// collection's group. An item that belongs to another group throws instead of being moved.
		/// </summary>
		private Item ValidateItem (object value)
		{
			Item item = value as Item;

			if (item == null)
				throw new ArgumentException(LocalizedStrings.GetString("LE_ArgumentException_3"));

			else
			{
				if (item.Group == null)					
                    item.SetGroup(this.group);					
                else if (item.Group != this.group)
                    throw new ArgumentException(LocalizedStrings.GetString("LE_ArgumentException_4"));
            }

			return item;
		}
		#endregion //ValidateItem

		#region IList.Insert

		void System.Collections.IList.Insert( int index, object value )
        {
			this.Insert( index, this.ValidateItem(value) ); 
		}

		#endregion //IList.Insert

		#region this[ int ]

		/// <summary>
		/// Indexer accessor that references an item in the collection with a
		/// specific index.
		/// </summary>
        public Item this[ int index ]
		{
			get
			{
				return (Item)this.GetItem( index );
			}
			set
			{
                Item item = this.ValidateItem(value); //make sure Item added has no parent.
                this.RemoveAt( index );
                this.Insert( index, item );
			}

		}

		#endregion //this[ int ]

		#region this[ string ]

		/// <summary>
		/// Indexer accessor that references an item in the collection with by key.
		/// </summary>
        public Item this[ string  key ]
		{
			get
			{
				return (Item)this.GetItem( key );
			}
		}

		#endregion //this[ string ]

		#region ToString
		/// <summary>
		/// Returns a string representation of the object.
		/// </summary>
		/// <returns>A string containing "".</returns>
		public override string ToString()
		{
			return "";
		}
		#endregion //ToString

		#endregion //ICollection

		#region Base class overrides

		#region Capacity

		/// <summary>
		/// The initial capacity of the collection.
		/// </summary>
		protected override int  InitialCapacity 
		{
			get
			{
				return this.capacity;
			}
		}

		#endregion //Capacity	

		#region CreateNewItem methods

		/// <summary>
        /// Creates a new item with key of an empty "" and text.
        /// </summary>
        /// <returns>An Item object.</returns>
        /// <remarks>
        /// <p class="body">A new Item is created and added to the end of the collection.  An
        /// empty "" key is passed to the new item and the text is set to default
        /// text.</p>
        /// </remarks>
        public Item Add()
		{
			return this.Add( "", "" );
		}
		/// <summary>
        /// Creates a new item with key only.
        /// </summary>
        /// <param name="key">A unique identifier for this item.</param>
        /// <returns>An Item object.</returns>
        /// <remarks>
        /// <p class="body">A new Item is created and added to the end of the collection.  The
        /// specified key is passed to the new item.  The text is set to a default
        /// text.</p>
        /// </remarks>
        public Item Add( string key )
		{
			return this.Add( key, "" );
		}
		/// <summary>
        /// Creates a new item with key and text specified.
        /// </summary>
        /// <param name="key">A unique identifier for this item.</param>
        /// <param name="text">Text string to be used within this item.</param>
        /// <returns>An Item object.</returns>
        /// <remarks>
        /// <p class="body">A new Item is created and added to the end of the collection.  The
        /// specified key and text is passed to the new item.</p>
        /// </remarks>
        public Item Add( string key, string text )
		{
			Item item;
            // An empty key skips the uniqueness check, so any number of items may have no key. A
            // null key is not empty, so it reaches the check.
            if (key != "")
            {
              this.ValidateKeyDoesNotExist( key );
            
              item = new Item(this.group,  key );
            }
            else
            {
                item = new Item(this.group);
            }

			// Empty text is left unset so the item keeps its own default text.
			if ( ""  != text )
			{
				item.Text = text;
			}

			this.Add( item );

			return item;
		}

		private int Add( Item item )
		{
			// The handler is attached before the item is added, so that item's changes are
			// forwarded as collection changes. Remove and Clear unhook it again.
			item.SubObjectPropChanged += new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);

			int index = this.InternalAdd( item );

			this.NotifyPropChange( PropertyIds.Items );

			return index;
		}
		/// <summary>
        /// Creates a new item with key of an empty "" and text.
        /// </summary>
        /// <returns>An Item object.</returns>
        /// <remarks>
        /// <p class="body">A new Item is created and added to the index as specified.  An
        /// empty "" key is passed to the new item and the text is set to default
        /// text.</p>
        /// </remarks>
		/// <param name="index">The index to add the new Item.</param>
        public Item Insert(int index)
        {
            return this.Insert(index, "", "");
        }
		/// <summary>
        /// Creates a new item with key only.
        /// </summary>
		/// <param name="index">The index to add the new Item.</param>
		/// <param name="key">A unique identifier for this item.</param>
        /// <returns>An Item object.</returns>
        /// <remarks>
        /// <p class="body">A new Item is created and added at the specified index.  The
        /// specified key is passed to the new item.  The text is set to a default
        /// text.</p>
        /// </remarks>
        public Item Insert(int index, string key)
        {
            return this.Insert(index, key, "");
        }
		/// <summary>
        /// Creates a new item with key and text specified.
        /// </summary>
		/// <param name="index">The index to add the new Item.</param>
		/// <param name="key">A unique identifier for this item.</param>
		/// <param name="text">Text string to be used within this item.</param>
        /// <returns>An Item object.</returns>
        /// <remarks>
        /// <p class="body">A new Item is created and added at the specified index.  The
        /// specified key and text is passed to the new item.</p>
        /// </remarks>
        public Item Insert(int index, string key, string text)
        {
            Item item;
            // This follows the same key and text rules as Add(key, text), except that the item is
            // placed at the given index.
            if (key != "")
            {
                this.ValidateKeyDoesNotExist(key);

                item = new Item(this.group, key);
            }
            else
            {
                item = new Item(this.group);
            }

            if ("" != text)
            {
                item.Text = text;
            }

            this.Insert(index, item);

            return item;
        }

        private void Insert( int index, Item item )
		{
			item.SubObjectPropChanged += new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);

			this.InternalInsert( index, item );

			this.NotifyPropChange( PropertyIds.Items );
		}

		#endregion //CreateNewItem methods

        #region Clear

        /// <summary>
        /// Remove all items of the collection.  
        /// </summary>
        /// <remarks>
        /// <p class="body">This method will remove all items from the collection.  The count of the
        /// collection will be reset to 0.</p>
        /// </remarks>
        public void Clear()
        {
			// Handlers are unhooked from every item before the internal list is cleared, because
			// once it is cleared the items can no longer be reached by index.
			for ( int index = 0; index < this.Count; index ++ )
			{
				this[ index ].SubObjectPropChanged -= new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);
			}

            this.InternalClear();

			this.NotifyPropChange( PropertyIds.Items );
        }

        #endregion //Clear

		// Prop change events of the child objects are raised as prop change
		// events of the collection too, so that changes to the child objects
		// get reflected.
		//
		#region OnSubObjectPropChanged

		/// <summary>
		/// Called when a prop on a sub object has changed.
		/// </summary>
		/// <param name="propChangeInfo">Information about the change.</param>
		protected override void OnSubObjectPropChanged( PropChangeInfo propChangeInfo )
		{
			// A change to a child item is raised as an Items change that carries the original
			// change info, so listeners see the detail.
			this.NotifyPropChange( PropertyIds.Items, propChangeInfo );
		}

		#endregion // OnSubObjectPropChanged

		#region Remove
		/// <summary>
		/// Removes an item from the collection.
		/// </summary>
		/// <param name="value">The <see cref="Infragistics.Win.UltraWinListBar.Item"/> to remove from the collection.</param>
		public void Remove( Item value )
		{
			// Value must not be null, because it is dereferenced before the base removal.
			value.SubObjectPropChanged -= new SubObjectPropChangeEventHandler(this.SubObjectPropChangeHandler);

			this.InternalRemove( value );

			this.NotifyPropChange( PropertyIds.Items );

		}

		#endregion //Remove		

		#region GetEnumerator

		/// <summary>
		/// Returns an enumerator that can be used to iterate through the collection.
		/// </summary>
		/// <returns>The ItemEnumerator enumerator to be used to 'walk' the collection.</returns>
		public ItemEnumerator GetEnumerator() 
		{
            return new ItemEnumerator(this); 
		}

		#endregion //GetEnumerator

		#region IsReadOnly

		/// <summary>
		/// Indicates whether the collection is read-only.
		/// </summary>
		public override bool IsReadOnly 
		{
			get 
			{
                return false;
			}
		}

		#endregion //IsReadOnly

		#region Contains

        /// <summary>
        /// Determines whether the specified Item is in the collection.
        /// </summary>
        /// <param name="value">The Item to locate in the collection.</param>
        /// <returns>True if specified Item is in the collection, false otherwise</returns>
		bool System.Collections.IList.Contains(object value)
		{
			return base.Contains(value);
		}

		#endregion //Contains

		#endregion //Base class overrides
	}

	/// <summary>
	/// Enumerator used to iterate through an ItemsCollection. 
	/// </summary>
	public class ItemEnumerator : DisposableObjectEnumeratorBase
	{
		// no public constructor - consumers are not allowed to 'newup' this object
		// without having an existing collection.
		internal ItemEnumerator( ItemsCollection items ) : base( items ) { }

		/// <summary>
		/// Returns an Item object.
		/// </summary>
        public Item Current 
        {
            get 
            {
                // Casting to IEnumerator reaches the base Current, so this typed property does not
                // call itself.
                return (Item)((System.Collections.IEnumerator)this).Current;
            }
		}
    }
}
