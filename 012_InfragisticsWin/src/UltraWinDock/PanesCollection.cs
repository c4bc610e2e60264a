using System;
using System.Reflection;
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Runtime.Serialization;

using Infragistics.Shared;
using Infragistics.Shared.Serialization;

namespace Infragistics.Win.UltraWinDock
{
    // Summary:
    //     TypeConverter for UltraDockablePaneCollection
    public class PanesCollectionConverter : TypeConverter
    {
        // Summary:
        //     Constructor
        public PanesCollectionConverter()
        {
        }

        // Summary:
        //     Always return true
        public override bool GetPropertiesSupported(
            ITypeDescriptorContext context
            )
        {
            return true;
        }

        // Summary:
        //     Supply the Properties for the collection
        public override PropertyDescriptorCollection GetProperties(
            ITypeDescriptorContext context, 
            object value, 
            Attribute[] attributes
            )
        {
            // Null is returned for a missing or empty collection, so the grid shows no child rows.
            PropertyDescriptorCollection properties = null;

            SubObjectsCollectionBase collection = value as SubObjectsCollectionBase;

            if (collection != null && 
                collection.Count > 0)
            {
                // A slot stays null when its item is not a DockablePaneBase.
                PropertyDescriptor[] propsArray = new PropertyDescriptor[(uint)collection.Count];

                for(int i=0; i<collection.Count; ++i)
                {
                    DockablePaneBase pane = collection.GetItem(i) as DockablePaneBase;

                    if( null != pane )
                    {
                        // The index suffix keeps names unique when panes share a type, e.g.
                        // "DockableControlPane[0]" and "DockableControlPane[1]".
                        string sName = pane.GetType().Name + 
                            string.Format("[{0}]", i); 

                        propsArray[i] = new DockablePanePropertyDescriptor(pane, sName);
                    }
                }

                properties = new PropertyDescriptorCollection(propsArray);
            }

            return properties;
        }

    }

    // Summary:
    //     PropertyDescriptor class for UltraDockablePane's.
    public class DockablePanePropertyDescriptor : PropertyDescriptor 
    {
        // Summary:
        //      PropertyDescriptor Constructor
        public DockablePanePropertyDescriptor(
            DockablePaneBase pane,
            string name
            ) : base(name, null)
        {
            m_oDockablePane = pane;
            m_sName = name;
            // pane must not be null; GetType is called on it here.
            m_type = pane.GetType();
        }


        // Summary:
        //      Returns the Category for the descriptor - simply the Type name
        public override string Category
        {
            get{return m_type.Name;}
        }

        // Summary:
        //      Returns the type of object that is associated with the descriptor
        public override System.Type ComponentType
        {
            get{return m_type;}
        }
        
        // Summary:
        //      Returns whether the descriptor is readonly - always true for this class
        public override bool IsReadOnly{ get{ return true; } }

        // Summary:
        //      Returns the Type of the object
        public override System.Type PropertyType{ get{ return m_type; } }

        // Summary:
        //      Allow the designer to reset the value
        public override bool CanResetValue(object component) 
        {
            return true;
        }

        // Summary:
        //      Returns the value of the pane
        public override object GetValue(object component)
        {
            // The component argument is ignored; the descriptor always yields the pane it was
            // built for.
            return m_oDockablePane;
        }

        // Summary:
        //      Resets the pane value
        public override void ResetValue(object component)
        {
            // Resetting acts on the pane itself, since the descriptor is read-only and cannot
            // replace it.
            m_oDockablePane.Reset();
        }

        // Summary:
        //      This class is read-only - so nothing sets the value
        public override void SetValue(object component, object value)
        {
        }

        // Summary:
        //      Returns whether or not a call to Serialize should be made.
        public override bool ShouldSerializeValue(object component)
        {
            return m_oDockablePane.ShouldSerialize();
        }

        // Summary:
        //      Pane
        private DockablePaneBase    m_oDockablePane = null;

        // Summary:
        //      Name
        private string              m_sName;

        // Summary:
        //      Type
        private System.Type         m_type;
    }

    // Summary:
        //      Declare an Editor to hook into the UI and allow run-time population of the collection.
        [EditorAttribute(typeof(DockablePanesCollectionEditor), typeof(UITypeEditor))]
        [TypeConverterAttribute(typeof(PanesCollectionConverter))]

    // Summary: 
    //      A Collection containing UltraDockablePanes's
    [Serializable()]
    public class DockablePanesCollection : KeyedSubObjectsCollectionBase, ISerializable
    {

        #region Private Vars

        private UltraDockManager m_dockManager = null;
        /// <summary>
        /// The capacity starts at 5 and deserialization only ever raises it.
        /// </summary>
        private int m_initialCapacity = 5;
        private DockableGroupPane m_oGroup = null;

        #endregion Private Vars

        #region Constructor

        // Summary:
        //      Constructor
        internal DockablePanesCollection (DockableGroupPane pane)
        {
            // Every collection must have an owning group; AddInternal and Remove rely on m_oGroup
            // being set.
            if (pane == null)
            {
                //NLS String
                throw new ArgumentNullException(Shared.ResourceStringLookup.GetString("LE_V2_Exception_21"));
            }

            m_oGroup = pane;
        }
        #endregion Constructor

        #region Serialization
        /// <summary>
        /// Entries are handled in stream order; each pane is added as it is met, so the saved order
        /// of panes is kept.
        /// </summary>
        protected DockablePanesCollection(SerializationInfo info, StreamingContext context) : base()
        {
            // Deserialize in the same order that we serialize
            SerializationEntry serEntry;
            string propName;
            SerializationInfoEnumerator serInfoEnum = info.GetEnumerator();
                
            while (serInfoEnum.MoveNext() )
            {
                serEntry = serInfoEnum.Current;

                // Values are matched by type, so pane entries, named by their index, are found
                // without reading the names.
                if (serEntry.Value is DockablePaneBase) 
                {
                    DockablePaneBase pane = 
                        (DockablePaneBase) Utils.DeserializeProperty(serEntry, typeof(DockablePaneBase), null);

                    if (pane != null)
                    {
                        // Panes are added with InternalAdd, which skips the parent checks, group
                        // notification and change events that AddInternal performs.
                        InternalAdd( pane );
                    }
                }
                else
                {
                    // Determine what the object is
                    switch (propName = serEntry.Name)
                    {
                        case ("Count"):
                        {
                            // make sure we are never smaller than the default capacity
                            m_initialCapacity = Math.Max (m_initialCapacity, (int) Utils.
                                DeserializeProperty(serEntry, typeof(int), m_initialCapacity) );
                        
                            break;
                        }

                        case ("Tag"):
                        {
                            base.DeserializeTag(serEntry);
                            break;
                        }
                    }
                }
            }
        }
        #endregion

        #region Properties

        public override bool IsReadOnly { get { return false; } }

		// Summary:
		//      Gets a DockablePane based on an index in the Collection.
        public DockablePaneBase this[int index]
        {
            get{ return this.GetItem(index) as DockablePaneBase;}
        }

        // Summary:
        //      Gets a DockablePane based on its key.
        public DockablePaneBase this[string key]
        {
            get
            {
                return GetItem(key) as DockablePaneBase;
            }
        }

		// Summary:
		//      Gets a reference to the group this collection is assoociated with.
        public DockableGroupPane Group
        {
            get{ return m_oGroup; }
        }
        #endregion

        #region Hidden Methods

        // Summary:
        //      Set the initial capacity for this collection.  This determines
        //      the starting size of the collection and is grown dynamically as
        //      needed.  Adjusting this property for collections that will grow
        //      large in size (> 8) may improve performance but it must be set before
        //      the collection is filled.  This initial value is never adjusted after
        //      the collection has been populated.
        //      NOTE: This is an internal property that is not exposed to the user.
        protected override int InitialCapacity
        {
            get{ return m_initialCapacity; }
        }

        #endregion

        #region Methods

        // Summary:
        //      Add a pane to the collection at the end of the list.  Once
        //      added the collection becomes read-only and AllowAdd returns
        //      false.
        public int Add(DockablePaneBase pane)
        {
            // The index returned may be lower than Count when the pane was already present, since
            // AddInternal then returns its existing index.
            int nNewIndex = AddInternal(pane, this.Count);

            NotifyPropChange(PropertyIds.PaneAdded);        

            return nNewIndex;
        }
        
        // Summary:
        //      Add a range of panes to the collection.  Once
        //      added the collection becomes read-only and AllowAdd returns
        //      false.
        public void AddRange(DockablePaneBase[]  panes)
        {
            // Panes are added one by one, so an invalid pane throws after earlier panes were
            // already added, and no PaneAddRange notification is sent. A null array throws on
            // enumeration.
            foreach(DockablePaneBase pane in panes) AddInternal(pane, this.Count);

            NotifyPropChange(PropertyIds.PaneAddRange);        
        }

        // Summary:
        //      Clear out all DockablePanes
        public void Clear()
        {
            // Without a manager there are no handlers to detach, but the group is still told
            // about each removal.
            if (m_dockManager != null || m_oGroup != null)
            {
                DockablePaneBase pane;
                DockablePaneBaseEnumerator enumerator = this.GetEnumerator();

                while(enumerator.MoveNext())
                {
                    pane = enumerator.Current;

                    // Remove the event handler.
                    pane.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                    m_oGroup.ItemRemoved (pane);

                    if (m_dockManager != null) 
                    {
                        m_dockManager.OnPaneRemoved(pane);
                    }
            
                }
            }
            // Let the base do the clearing
            this.InternalClear();
            NotifyPropChange(PropertyIds.PaneClear);
        }

        // Summary:
        //      Insert a DockablePane at the specified index
        public void Insert(DockablePaneBase pane, int index)
        {
            this.AddInternal(pane, index);
            NotifyPropChange(PropertyIds.PaneInsert);
        }

        // Summary:
        //      Remove a DockablePane by its key value
        public void Remove(string key)
        {
            // The key lookup yields null for an unknown key, which Contains then rejects with
            // ArgumentException.
            this.Remove (this[key]);
        }

        // Summary:
        //      Remove the specified DockablePane
        public void Remove(DockablePaneBase pane)
        {
            if (!this.Contains(pane))
            {
                //NLS String
                throw new ArgumentException(Shared.ResourceStringLookup.GetString("LE_V2_Exception_22"));
            }

            // First remove the event handler.
            if (m_dockManager != null) 
            {
                pane.SubObjectPropChanged -= this.SubObjectPropChangeHandler; 
                m_dockManager.OnPaneRemoved(pane);
            }

            // The group is told before the item leaves the collection, while the pane is still a
            // member.
            m_oGroup.ItemRemoved (pane);

            // Remove the item from the collection.
            this.InternalRemove(pane);
            NotifyPropChange(PropertyIds.PaneRemove);
        }

        // Summary:
        //      Remove a DockablePane by its index in the collection (from 0 -&gt; Count-1)
        public void RemoveAt(int index)
        {
            this.Remove(this[index]);
        }
        
        // Summary:
        //      Gets the number of visible docked panes in the collection
        // <returns>
        //      Count of visible panes.
        public int GetVisibleCount()
        {
            int count = 0;

            // Loop through all the panes to count the visible ones.
            DockablePaneBase pane;
            DockablePaneBaseEnumerator enumerator = this.GetEnumerator();

            while(enumerator.MoveNext())
            {
                pane = enumerator.Current;

                // Hidden panes are skipped, so the count can be below Count; an empty collection
                // gives 0.
                if (pane.IsVisible)
                    count++;
            }

            return count;
        }

        // Summary:
        //      Gets the total number of unpinned docked panes in the collection
        // <returns>
        //      Count of unpinned panes.
        public int GetUnpinnedCount()
        {
            int count = 0;

            // Loop through all the panes to count the unpinned ones.
            DockablePaneBase pane;
            DockablePaneBaseEnumerator enumerator = this.GetEnumerator();

            while(enumerator.MoveNext())
            {
                pane = enumerator.Current;

                if (pane.IsUnpinned)
                    count++;
            }

            return count;
        }

        /// <summary>
        /// Returns an enumerator that can iterate through the collection.
        /// </summary>
        /// <returns>An enumerator that can iterate through all elements in the collection.</returns>
        public new DockablePaneBaseEnumerator GetEnumerator()
        {
            return new DockablePaneBaseEnumerator(this);
        }

		// Summary:
		//      Gets the position of the pane in the collection.  If IsVisible is false then 
		//      -1 is returned.
        public int GetVisiblePosition(DockablePaneBase pane)
        {
            // The result counts only visible panes ahead of the given one, so it is an index among
            // visible panes, not into the collection. It is -1 when the pane is hidden or absent.
            int count = 0;

            // Loop through all the panes to count the visible ones.
            DockablePaneBase tmpPane;
            DockablePaneBaseEnumerator enumerator = this.GetEnumerator();
            while(enumerator.MoveNext())
            {
				tmpPane = enumerator.Current;
				if (tmpPane.IsVisible)
				{
					if (tmpPane == pane)
					{
						return count;
					}
                    count++;
				}
            }

            return -1;
        }
        #endregion

        #region Internal
        internal void AttachToManager(UltraDockManager dockManager, DockableGroupPane parentGroup)
        {
            // Re-attaching to the same manager does nothing, so it can be called repeatedly. A
            // collection can never move to a different manager; that throws.
            if (dockManager == m_dockManager) return;

            if (m_dockManager != null)
            {
                //NLS String
                throw new NotSupportedException(Shared.ResourceStringLookup.GetString("LE_V2_Exception_3"));
            }

            m_dockManager = dockManager;
            m_oGroup = parentGroup;

            DockablePaneBase pane;
            DockablePaneBaseEnumerator enumerator = this.GetEnumerator();

            // Set the floating or docked parent depending on the group's state
            while(enumerator.MoveNext())
            {
                pane = enumerator.Current;
                // The group's docked state decides which parent link each pane gets.
                if (m_oGroup.DockedState == DockedState.Floating)
                {
                    pane.SetFloatingParent(m_oGroup); 
                }
                else
                {
                    pane.SetDockedParent(m_oGroup); 
                }

                // Add the event handler for the property change.
                pane.SubObjectPropChanged += this.SubObjectPropChangeHandler;

                // Init the contained pane.
                pane.InitControl(m_dockManager);

            }
        }
        #endregion

		#region Supporting Methods
        // Summary:
        //      Create and return a DockablePaneBase array with the type based on
        //      the item type set for this collection.
        protected override object [] CreateArray()
        {
            return (new DockablePaneBase[this.Count]);
        }

        // Summary:
        //      Bubble property changes captured in the SubObjectPropChangeHandler
        protected override void OnSubObjectPropChanged(PropChangeInfo propChange)
        {
            if (propChange.Source is DockablePaneBase)
            {
                NotifyPropChange(PropertyIds.DockablePaneBase, propChange);
            }

            base.OnSubObjectPropChanged (propChange);
        }

		// Summary:
		//      Add a pane to the collection at the specified index.  Once added the 
		//      collection becomes read-only and AllowAdd returns false.
        private int AddInternal(DockablePaneBase pane, int index)
        {
            // The checks run in this order: null, DockAreaPane, already contained, another
            // manager, already parented, refused by the group.
            if (pane == null)
            {
                //NLS String
                throw new ArgumentNullException(Shared.ResourceStringLookup.GetString("LE_V2_Exception_23"));
            }
            
            if (pane is DockAreaPane)
            {
                //NLS String
                throw new NotSupportedException(Shared.ResourceStringLookup.GetString("LE_V2_Exception_24"));
            }
            else if (this.Contains(pane)) return this.IndexOf(pane);

			// make sure it isn't already parented
            if (pane.Manager != null && m_dockManager != null && pane.Manager != m_dockManager)
            {
                //NLS String
                throw new NotSupportedException(Shared.ResourceStringLookup.GetString("LE_V2_Exception_5"));
            }
            else if (pane.Parent != null)
            {
                //NLS String
                throw new NotSupportedException(Shared.ResourceStringLookup.GetString("LE_V2_Exception_25")); 
            }
            else if (!m_oGroup.CanParent(pane))
            {
                //NLS String
                throw new NotSupportedException(string.Format(Shared.ResourceStringLookup.GetString("LE_V2_Exception_26"),pane,this.m_oGroup));
            }
            
            // Normalize the index.
            if (index > (int) this.Count) index = (int) this.Count;
            else if (index < 0) index = 0;

            // Add the pane to the collection.
            base.InternalInsert ( index, pane );
            // The group learns of the pane only after it is in the list.
            m_oGroup.ItemAdded(pane);

            // Before attachment panes get no handler or InitControl; AttachToManager supplies both
            // later.
            if (m_dockManager != null)
            {
                // Add the event handler for the property change.
                pane.SubObjectPropChanged += this.SubObjectPropChangeHandler;

                // Init the contained pane.
                pane.InitControl(m_dockManager);
                m_dockManager.OnPaneAdded(pane);
            }

            return index;
        }
        #endregion Supporting Methods

        #region ISerializable Members

        void ISerializable.GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // The assembly name is set so the stream names that assembly when it is read back.
            info.AssemblyName = "Infragistics.Win.UltraWinDock";

            // Serialize the number of Dockable Panes
            Utils.SerializeProperty(info, "Count", this.Count);

            for(int i=0; i<this.Count; ++i)
            {
                // Panes are written under their index as the name; the reading constructor relies
                // on value type, not names, to find them.
                Utils.SerializeProperty( info, i.ToString(), this[i]);
            }

            base.SerializeTag(info);
        }
        #endregion
    }

    // Summary:
    //      Type safe collection enumerator for the DockablePanesCollection class.  
    //      This enumerator uses the index based accessor for performance.
    public class DockablePaneBaseEnumerator : DisposableObjectEnumeratorBase
    {
        // Summary:
        //      Constructor.
        public DockablePaneBaseEnumerator( DockablePanesCollection collection ) : base( collection )
        {
        }

        // Summary:
        //      The current item in the collection.
        public DockablePaneBase Current
        {
            // The untyped Current is cast to DockablePaneBase, so a non-pane item would throw
            // InvalidCastException.
            get{ return (DockablePaneBase)( (System.Collections.IEnumerator)this ).Current; }
        }
    }

    // Summary:
    //      Declare an Editor to hook into the UI and allow run-time population of the collection.
	[DesignTimeVisible(true)]
	public class DockablePanesCollectionEditor : UITypeEditor
	{
		/// <summary>
		/// The None edit style shows no editor button or drop-down in the property grid.
		/// </summary>
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)			{ return UITypeEditorEditStyle.None; }
	}
}
