/*
 * Keeps the objects added to a chart, both galleries and extensions. They sit in one master list
 * plus one list per extension interface (paint, mouse, keyboard, data), so InvokeExtensionMethod
 * can use reflection to dispatch only to the objects that implement the requested interface.
 * galleryMap, filled by MapGalleryIndex, maps gallery numbers to gallery objects and offsets.
 * Registering a gallery whose type is already present replaces the old one in place and repoints
 * its map entries. IPersistable stores the master list as Count plus ItemN entries, and loading
 * re-registers each item.
 */
namespace SysaVo.ChartFX
{
	using System;
	using System.Collections;
	using System.Reflection;
	using System.Globalization;
	using System.ComponentModel;

	using SysaVo.ChartFX.Base;
	using SysaVo.ChartFX.Extensions;

	public sealed class ExtensionManager : IPersistable, IEnumerable
	{
		/// <summary>
		/// Slot order in hash follows this array. The Object slot matches every object and serves
		/// as the master list, while the other slots hold only objects implementing that interface.
		/// ViewMode values cast to int index into both arrays.
		/// </summary>
		private static Type[] mapToType = new Type[]{ typeof(Object), typeof(IPaintX), typeof(IMouseX), typeof(IKeyboardX), typeof(IDataX) };
		private ArrayList[] hash;
		private Chart ownerChart;
		private Hashtable galleryMap;

		public ExtensionManager()
		{
			// Slot 0 is created here and is only ever emptied, never set to null, so list is
			// always usable. Interface slots stay null until an extension of that interface is
			// registered.
			hash = new ArrayList[mapToType.Length];
			hash[0] = new ArrayList();
			galleryMap = null;
		}

		internal ExtensionManager( Chart chart ) : this()
		{
			ownerChart = chart;
		}

		IEnumerator IEnumerable.GetEnumerator()
		{
			return list.GetEnumerator();
		}

		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public int Count
		{
			get { return list.Count; }
		}
		
		public void Add( Object obj )
		{
			// With the public constructor ownerChart is null, so the added object is registered
			// but attached to no container.
			RegisterExtension( ownerChart, obj );
		}

		internal int AddExtension( Object obj )
		{
			return RegisterExtension( ownerChart, obj );
		}

		public void Remove( Object obj )
		{
			// Because the Object slot matches everything, the object also leaves the master list.
			// An object that is not present is ignored by ArrayList.Remove.
			int n = 0;
			foreach ( Type type in mapToType )
			{
				if ( type.IsInstanceOfType( obj ) && hash[n] != null )
					hash[n].Remove( obj );
				n++;
			}
			IExtensionX ex = obj as IExtensionX;
			if ( ex != null )
				ex.Attach( null );
		}

		public Object this[int n]
		{
			get
			{
				ArrayList ar = list;
				// Indexes the master list. An n past the end yields null, while a negative n makes
				// ArrayList throw.
				if ( n < ar.Count )
					return ar[n];
				else
					return null;
			}
		}

		public void Clear()
		{
			ClearAll( true );
		}

		internal void ClearAll( bool bGlGalleries )
		{
			// With bGlGalleries true, every extension is first attached to null.
			// AttachToChart(null) keeps ownerChart.
			if ( bGlGalleries )
				AttachToChart( null );
			// Interface slots go back to null so a later registration recreates them.
			for ( int i = 1; i < hash.Length; i++ )
				if ( hash[i] != null )
				{
					hash[i].Clear();
					hash[i] = null;
				}
			hash[0].Clear();
		}

		private ArrayList list
		{
			get { return hash[0]; }
		}

		internal IGalleryType GetGalleryType( int n, out int nOffset )
		{
			nOffset = 0;
			if ( galleryMap != null )
			{
				// Keys are gallery numbers set by MapGalleryIndex. A missing key yields null with
				// nOffset 0.
				GalleryEntry Entry = (GalleryEntry)galleryMap[n];
				if ( Entry != null )
				{
					nOffset = Entry.GalleryIndex;
					return Entry.Gallery;
				}
			}
			return null;
		}

		internal int FindGalleryIndex( IGalleryType pGallery, out int nOffset )
		{
			nOffset = 0;
			if ( galleryMap != null )
			{
				// Linear scan comparing gallery references. It returns the key of the first match
				// in Hashtable enumeration order.
				IDictionaryEnumerator en = galleryMap.GetEnumerator();
				while ( en.MoveNext() )
				{
					DictionaryEntry entry = (DictionaryEntry)en.Current;
					GalleryEntry Entry = (GalleryEntry)entry.Value;
					if ( Entry.Gallery == pGallery )
					{
						nOffset = Entry.GalleryIndex;
						return (int)entry.Key;
					}
				}
			}
			return 29485;	// Gallery not found
		}

		internal int RegisterExtension( IContainerX container, Object obj )
		{
			IGalleryType pGallery = obj as IGalleryType;
			IExtensionX pExtension = obj as IExtensionX;

			if ( pGallery != null )
			{
				// A gallery of the same runtime type replaces the old instance at the same
				// master-list position, so indexes seen through this[n] do not shift.
				for ( int i = 0; i < hash[0].Count; i++ )
				{
					Object o = hash[0][i];
					if ( o.GetType() == obj.GetType() )
					{
						hash[0][i] = obj;
						int nOffset;
						int nGallery = FindGalleryIndex( o as IGalleryType, out nOffset );
						// Map entries nGallery through nGallery + rows - 1 are repointed to the
						// new gallery. For example, nGallery 5 with 3 rows updates keys 5, 6 and
						// 7.
						int rows = (int)pGallery.GetAttr( 0, GalleryAttribute.Rows, 0, null );
						for ( int j = 0; j < rows; j++ )
						{
							GalleryEntry Entry = (GalleryEntry)galleryMap[nGallery + j];
							Entry.Gallery = pGallery;
						}
						// Remove detaches the old object. Slot 0 already holds the new one at
						// position i, so the loop starts at k = 1 and adds it only to the
						// interface lists.
						if ( pExtension != null && o != obj )
						{
							Remove( o );
							ChartToolHelper.InitCommandUI();
							for ( int k = 1; k < mapToType.Length; k++ )
							{
								if ( mapToType[k].IsInstanceOfType( pExtension ) )
								{
									if ( hash[k] == null )
										hash[k] = new ArrayList();
									hash[k].Add( pExtension );
								}
							}
							if ( container != null )
								pExtension.Attach( container );
						}
						if ( ownerChart != null )
							DrawHelpers.SetDisplayInfoRecursive( obj, ownerChart.m_rDisplay );
						// A replacement returns the existing gallery number, while a new
						// registration returns 0.
						return nGallery;
					}
				}
				// A gallery that is also an extension enters the master list through the Object
				// slot in the branch below, so it is skipped here to avoid a duplicate.
				if ( pExtension == null )
					hash[0].Add( pGallery );
				if ( ownerChart != null )
					ChartToolHelper.AddGalleryCommands( ownerChart, pGallery );
			}
			if ( pExtension != null )
			{
				ChartToolHelper.InitCommandUI();
				int n = 0;
				foreach ( Type type in mapToType )
				{
					if ( type.IsInstanceOfType( pExtension ) )
					{
						if ( hash[n] == null )
							hash[n] = new ArrayList();
						hash[n].Add( pExtension );
					}
					n++;
				}
				// A null container, as passed when loading, leaves the extension unattached until
				// AttachToChart.
				if ( container != null )
					pExtension.Attach( container );
			}
			if ( ownerChart != null )
				DrawHelpers.SetDisplayInfoRecursive( obj, ownerChart.m_rDisplay );
			return 0;
		}

		internal void MapGalleryIndex( int nGallery, IGalleryType gt, int nOffset )
		{
			if ( galleryMap == null )
				galleryMap = new Hashtable();
			// Overwrites any entry already stored under that gallery number.
			galleryMap[nGallery] = new GalleryEntry( gt, nOffset );
		}

		internal bool InvokeExtensionMethod( ViewMode extmapIndex, Enum methodEnum, params Object[] parameters )
		{
			int n = (int)extmapIndex;
			// A null slot means no extension of that interface has been registered, so the call
			// reports false.
			if ( hash[n] == null )
				return false;
			// The enum member's name is looked up as a public method on the slot's interface type
			// and invoked on each object in registration order. The method must return bool, and
			// the first true ends the loop.
			String methodName = methodEnum.ToString( ownerChart.Culture );
			MethodInfo method;
			Object target;
			bool bHandled;
			foreach ( Object o in hash[n] )
			{
				target = o;
				method = mapToType[n].GetMethod( methodName );
				if ( method != null )
				{
					bHandled = (bool)method.Invoke( target, BindingFlags.Default, null, parameters, ownerChart.Culture );
					if ( bHandled )
						return true;
				}
			}
			return false;
		}

		internal void AttachToChart( Chart chart )
		{
			// A null chart keeps ownerChart for display info but attaches each extension to null
			// and skips gallery commands.
			if ( chart != null )
				ownerChart = chart;
			foreach ( Object obj in list )
			{
				IExtensionX pExtension = obj as IExtensionX;
				if ( pExtension != null )
				{
					if ( ownerChart != null )
						DrawHelpers.SetDisplayInfoRecursive( obj, ownerChart.m_rDisplay );
					pExtension.Attach( chart );
				}
				IGalleryType pGallery = obj as IGalleryType;
				if ( pGallery != null && chart != null )
					ChartToolHelper.AddGalleryCommands( chart, pGallery );
			}
		}

		void IPersistable.Serialize( bool bSave, IPersistBase ps )
		{
			int nCount = 0, n = 0;
			CultureInfo ci = ps.Culture;
			if ( bSave )
			{
				nCount = list.Count;
				ps.Serialize( "Count", ref nCount, 0 );
				n = 0;
				foreach ( Object obj in list )
				{
					// Items are written as Item0, Item1 and so on, with their type, so loading can
					// recreate them.
					ps.Serialize( "Item" + n.ToString( ci ), obj, null, ObjFlags.SaveType );
					n++;
				}
			}
			else
			{
				ps.Serialize( "Count", ref nCount, 0 );
				for ( n = 0; n < nCount; n++ )
				{
					Object obj = ps.Serialize( "Item" + n.ToString( ci ), null, null, ObjFlags.SaveType );
					// Loaded items are appended to the current contents without a container.
					RegisterExtension( null, obj );
				}
			}
		}

		/// <summary>
		/// Pairs a gallery object with the offset stored by MapGalleryIndex and returned as
		/// nOffset.
		/// </summary>
		internal sealed class GalleryEntry
		{
			internal IGalleryType Gallery;
			internal int GalleryIndex;

			public GalleryEntry( IGalleryType pGallery, int nGalleryIndex )
			{
				Gallery = pGallery;
				GalleryIndex = nGalleryIndex;
			}
		}
	}
}
