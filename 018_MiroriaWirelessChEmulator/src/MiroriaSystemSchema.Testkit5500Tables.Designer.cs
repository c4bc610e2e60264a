namespace Miroria.WirelessChEmulator
{
    using System;


    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    public partial class MiroriaSystemSchema : global::System.Data.DataSet
    {

        public partial class SoftwareOptionsRow : global::System.Data.DataRow
        {
            public MiroriaSystemRow MiroriaSystemRow
            {
                get
                {
                    return ((MiroriaSystemRow)(this.GetParentRow(this.Table.ParentRelations["MiroriaSystem_SoftwareOptions"])));
                }
                set
                {
                    this.SetParentRow(value, this.Table.ParentRelations["MiroriaSystem_SoftwareOptions"]);
                }
            }

            public bool IsInstrumentHandleNull()
            {
                return this.IsNull(this.tableSoftwareOptions.InstrumentHandleColumn);
            }

            public void SetInstrumentHandleNull()
            {
                this[this.tableSoftwareOptions.InstrumentHandleColumn] = global::System.Convert.DBNull;
            }

            public Testkit5500SoftwareOptionsRow[] GetTestkit5500SoftwareOptionsRows()
            {
                return ((Testkit5500SoftwareOptionsRow[])(this.GetChildRows(this.Table.ChildRelations["SoftwareOptions_Testkit5500SoftwareOptions"])));
            }

            public GenericSoftwareRow[] GetGenericSoftwareRows()
            {
                return ((GenericSoftwareRow[])(this.GetChildRows(this.Table.ChildRelations["SoftwareOptions_GenericSoftware"])));
            }

            public DEESoftwareOptionsRow[] GetDEESoftwareOptionsRows()
            {
                return ((DEESoftwareOptionsRow[])(this.GetChildRows(this.Table.ChildRelations["SoftwareOptions_DEESoftwareOptions"])));
            }
        }

        [global::System.Diagnostics.DebuggerStepThrough()]
        public class SoftwareOptionsRowChangeEvent : global::System.EventArgs
        {

            private SoftwareOptionsRow eventRow;

            private global::System.Data.DataRowAction eventAction;

            public SoftwareOptionsRowChangeEvent(SoftwareOptionsRow row, global::System.Data.DataRowAction action)
            {
                this.eventRow = row;
                this.eventAction = action;
            }

            public SoftwareOptionsRow Row
            {
                get
                {
                    return this.eventRow;
                }
            }

            public global::System.Data.DataRowAction Action
            {
                get
                {
                    return this.eventAction;
                }
            }
        }

        [global::System.Diagnostics.DebuggerStepThrough()]
        public class Testkit5500SoftwareOptionsDataTable : global::System.Data.DataTable, global::System.Collections.IEnumerable
        {

            private global::System.Data.DataColumn columnTechnology;

            private global::System.Data.DataColumn columnUDT;

            private global::System.Data.DataColumn columnTestkit5500SoftwareOptions_Id;

            private global::System.Data.DataColumn columnSoftwareOptions_Id;

            private Testkit5500SoftwareOptionsRowChangeEventHandler testkit5500SoftwareOptionsRowChanged;

            private Testkit5500SoftwareOptionsRowChangeEventHandler testkit5500SoftwareOptionsRowChanging;

            private Testkit5500SoftwareOptionsRowChangeEventHandler testkit5500SoftwareOptionsRowDeleted;

            private Testkit5500SoftwareOptionsRowChangeEventHandler testkit5500SoftwareOptionsRowDeleting;

            internal Testkit5500SoftwareOptionsDataTable(global::System.Data.DataTable table) :
                        base(table.TableName)
            {
                this.testkit5500SoftwareOptionsRowChanged = null;
                this.testkit5500SoftwareOptionsRowChanging = null;
                this.testkit5500SoftwareOptionsRowDeleted = null;
                this.testkit5500SoftwareOptionsRowDeleting = null;
                if ((table.CaseSensitive != table.DataSet.CaseSensitive))
                {
                    this.CaseSensitive = table.CaseSensitive;
                }
                if ((table.Locale.ToString() != table.DataSet.Locale.ToString()))
                {
                    this.Locale = table.Locale;
                }
                if ((table.Namespace != table.DataSet.Namespace))
                {
                    this.Namespace = table.Namespace;
                }
                this.Prefix = table.Prefix;
                this.MinimumCapacity = table.MinimumCapacity;
                this.DisplayExpression = table.DisplayExpression;
            }

            internal Testkit5500SoftwareOptionsDataTable() :
                        base("Testkit5500SoftwareOptions")
            {
                this.testkit5500SoftwareOptionsRowChanged = null;
                this.testkit5500SoftwareOptionsRowChanging = null;
                this.testkit5500SoftwareOptionsRowDeleted = null;
                this.testkit5500SoftwareOptionsRowDeleting = null;
                this.InitClass();
            }

            [global::System.ComponentModel.Browsable(false)]
            public int Count
            {
                get
                {
                    return this.Rows.Count;
                }
            }

            internal global::System.Data.DataColumn TechnologyColumn
            {
                get
                {
                    return this.columnTechnology;
                }
            }

            internal global::System.Data.DataColumn UDTColumn
            {
                get
                {
                    return this.columnUDT;
                }
            }

            internal global::System.Data.DataColumn Testkit5500SoftwareOptions_IdColumn
            {
                get
                {
                    return this.columnTestkit5500SoftwareOptions_Id;
                }
            }

            internal global::System.Data.DataColumn SoftwareOptions_IdColumn
            {
                get
                {
                    return this.columnSoftwareOptions_Id;
                }
            }

            public Testkit5500SoftwareOptionsRow this[int index]
            {
                get
                {
                    return ((Testkit5500SoftwareOptionsRow)(this.Rows[index]));
                }
            }

            public Testkit5500SoftwareOptionsRow AddTestkit5500SoftwareOptionsRow(string Technology, string UDT, SoftwareOptionsRow parentSoftwareOptionsRowBySoftwareOptions_Testkit5500SoftwareOptions)
            {
                Testkit5500SoftwareOptionsRow rowTestkit5500SoftwareOptionsRow = ((Testkit5500SoftwareOptionsRow)(this.NewRow()));
                object[] columnValuesArray = new object[] {
                        Technology,
                        UDT,
                        null,
                        parentSoftwareOptionsRowBySoftwareOptions_Testkit5500SoftwareOptions[1]};
                rowTestkit5500SoftwareOptionsRow.ItemArray = columnValuesArray;
                this.Rows.Add(rowTestkit5500SoftwareOptionsRow);
                return rowTestkit5500SoftwareOptionsRow;
            }

            public void AddTestkit5500SoftwareOptionsRow(Testkit5500SoftwareOptionsRow row)
            {
                this.Rows.Add(row);
            }

            public global::System.Collections.IEnumerator GetEnumerator()
            {
                return this.Rows.GetEnumerator();
            }

            public override global::System.Data.DataTable Clone()
            {
                Testkit5500SoftwareOptionsDataTable cln = ((Testkit5500SoftwareOptionsDataTable)(base.Clone()));
                cln.InitVars();
                return cln;
            }

            protected override global::System.Data.DataTable CreateInstance()
            {
                return new Testkit5500SoftwareOptionsDataTable();
            }

            internal void InitVars()
            {
                this.columnTechnology = base.Columns["Technology"];
                this.columnUDT = base.Columns["UDT"];
                this.columnTestkit5500SoftwareOptions_Id = base.Columns["Testkit5500SoftwareOptions_Id"];
                this.columnSoftwareOptions_Id = base.Columns["SoftwareOptions_Id"];
            }

            private void InitClass()
            {
                this.columnTechnology = new global::System.Data.DataColumn("Technology", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnTechnology);
                this.columnUDT = new global::System.Data.DataColumn("UDT", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnUDT);
                this.columnTestkit5500SoftwareOptions_Id = new global::System.Data.DataColumn("Testkit5500SoftwareOptions_Id", typeof(int), null, global::System.Data.MappingType.Hidden);
                base.Columns.Add(this.columnTestkit5500SoftwareOptions_Id);
                this.columnSoftwareOptions_Id = new global::System.Data.DataColumn("SoftwareOptions_Id", typeof(int), null, global::System.Data.MappingType.Hidden);
                base.Columns.Add(this.columnSoftwareOptions_Id);
                this.Constraints.Add(new global::System.Data.UniqueConstraint("Constraint1", new global::System.Data.DataColumn[] {
                                this.columnTestkit5500SoftwareOptions_Id}, true));
                this.columnTechnology.AllowDBNull = false;
                this.columnUDT.DefaultValue = "Mobile";
                this.columnTestkit5500SoftwareOptions_Id.AutoIncrement = true;
                this.columnTestkit5500SoftwareOptions_Id.AllowDBNull = false;
                this.columnTestkit5500SoftwareOptions_Id.Unique = true;
            }

            public Testkit5500SoftwareOptionsRow NewTestkit5500SoftwareOptionsRow()
            {
                return ((Testkit5500SoftwareOptionsRow)(this.NewRow()));
            }

            protected override global::System.Data.DataRow NewRowFromBuilder(global::System.Data.DataRowBuilder builder)
            {
                return new Testkit5500SoftwareOptionsRow(builder);
            }

            protected override global::System.Type GetRowType()
            {
                return typeof(Testkit5500SoftwareOptionsRow);
            }

            protected override void OnRowChanged(global::System.Data.DataRowChangeEventArgs e)
            {
                base.OnRowChanged(e);
                if ((this.testkit5500SoftwareOptionsRowChanged != null))
                {
                    this.testkit5500SoftwareOptionsRowChanged(this, new Testkit5500SoftwareOptionsRowChangeEvent(((Testkit5500SoftwareOptionsRow)(e.Row)), e.Action));
                }
            }

            protected override void OnRowChanging(global::System.Data.DataRowChangeEventArgs e)
            {
                base.OnRowChanging(e);
                if ((this.testkit5500SoftwareOptionsRowChanging != null))
                {
                    this.testkit5500SoftwareOptionsRowChanging(this, new Testkit5500SoftwareOptionsRowChangeEvent(((Testkit5500SoftwareOptionsRow)(e.Row)), e.Action));
                }
            }

            protected override void OnRowDeleted(global::System.Data.DataRowChangeEventArgs e)
            {
                base.OnRowDeleted(e);
                if ((this.testkit5500SoftwareOptionsRowDeleted != null))
                {
                    this.testkit5500SoftwareOptionsRowDeleted(this, new Testkit5500SoftwareOptionsRowChangeEvent(((Testkit5500SoftwareOptionsRow)(e.Row)), e.Action));
                }
            }

            protected override void OnRowDeleting(global::System.Data.DataRowChangeEventArgs e)
            {
                base.OnRowDeleting(e);
                if ((this.testkit5500SoftwareOptionsRowDeleting != null))
                {
                    this.testkit5500SoftwareOptionsRowDeleting(this, new Testkit5500SoftwareOptionsRowChangeEvent(((Testkit5500SoftwareOptionsRow)(e.Row)), e.Action));
                }
            }

            public void RemoveTestkit5500SoftwareOptionsRow(Testkit5500SoftwareOptionsRow row)
            {
                this.Rows.Remove(row);
            }

            public event Testkit5500SoftwareOptionsRowChangeEventHandler Testkit5500SoftwareOptionsRowChanged
            {
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                add
                {
                    this.testkit5500SoftwareOptionsRowChanged = ((Testkit5500SoftwareOptionsRowChangeEventHandler)(global::System.Delegate.Combine(this.testkit5500SoftwareOptionsRowChanged, value)));
                }
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                remove
                {
                    this.testkit5500SoftwareOptionsRowChanged = ((Testkit5500SoftwareOptionsRowChangeEventHandler)(global::System.Delegate.Remove(this.testkit5500SoftwareOptionsRowChanged, value)));
                }
            }

            public event Testkit5500SoftwareOptionsRowChangeEventHandler Testkit5500SoftwareOptionsRowChanging
            {
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                add
                {
                    this.testkit5500SoftwareOptionsRowChanging = ((Testkit5500SoftwareOptionsRowChangeEventHandler)(global::System.Delegate.Combine(this.testkit5500SoftwareOptionsRowChanging, value)));
                }
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                remove
                {
                    this.testkit5500SoftwareOptionsRowChanging = ((Testkit5500SoftwareOptionsRowChangeEventHandler)(global::System.Delegate.Remove(this.testkit5500SoftwareOptionsRowChanging, value)));
                }
            }

            public event Testkit5500SoftwareOptionsRowChangeEventHandler Testkit5500SoftwareOptionsRowDeleted
            {
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                add
                {
                    this.testkit5500SoftwareOptionsRowDeleted = ((Testkit5500SoftwareOptionsRowChangeEventHandler)(global::System.Delegate.Combine(this.testkit5500SoftwareOptionsRowDeleted, value)));
                }
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                remove
                {
                    this.testkit5500SoftwareOptionsRowDeleted = ((Testkit5500SoftwareOptionsRowChangeEventHandler)(global::System.Delegate.Remove(this.testkit5500SoftwareOptionsRowDeleted, value)));
                }
            }

            public event Testkit5500SoftwareOptionsRowChangeEventHandler Testkit5500SoftwareOptionsRowDeleting
            {
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                add
                {
                    this.testkit5500SoftwareOptionsRowDeleting = ((Testkit5500SoftwareOptionsRowChangeEventHandler)(global::System.Delegate.Combine(this.testkit5500SoftwareOptionsRowDeleting, value)));
                }
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                remove
                {
                    this.testkit5500SoftwareOptionsRowDeleting = ((Testkit5500SoftwareOptionsRowChangeEventHandler)(global::System.Delegate.Remove(this.testkit5500SoftwareOptionsRowDeleting, value)));
                }
            }
        }

        [global::System.Diagnostics.DebuggerStepThrough()]
        public class Testkit5500SoftwareOptionsRow : global::System.Data.DataRow
        {
            private Testkit5500SoftwareOptionsDataTable tableTestkit5500SoftwareOptions;

            internal Testkit5500SoftwareOptionsRow(global::System.Data.DataRowBuilder rb) :
                        base(rb)
            {
                this.tableTestkit5500SoftwareOptions = ((Testkit5500SoftwareOptionsDataTable)(this.Table));
            }

            public string Technology
            {
                get
                {
                    return ((string)(this[this.tableTestkit5500SoftwareOptions.TechnologyColumn]));
                }
                set
                {
                    this[this.tableTestkit5500SoftwareOptions.TechnologyColumn] = value;
                }
            }

            public string UDT
            {
                get
                {
                    try
                    {
                        return ((string)(this[this.tableTestkit5500SoftwareOptions.UDTColumn]));
                    }
                    catch (global::System.InvalidCastException e)
                    {
                        throw new global::System.Data.StrongTypingException("Cannot get value because it is DBNull.", e);
                    }
                }
                set
                {
                    this[this.tableTestkit5500SoftwareOptions.UDTColumn] = value;
                }
            }

            public SoftwareOptionsRow SoftwareOptionsRow
            {
                get
                {
                    return ((SoftwareOptionsRow)(this.GetParentRow(this.Table.ParentRelations["SoftwareOptions_Testkit5500SoftwareOptions"])));
                }
                set
                {
                    this.SetParentRow(value, this.Table.ParentRelations["SoftwareOptions_Testkit5500SoftwareOptions"]);
                }
            }

            public bool IsUDTNull()
            {
                return this.IsNull(this.tableTestkit5500SoftwareOptions.UDTColumn);
            }

            public void SetUDTNull()
            {
                this[this.tableTestkit5500SoftwareOptions.UDTColumn] = global::System.Convert.DBNull;
            }

            public TestKit5500ChannelRow[] GetTestKit5500ChannelRows()
            {
                return ((TestKit5500ChannelRow[])(this.GetChildRows(this.Table.ChildRelations["Testkit5500SoftwareOptions_TestKit5500Channel"])));
            }
        }

        [global::System.Diagnostics.DebuggerStepThrough()]
        public class Testkit5500SoftwareOptionsRowChangeEvent : global::System.EventArgs
        {

            private Testkit5500SoftwareOptionsRow eventRow;

            private global::System.Data.DataRowAction eventAction;

            public Testkit5500SoftwareOptionsRowChangeEvent(Testkit5500SoftwareOptionsRow row, global::System.Data.DataRowAction action)
            {
                this.eventRow = row;
                this.eventAction = action;
            }

            public Testkit5500SoftwareOptionsRow Row
            {
                get
                {
                    return this.eventRow;
                }
            }

            public global::System.Data.DataRowAction Action
            {
                get
                {
                    return this.eventAction;
                }
            }
        }

        [global::System.Diagnostics.DebuggerStepThrough()]
        public partial class TestKit5500ChannelDataTable : global::System.Data.DataTable, global::System.Collections.IEnumerable
        {

            private global::System.Data.DataColumn columnFaderChannelIndex;

            private global::System.Data.DataColumn columnBandClass;

            private global::System.Data.DataColumn columnChannelNum;

            private global::System.Data.DataColumn columnBitRate;

            private global::System.Data.DataColumn columnInterfererUnit;

            private global::System.Data.DataColumn columnTestkit5500SoftwareOptions_Id;

            private TestKit5500ChannelRowChangeEventHandler testKit5500ChannelRowChanged;

            private TestKit5500ChannelRowChangeEventHandler testKit5500ChannelRowChanging;

            private TestKit5500ChannelRowChangeEventHandler testKit5500ChannelRowDeleted;

            private TestKit5500ChannelRowChangeEventHandler testKit5500ChannelRowDeleting;

            internal TestKit5500ChannelDataTable(global::System.Data.DataTable table) :
                        base(table.TableName)
            {
                this.testKit5500ChannelRowChanged = null;
                this.testKit5500ChannelRowChanging = null;
                this.testKit5500ChannelRowDeleted = null;
                this.testKit5500ChannelRowDeleting = null;
                if ((table.CaseSensitive != table.DataSet.CaseSensitive))
                {
                    this.CaseSensitive = table.CaseSensitive;
                }
                if ((table.Locale.ToString() != table.DataSet.Locale.ToString()))
                {
                    this.Locale = table.Locale;
                }
                if ((table.Namespace != table.DataSet.Namespace))
                {
                    this.Namespace = table.Namespace;
                }
                this.Prefix = table.Prefix;
                this.MinimumCapacity = table.MinimumCapacity;
                this.DisplayExpression = table.DisplayExpression;
            }

            internal TestKit5500ChannelDataTable() :
                        base("TestKit5500Channel")
            {
                this.testKit5500ChannelRowChanged = null;
                this.testKit5500ChannelRowChanging = null;
                this.testKit5500ChannelRowDeleted = null;
                this.testKit5500ChannelRowDeleting = null;
                this.InitClass();
            }

            [global::System.ComponentModel.Browsable(false)]
            public int Count
            {
                get
                {
                    return this.Rows.Count;
                }
            }

            internal global::System.Data.DataColumn FaderChannelIndexColumn
            {
                get
                {
                    return this.columnFaderChannelIndex;
                }
            }

            internal global::System.Data.DataColumn BandClassColumn
            {
                get
                {
                    return this.columnBandClass;
                }
            }

            internal global::System.Data.DataColumn ChannelNumColumn
            {
                get
                {
                    return this.columnChannelNum;
                }
            }

            internal global::System.Data.DataColumn BitRateColumn
            {
                get
                {
                    return this.columnBitRate;
                }
            }

            internal global::System.Data.DataColumn InterfererUnitColumn
            {
                get
                {
                    return this.columnInterfererUnit;
                }
            }

            internal global::System.Data.DataColumn Testkit5500SoftwareOptions_IdColumn
            {
                get
                {
                    return this.columnTestkit5500SoftwareOptions_Id;
                }
            }

            public TestKit5500ChannelRow this[int index]
            {
                get
                {
                    return ((TestKit5500ChannelRow)(this.Rows[index]));
                }
            }

            public TestKit5500ChannelRow AddTestKit5500ChannelRow(long FaderChannelIndex, long BandClass, long ChannelNum, double BitRate, string InterfererUnit, Testkit5500SoftwareOptionsRow parentTestkit5500SoftwareOptionsRowByTestkit5500SoftwareOptions_TestKit5500Channel)
            {
                TestKit5500ChannelRow rowTestKit5500ChannelRow = ((TestKit5500ChannelRow)(this.NewRow()));
                object[] columnValuesArray = new object[] {
                        FaderChannelIndex,
                        BandClass,
                        ChannelNum,
                        BitRate,
                        InterfererUnit,
                        parentTestkit5500SoftwareOptionsRowByTestkit5500SoftwareOptions_TestKit5500Channel[2]};
                rowTestKit5500ChannelRow.ItemArray = columnValuesArray;
                this.Rows.Add(rowTestKit5500ChannelRow);
                return rowTestKit5500ChannelRow;
            }

            public void AddTestKit5500ChannelRow(TestKit5500ChannelRow row)
            {
                this.Rows.Add(row);
            }

            public global::System.Collections.IEnumerator GetEnumerator()
            {
                return this.Rows.GetEnumerator();
            }

            public override global::System.Data.DataTable Clone()
            {
                TestKit5500ChannelDataTable cln = ((TestKit5500ChannelDataTable)(base.Clone()));
                cln.InitVars();
                return cln;
            }

            protected override global::System.Data.DataTable CreateInstance()
            {
                return new TestKit5500ChannelDataTable();
            }

            internal void InitVars()
            {
                this.columnFaderChannelIndex = base.Columns["FaderChannelIndex"];
                this.columnBandClass = base.Columns["BandClass"];
                this.columnChannelNum = base.Columns["ChannelNum"];
                this.columnBitRate = base.Columns["BitRate"];
                this.columnInterfererUnit = base.Columns["InterfererUnit"];
                this.columnTestkit5500SoftwareOptions_Id = base.Columns["Testkit5500SoftwareOptions_Id"];
            }

            private void InitClass()
            {
                this.columnFaderChannelIndex = new global::System.Data.DataColumn("FaderChannelIndex", typeof(long), null, global::System.Data.MappingType.Attribute);
                base.Columns.Add(this.columnFaderChannelIndex);
                this.columnBandClass = new global::System.Data.DataColumn("BandClass", typeof(long), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBandClass);
                this.columnChannelNum = new global::System.Data.DataColumn("ChannelNum", typeof(long), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnChannelNum);
                this.columnBitRate = new global::System.Data.DataColumn("BitRate", typeof(double), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBitRate);
                this.columnInterfererUnit = new global::System.Data.DataColumn("InterfererUnit", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnInterfererUnit);
                this.columnTestkit5500SoftwareOptions_Id = new global::System.Data.DataColumn("Testkit5500SoftwareOptions_Id", typeof(int), null, global::System.Data.MappingType.Hidden);
                base.Columns.Add(this.columnTestkit5500SoftwareOptions_Id);
                this.columnFaderChannelIndex.Namespace = "";
                this.columnFaderChannelIndex.DefaultValue = ((long)(0));
                this.columnBandClass.AllowDBNull = false;
                this.columnBandClass.DefaultValue = ((long)(0));
                this.columnChannelNum.AllowDBNull = false;
                this.columnChannelNum.DefaultValue = ((long)(1));
                this.columnBitRate.DefaultValue = ((double)(9.6));
                this.columnInterfererUnit.DefaultValue = "C/N";
            }

            public TestKit5500ChannelRow NewTestKit5500ChannelRow()
            {
                return ((TestKit5500ChannelRow)(this.NewRow()));
            }

            protected override global::System.Data.DataRow NewRowFromBuilder(global::System.Data.DataRowBuilder builder)
            {
                return new TestKit5500ChannelRow(builder);
            }

            protected override global::System.Type GetRowType()
            {
                return typeof(TestKit5500ChannelRow);
            }

            protected override void OnRowChanged(global::System.Data.DataRowChangeEventArgs e)
            {
                base.OnRowChanged(e);
                if ((this.testKit5500ChannelRowChanged != null))
                {
                    this.testKit5500ChannelRowChanged(this, new TestKit5500ChannelRowChangeEvent(((TestKit5500ChannelRow)(e.Row)), e.Action));
                }
            }

            protected override void OnRowChanging(global::System.Data.DataRowChangeEventArgs e)
            {
                base.OnRowChanging(e);
                if ((this.testKit5500ChannelRowChanging != null))
                {
                    this.testKit5500ChannelRowChanging(this, new TestKit5500ChannelRowChangeEvent(((TestKit5500ChannelRow)(e.Row)), e.Action));
                }
            }

            protected override void OnRowDeleted(global::System.Data.DataRowChangeEventArgs e)
            {
                base.OnRowDeleted(e);
                if ((this.testKit5500ChannelRowDeleted != null))
                {
                    this.testKit5500ChannelRowDeleted(this, new TestKit5500ChannelRowChangeEvent(((TestKit5500ChannelRow)(e.Row)), e.Action));
                }
            }

            protected override void OnRowDeleting(global::System.Data.DataRowChangeEventArgs e)
            {
                base.OnRowDeleting(e);
                if ((this.testKit5500ChannelRowDeleting != null))
                {
                    this.testKit5500ChannelRowDeleting(this, new TestKit5500ChannelRowChangeEvent(((TestKit5500ChannelRow)(e.Row)), e.Action));
                }
            }

            public void RemoveTestKit5500ChannelRow(TestKit5500ChannelRow row)
            {
                this.Rows.Remove(row);
            }

            public event TestKit5500ChannelRowChangeEventHandler TestKit5500ChannelRowChanged
            {
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                add
                {
                    this.testKit5500ChannelRowChanged = ((TestKit5500ChannelRowChangeEventHandler)(global::System.Delegate.Combine(this.testKit5500ChannelRowChanged, value)));
                }
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                remove
                {
                    this.testKit5500ChannelRowChanged = ((TestKit5500ChannelRowChangeEventHandler)(global::System.Delegate.Remove(this.testKit5500ChannelRowChanged, value)));
                }
            }

            public event TestKit5500ChannelRowChangeEventHandler TestKit5500ChannelRowChanging
            {
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                add
                {
                    this.testKit5500ChannelRowChanging = ((TestKit5500ChannelRowChangeEventHandler)(global::System.Delegate.Combine(this.testKit5500ChannelRowChanging, value)));
                }
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                remove
                {
                    this.testKit5500ChannelRowChanging = ((TestKit5500ChannelRowChangeEventHandler)(global::System.Delegate.Remove(this.testKit5500ChannelRowChanging, value)));
                }
            }
        }
    }



}
