// Stand-in for the control suite's value list types (Infragistics.Win) that the grid (part 014) uses:
// ValueList, ValueListItem, ValueListsCollection, IValueListOwner. Only the members 014 calls or implements.
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win
{
    public enum ValueListDisplayStyle
    {
        Default = 0,
        DataValue = 1,
        DataValueAndPicture = 2,
        DisplayText = 3,
        DisplayTextAndPicture = 4,
        DisplayTextList = 5,
    }

    public interface IValueListOwner
    {
        Control Control { get; }
        Control EditControl { get; }
        ImageList ImageList { get; }
        ValueListsCollection ValueLists { get; }
        Size SizeOfImages { get; }
        bool IsDropDownList { get; }
        void OnListGotFocus();
        void ResolveValueListAppearance(ref AppearanceData appData, AppearancePropFlags requestedProps);
        void OnCloseUp();
        void OnSelectedItemChanged();
        void OnSelectionChangeCommitted();
    }

    public class ValueListItem : SubObjectBase
    {
        private object dataValue;
        private string displayText;

        public ValueListItem() { }

        public ValueListItem(object dataValue) : this(dataValue, null) { }

        public ValueListItem(object dataValue, string displayText)
        {
            this.dataValue = dataValue;
            this.displayText = displayText;
        }

        private Appearance appearance;

        public bool HasAppearance { get { return this.appearance != null; } }

        public Appearance Appearance
        {
            get
            {
                if (this.appearance == null)
                    this.appearance = new Appearance();
                return this.appearance;
            }
            set { this.appearance = value; }
        }

        public object DataValue
        {
            get { return this.dataValue; }
            set { this.dataValue = value; }
        }

        /// <summary>The text shown for the item; the data value's text when none was given.</summary>
        public string DisplayText
        {
            get { return this.displayText ?? (this.dataValue == null ? string.Empty : this.dataValue.ToString()); }
            set { this.displayText = value; }
        }

        public override string ToString() { return this.DisplayText; }
    }

    public class ValueListItemsCollection : SubObjectsCollectionBase
    {
        public override bool IsReadOnly { get { return false; } }

        public ValueListItem this[int index] { get { return (ValueListItem)this.GetItem(index); } }

        public ValueListItem Add(object dataValue, string displayText)
        {
            return this.Add(new ValueListItem(dataValue, displayText));
        }

        public ValueListItem Add(ValueListItem item)
        {
            this.InternalAdd(item);
            return item;
        }

        public ValueListItem Insert(int index, object dataValue, string displayText)
        {
            ValueListItem item = new ValueListItem(dataValue, displayText);
            this.InternalInsert(index, item);
            return item;
        }

        public void Remove(ValueListItem item) { this.InternalRemove(item); }

        public void Remove(int index) { this.InternalRemoveAt(index); }

        public void RemoveAt(int index) { this.InternalRemoveAt(index); }

        public void Clear() { this.InternalClear(); }
    }

    public class ValueList : KeyedSubObjectBase
    {
        private readonly ValueListItemsCollection items = new ValueListItemsCollection();
        private ValueListDisplayStyle displayStyle;
        private int contentsVersion;

        public ValueList() { }

        public ValueList(string key) : base(key) { }

        public ValueListItemsCollection ValueListItems { get { return this.items; } }

        public ValueListDisplayStyle DisplayStyle
        {
            get { return this.displayStyle; }
            set { this.displayStyle = value; }
        }

        public int ContentsVersion { get { return this.contentsVersion; } }

        /// <summary>The owner the list was last activated for.</summary>
        public IValueListOwner Owner { get; set; }

        /// <summary>A number that identifies the list within its collection (0 until it is added to one).</summary>
        public int InternalID { get; internal set; }

        /// <summary>The appearances collection that the items' appearances come from.</summary>
        public AppearancesCollection Appearances { get; private set; }

        public void InitAppearances(AppearancesCollection appearances) { this.Appearances = appearances; }

        public void BumpContentsVersion() { this.contentsVersion++; }
    }

    public class ValueListsCollection : KeyedSubObjectsCollectionBase
    {
        private AppearancesCollection appearances;
        private int lastInternalID;

        public ValueListsCollection() { }

        public ValueListsCollection(AppearancesCollection appearances)
        {
            this.appearances = appearances;
        }

        public override bool IsReadOnly { get { return false; } }

        public void InitAppearances(AppearancesCollection appearances)
        {
            this.appearances = appearances;
            foreach (ValueList list in this)
                list.InitAppearances(appearances);
        }

        public ValueList GetValueListFromInternalID(int internalID)
        {
            foreach (ValueList list in this)
                if (list.InternalID == internalID)
                    return list;
            return null;
        }

        public void Clear() { this.InternalClear(); }

        public ValueList this[int index] { get { return (ValueList)this.GetItem(index); } }

        public ValueList this[string key] { get { return (ValueList)this.GetItem(key); } }

        public ValueList Add(string key)
        {
            ValueList list = new ValueList(key);
            list.InternalID = ++this.lastInternalID;
            list.InitAppearances(this.appearances);
            this.InternalAdd(list);
            return list;
        }
    }
}
