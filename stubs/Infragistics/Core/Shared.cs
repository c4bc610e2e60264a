// Stand-in for the control suite's Infragistics.Shared core: disposable objects, sub-objects with
// change notification, keyed collections, resource customizer and design-time attributes.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing.Design;

namespace Infragistics.Shared
{
	public delegate void SubObjectPropChangeEventHandler(PropChangeInfo propChange);

	public abstract partial class DisposableObject : IDisposable
	{
		private bool disposed;

		[Browsable(false)]
		public bool Disposed { get { return this.disposed; } }

		public void Dispose()
		{
			if (this.disposed)
				return;
			this.disposed = true;
			this.OnDispose();
		}

		protected virtual void OnDispose() { }
	}

	/// <summary>Describes a property change and the chain of changes that led to it.</summary>
	public partial class PropChangeInfo
	{
		public PropChangeInfo(object source, Enum propId, PropChangeInfo trigger)
		{
			this.Source = source;
			this.PropId = propId;
			this.Trigger = trigger;
		}

		public object Source { get; private set; }
		public Enum PropId { get; private set; }
		public PropChangeInfo Trigger { get; private set; }

		/// <summary>Returns the first change in the chain with the given id, or null.</summary>
		public PropChangeInfo FindPropId(Enum propId)
		{
			for (PropChangeInfo info = this; info != null; info = info.Trigger)
				if (info.PropId != null && info.PropId.Equals(propId))
					return info;
			return null;
		}

		/// <summary>Returns the first change in the chain raised by the given source (the root change for a null source), or null.</summary>
		public PropChangeInfo FindTrigger(object source)
		{
			// A null source asks for the root trigger: the change the chain started from.
			if (source == null)
			{
				PropChangeInfo root = this;
				while (root.Trigger != null)
					root = root.Trigger;
				return root;
			}
			for (PropChangeInfo info = this; info != null; info = info.Trigger)
				if (info.Source == source)
					return info;
			return null;
		}
	}

	public abstract partial class SubObjectBase : DisposableObject
	{
		private SubObjectPropChangeEventHandler subObjectPropChangeHandler;

		public event SubObjectPropChangeEventHandler SubObjectPropChanged;

		[Browsable(false)]
		public object Tag { get; set; }

		protected bool HasListeners { get { return this.SubObjectPropChanged != null; } }

		/// <summary>Handler that child sub-objects report their changes to.</summary>
		protected SubObjectPropChangeEventHandler SubObjectPropChangeHandler
		{
			get
			{
				if (this.subObjectPropChangeHandler == null)
					this.subObjectPropChangeHandler = new SubObjectPropChangeEventHandler(this.OnSubObjectPropChanged);
				return this.subObjectPropChangeHandler;
			}
		}

		protected virtual void OnSubObjectPropChanged(PropChangeInfo propChange) { }

		public virtual void NotifyPropChange(Enum propId)
		{
			this.NotifyPropChange(propId, null);
		}

		public virtual void NotifyPropChange(Enum propId, PropChangeInfo trigger)
		{
			if (this.SubObjectPropChanged != null)
				this.SubObjectPropChanged(new PropChangeInfo(this, propId, trigger));
		}

		public override string ToString() { return string.Empty; }
	}

	public abstract partial class KeyedSubObjectBase : SubObjectBase
	{
		private string key = string.Empty;
		private KeyedSubObjectsCollectionBase primaryCollection;

		protected KeyedSubObjectBase() { }

		protected KeyedSubObjectBase(string key)
		{
			this.key = key ?? string.Empty;
		}

		public virtual string Key
		{
			get { return this.key; }
			set
			{
				value = value ?? string.Empty;
				if (value == this.key)
					return;
				if (this.primaryCollection != null && value.Length > 0)
					this.primaryCollection.ValidateKeyDoesNotExist(value, this);
				this.key = value;
			}
		}

		public virtual bool ShouldSerializeKey() { return this.key.Length > 0; }

		public virtual void ResetKey() { this.Key = string.Empty; }

		protected KeyedSubObjectsCollectionBase PrimaryCollection { get { return this.primaryCollection; } set { this.primaryCollection = value; } }

		internal void AddedToCollection(KeyedSubObjectsCollectionBase collection)
		{
			if (this.primaryCollection == null)
			{
				this.primaryCollection = collection;
				this.OnAddedToCollection(collection);
			}
		}

		internal void RemovedFromCollection(KeyedSubObjectsCollectionBase collection)
		{
			if (this.primaryCollection == collection)
			{
				this.primaryCollection = null;
				this.OnRemovedFromCollection(collection);
			}
		}

		protected virtual void OnAddedToCollection(KeyedSubObjectsCollectionBase primaryCollection) { }

		protected virtual void OnRemovedFromCollection(KeyedSubObjectsCollectionBase primaryCollection) { }

		public override string ToString() { return this.key; }
	}

	public abstract partial class SubObjectsCollectionBase : DisposableObjectCollectionBase, ICollection
	{
		private ArrayList list;

		protected virtual int InitialCapacity { get { return 10; } }

		protected virtual ArrayList List
		{
			get
			{
				if (this.list == null)
					this.list = new ArrayList(Math.Max(this.InitialCapacity, 0));
				return this.list;
			}
		}

		public abstract bool IsReadOnly { get; }

		public virtual int Count { get { return this.list == null ? 0 : this.list.Count; } }

		public virtual object GetItem(int index) { return this.List[index]; }

		protected virtual object[] CreateArray() { return new object[this.Count]; }

		/// <summary>All members of the collection as an array.</summary>
		public virtual object[] All
		{
			get
			{
				object[] array = this.CreateArray();
				this.List.CopyTo(array, 0);
				return array;
			}
			set
			{
				this.InternalClear();
				if (value != null)
					foreach (object item in value)
						this.InternalAdd(item);
			}
		}

		public bool Contains(object item) { return this.list != null && this.list.Contains(item); }

		public int IndexOf(object item) { return this.list == null ? -1 : this.list.IndexOf(item); }

		public virtual int InternalAdd(object item)
		{
			int index = this.List.Add(item);
			this.OnItemAdded(item);
			return index;
		}

		public virtual void InternalInsert(int index, object item)
		{
			this.List.Insert(index, item);
			this.OnItemAdded(item);
		}

		public virtual void InternalRemove(object item)
		{
			if (this.list == null || !this.list.Contains(item))
				return;
			this.list.Remove(item);
			this.OnItemRemoved(item);
		}

		public void InternalRemove(int index) { this.InternalRemoveAt(index); }

		public virtual void InternalRemoveAt(int index)
		{
			object item = this.List[index];
			this.list.RemoveAt(index);
			this.OnItemRemoved(item);
		}

		public virtual void InternalClear()
		{
			if (this.list == null)
				return;
			object[] items = this.list.ToArray();
			this.list.Clear();
			foreach (object item in items)
				this.OnItemRemoved(item);
		}

		internal virtual void OnItemAdded(object item) { }

		internal virtual void OnItemRemoved(object item) { }

		protected override void OnDispose()
		{
			if (this.list != null)
				this.list.Clear();
		}

		public IEnumerator GetEnumerator() { return this.List.GetEnumerator(); }

		bool ICollection.IsSynchronized { get { return false; } }

		object ICollection.SyncRoot { get { return this.List.SyncRoot; } }

		void ICollection.CopyTo(Array array, int index) { this.List.CopyTo(array, index); }
	}

	public abstract partial class KeyedSubObjectsCollectionBase : SubObjectsCollectionBase
	{
		public virtual bool AllowDuplicateKeys { get { return false; } }

		public virtual object GetItem(string key)
		{
			int index = this.IndexOf(key);
			if (index < 0)
				throw new ArgumentException("Key not found: " + key, "key");
			return this.GetItem(index);
		}

		public bool Exists(string key) { return this.IndexOf(key) >= 0; }

		public int IndexOf(string key)
		{
			if (string.IsNullOrEmpty(key))
				return -1;
			for (int i = 0; i < this.Count; i++)
			{
				KeyedSubObjectBase item = this.GetItem(i) as KeyedSubObjectBase;
				if (item != null && string.Equals(item.Key, key, StringComparison.OrdinalIgnoreCase))
					return i;
			}
			return -1;
		}

		public void ValidateKeyDoesNotExist(string key)
		{
			this.ValidateKeyDoesNotExist(key, null);
		}

		public void ValidateKeyDoesNotExist(string key, KeyedSubObjectBase ignore)
		{
			if (this.AllowDuplicateKeys || string.IsNullOrEmpty(key))
				return;
			int index = this.IndexOf(key);
			if (index >= 0 && this.GetItem(index) != ignore)
				throw new ArgumentException("Key already exists: " + key, "key");
		}

		internal override void OnItemAdded(object item)
		{
			KeyedSubObjectBase keyed = item as KeyedSubObjectBase;
			if (keyed != null)
				keyed.AddedToCollection(this);
		}

		internal override void OnItemRemoved(object item)
		{
			KeyedSubObjectBase keyed = item as KeyedSubObjectBase;
			if (keyed != null)
				keyed.RemovedFromCollection(this);
		}

		public override string ToString() { return string.Empty; }
	}

	public abstract partial class DisposableObjectCollectionBase : SubObjectBase
	{
	}

	/// <summary>Enumerator over a collection, as a snapshot taken when it is created.</summary>
	public abstract partial class DisposableObjectEnumeratorBase : IEnumerator
	{
		private readonly object[] items;
		private int position = -1;

		protected DisposableObjectEnumeratorBase(IEnumerable collection)
		{
			ArrayList list = new ArrayList();
			if (collection != null)
				foreach (object item in collection)
					list.Add(item);
			this.items = list.ToArray();
		}

		public object Current
		{
			get
			{
				if (this.position < 0 || this.position >= this.items.Length)
					throw new InvalidOperationException();
				return this.items[this.position];
			}
		}

		public bool MoveNext()
		{
			if (this.position < this.items.Length)
				this.position++;
			return this.position < this.items.Length;
		}

		public void Reset() { this.position = -1; }
	}

	/// <summary>Lets an application replace the suite's resource strings by name.</summary>
	public partial class ResourceCustomizer
	{
		private readonly Hashtable strings = new Hashtable();

		public string GetCustomizedString(string name) { return this.strings[name] as string; }

		public void SetCustomizedString(string name, string customizedValue)
		{
			if (customizedValue == null)
				this.strings.Remove(name);
			else
				this.strings[name] = customizedValue;
		}

		public void ResetCustomizedString(string name) { this.strings.Remove(name); }

		public void ResetAllCustomizedStrings() { this.strings.Clear(); }
	}

	[AttributeUsage(AttributeTargets.Class, AllowMultiple = true, Inherited = true)]
	public partial class UltraPropertyPageAttribute : Attribute
	{
		private readonly string tabCaption;

		public UltraPropertyPageAttribute(string tabCaption, Type ultraPropControlType)
		{
			this.tabCaption = tabCaption;
			this.PropertyPageTypeName = ultraPropControlType == null ? null : ultraPropControlType.AssemblyQualifiedName;
		}

		public UltraPropertyPageAttribute(string tabCaption, string ultraPropControlType)
		{
			this.tabCaption = tabCaption;
			this.PropertyPageTypeName = ultraPropControlType;
		}

		public virtual string TabCaption { get { return this.tabCaption; } }

		public string PropertyPageTypeName { get; private set; }
	}

	/// <summary>Design-time editor of the "About" property; shows nothing at run time.</summary>
	public partial class AboutDialogEditor : UITypeEditor
	{
	}
}
