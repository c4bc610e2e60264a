using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;

namespace Miroria.WirelessChEmulator
{
	public partial class MiroriaSystemSchema
	{
		public delegate void MiroriaSystemRowChangeEventHandler(object sender, MiroriaSystemRowChangeEvent e);

		public delegate void SoftwareOptionsRowChangeEventHandler(object sender, SoftwareOptionsRowChangeEvent e);

		public delegate void Testkit5500SoftwareOptionsRowChangeEventHandler(object sender, Testkit5500SoftwareOptionsRowChangeEvent e);

		public delegate void TestKit5500ChannelRowChangeEventHandler(object sender, TestKit5500ChannelRowChangeEvent e);

		public delegate void GenericSoftwareRowChangeEventHandler(object sender, GenericSoftwareRowChangeEvent e);

		public delegate void DEESoftwareOptionsRowChangeEventHandler(object sender, DEESoftwareOptionsRowChangeEvent e);

		public delegate void SuiteRowChangeEventHandler(object sender, SuiteRowChangeEvent e);

		public delegate void SuiteSettingsRowChangeEventHandler(object sender, SuiteSettingsRowChangeEvent e);

		public delegate void CorrMatrixRowChangeEventHandler(object sender, CorrMatrixRowChangeEvent e);

		public delegate void CorrMatrixCoeffRowChangeEventHandler(object sender, CorrMatrixCoeffRowChangeEvent e);

		public delegate void InstrumentRowChangeEventHandler(object sender, InstrumentRowChangeEvent e);

		public delegate void WirelessChannelEmulatorRowChangeEventHandler(object sender, WirelessChannelEmulatorRowChangeEvent e);

		public delegate void CorrelationRowChangeEventHandler(object sender, CorrelationRowChangeEvent e);

		public delegate void CorrelationVecRowChangeEventHandler(object sender, CorrelationVecRowChangeEvent e);

		public delegate void CorrelationCoeffRowChangeEventHandler(object sender, CorrelationCoeffRowChangeEvent e);

		public delegate void AWGNCorrVecRowChangeEventHandler(object sender, AWGNCorrVecRowChangeEvent e);

		public delegate void AWGNCorrCoeffRowChangeEventHandler(object sender, AWGNCorrCoeffRowChangeEvent e);

		public delegate void WChEChannelRowChangeEventHandler(object sender, WChEChannelRowChangeEvent e);

		public delegate void DelayBinsRowChangeEventHandler(object sender, DelayBinsRowChangeEvent e);

		public delegate void DelayBinRowChangeEventHandler(object sender, DelayBinRowChangeEvent e);

		public delegate void WChEPathRowChangeEventHandler(object sender, WChEPathRowChangeEvent e);

		public delegate void InterfererRowChangeEventHandler(object sender, InterfererRowChangeEvent e);

		public delegate void WirelessInterfererRowChangeEventHandler(object sender, WirelessInterfererRowChangeEvent e);

		[DebuggerStepThrough]
		public class GenericSoftwareDataTable : DataTable, IEnumerable
		{
			private DataColumn columnDriverVersion;
			private DataColumn columnSoftwareOptions_Id;

			public event GenericSoftwareRowChangeEventHandler GenericSoftwareRowChanged;
			public event GenericSoftwareRowChangeEventHandler GenericSoftwareRowChanging;
			public event GenericSoftwareRowChangeEventHandler GenericSoftwareRowDeleted;
			public event GenericSoftwareRowChangeEventHandler GenericSoftwareRowDeleting;

			internal GenericSoftwareDataTable()
				: base("GenericSoftware")
			{
				InitClass();
			}

			internal GenericSoftwareDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn DriverVersionColumn => columnDriverVersion;
			internal DataColumn SoftwareOptions_IdColumn => columnSoftwareOptions_Id;

			public GenericSoftwareRow this[int index] => (GenericSoftwareRow)base.Rows[index];

			public GenericSoftwareRow AddGenericSoftwareRow(string DriverVersion, SoftwareOptionsRow parentSoftwareOptionsRowBySoftwareOptions_GenericSoftware)
			{
				GenericSoftwareRow row = (GenericSoftwareRow)NewRow();
				row.ItemArray = new object[] { DriverVersion, parentSoftwareOptionsRowBySoftwareOptions_GenericSoftware[((SoftwareOptionsDataTable)parentSoftwareOptionsRowBySoftwareOptions_GenericSoftware.Table).SoftwareOptions_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				GenericSoftwareDataTable cln = (GenericSoftwareDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new GenericSoftwareDataTable();
			}

			internal void InitVars()
			{
				columnDriverVersion = base.Columns["DriverVersion"];
				columnSoftwareOptions_Id = base.Columns["SoftwareOptions_Id"];
			}

			private void InitClass()
			{
				columnDriverVersion = new DataColumn("DriverVersion", typeof(string), null, MappingType.Attribute);
				base.Columns.Add(columnDriverVersion);
				columnDriverVersion.Namespace = "";
				columnSoftwareOptions_Id = new DataColumn("SoftwareOptions_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnSoftwareOptions_Id);
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new GenericSoftwareRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(GenericSoftwareRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (GenericSoftwareRowChanged != null)
				{
					GenericSoftwareRowChanged(this, new GenericSoftwareRowChangeEvent((GenericSoftwareRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (GenericSoftwareRowChanging != null)
				{
					GenericSoftwareRowChanging(this, new GenericSoftwareRowChangeEvent((GenericSoftwareRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (GenericSoftwareRowDeleted != null)
				{
					GenericSoftwareRowDeleted(this, new GenericSoftwareRowChangeEvent((GenericSoftwareRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (GenericSoftwareRowDeleting != null)
				{
					GenericSoftwareRowDeleting(this, new GenericSoftwareRowChangeEvent((GenericSoftwareRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class GenericSoftwareRow : DataRow
		{
			private GenericSoftwareDataTable tableGenericSoftware;

			internal GenericSoftwareRow(DataRowBuilder rb)
				: base(rb)
			{
				tableGenericSoftware = (GenericSoftwareDataTable)base.Table;
			}

			public string DriverVersion
			{
				get { return (string)base[tableGenericSoftware.DriverVersionColumn]; }
				set { base[tableGenericSoftware.DriverVersionColumn] = value; }
			}

			public SoftwareOptionsRow SoftwareOptionsRow
			{
				get { return (SoftwareOptionsRow)GetParentRow(base.Table.ParentRelations["SoftwareOptions_GenericSoftware"]); }
				set { SetParentRow(value, base.Table.ParentRelations["SoftwareOptions_GenericSoftware"]); }
			}
		}

		[DebuggerStepThrough]
		public class GenericSoftwareRowChangeEvent : EventArgs
		{
			private GenericSoftwareRow eventRow;

			private DataRowAction eventAction;

			public GenericSoftwareRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public GenericSoftwareRowChangeEvent(GenericSoftwareRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class DEESoftwareOptionsDataTable : DataTable, IEnumerable
		{
			private DataColumn columnSSXFile;
			private DataColumn columnDEEVersion;
			private DataColumn columnNumInstruments;
			private DataColumn columnNumChannels;
			private DataColumn columnDEEPlayMode;
			private DataColumn columnSMCFile;
			private DataColumn columnSoftwareOptions_Id;

			public event DEESoftwareOptionsRowChangeEventHandler DEESoftwareOptionsRowChanged;
			public event DEESoftwareOptionsRowChangeEventHandler DEESoftwareOptionsRowChanging;
			public event DEESoftwareOptionsRowChangeEventHandler DEESoftwareOptionsRowDeleted;
			public event DEESoftwareOptionsRowChangeEventHandler DEESoftwareOptionsRowDeleting;

			internal DEESoftwareOptionsDataTable()
				: base("DEESoftwareOptions")
			{
				InitClass();
			}

			internal DEESoftwareOptionsDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn SSXFileColumn => columnSSXFile;
			internal DataColumn DEEVersionColumn => columnDEEVersion;
			internal DataColumn NumInstrumentsColumn => columnNumInstruments;
			internal DataColumn NumChannelsColumn => columnNumChannels;
			internal DataColumn DEEPlayModeColumn => columnDEEPlayMode;
			internal DataColumn SMCFileColumn => columnSMCFile;
			internal DataColumn SoftwareOptions_IdColumn => columnSoftwareOptions_Id;

			public DEESoftwareOptionsRow this[int index] => (DEESoftwareOptionsRow)base.Rows[index];

			public DEESoftwareOptionsRow AddDEESoftwareOptionsRow(string SSXFile, string DEEVersion, int NumInstruments, int NumChannels, string DEEPlayMode, string SMCFile, SoftwareOptionsRow parentSoftwareOptionsRowBySoftwareOptions_DEESoftwareOptions)
			{
				DEESoftwareOptionsRow row = (DEESoftwareOptionsRow)NewRow();
				row.ItemArray = new object[] { SSXFile, DEEVersion, NumInstruments, NumChannels, DEEPlayMode, SMCFile, parentSoftwareOptionsRowBySoftwareOptions_DEESoftwareOptions[((SoftwareOptionsDataTable)parentSoftwareOptionsRowBySoftwareOptions_DEESoftwareOptions.Table).SoftwareOptions_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				DEESoftwareOptionsDataTable cln = (DEESoftwareOptionsDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new DEESoftwareOptionsDataTable();
			}

			internal void InitVars()
			{
				columnSSXFile = base.Columns["SSXFile"];
				columnDEEVersion = base.Columns["DEEVersion"];
				columnNumInstruments = base.Columns["NumInstruments"];
				columnNumChannels = base.Columns["NumChannels"];
				columnDEEPlayMode = base.Columns["DEEPlayMode"];
				columnSMCFile = base.Columns["SMCFile"];
				columnSoftwareOptions_Id = base.Columns["SoftwareOptions_Id"];
			}

			private void InitClass()
			{
				columnSSXFile = new DataColumn("SSXFile", typeof(string), null, MappingType.Attribute);
				base.Columns.Add(columnSSXFile);
				columnSSXFile.Namespace = "";
				columnDEEVersion = new DataColumn("DEEVersion", typeof(string), null, MappingType.Attribute);
				base.Columns.Add(columnDEEVersion);
				columnDEEVersion.Namespace = "";
				columnNumInstruments = new DataColumn("NumInstruments", typeof(int), null, MappingType.Attribute);
				base.Columns.Add(columnNumInstruments);
				columnNumInstruments.Namespace = "";
				columnNumChannels = new DataColumn("NumChannels", typeof(int), null, MappingType.Attribute);
				base.Columns.Add(columnNumChannels);
				columnNumChannels.Namespace = "";
				columnDEEPlayMode = new DataColumn("DEEPlayMode", typeof(string), null, MappingType.Attribute);
				base.Columns.Add(columnDEEPlayMode);
				columnDEEPlayMode.Namespace = "";
				columnSMCFile = new DataColumn("SMCFile", typeof(string), null, MappingType.Attribute);
				base.Columns.Add(columnSMCFile);
				columnSMCFile.Namespace = "";
				columnSoftwareOptions_Id = new DataColumn("SoftwareOptions_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnSoftwareOptions_Id);
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new DEESoftwareOptionsRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(DEESoftwareOptionsRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (DEESoftwareOptionsRowChanged != null)
				{
					DEESoftwareOptionsRowChanged(this, new DEESoftwareOptionsRowChangeEvent((DEESoftwareOptionsRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (DEESoftwareOptionsRowChanging != null)
				{
					DEESoftwareOptionsRowChanging(this, new DEESoftwareOptionsRowChangeEvent((DEESoftwareOptionsRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (DEESoftwareOptionsRowDeleted != null)
				{
					DEESoftwareOptionsRowDeleted(this, new DEESoftwareOptionsRowChangeEvent((DEESoftwareOptionsRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (DEESoftwareOptionsRowDeleting != null)
				{
					DEESoftwareOptionsRowDeleting(this, new DEESoftwareOptionsRowChangeEvent((DEESoftwareOptionsRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class DEESoftwareOptionsRow : DataRow
		{
			private DEESoftwareOptionsDataTable tableDEESoftwareOptions;

			internal DEESoftwareOptionsRow(DataRowBuilder rb)
				: base(rb)
			{
				tableDEESoftwareOptions = (DEESoftwareOptionsDataTable)base.Table;
			}

			public string SSXFile
			{
				get { return (string)base[tableDEESoftwareOptions.SSXFileColumn]; }
				set { base[tableDEESoftwareOptions.SSXFileColumn] = value; }
			}

			public string DEEVersion
			{
				get { return (string)base[tableDEESoftwareOptions.DEEVersionColumn]; }
				set { base[tableDEESoftwareOptions.DEEVersionColumn] = value; }
			}

			public int NumInstruments
			{
				get { return (int)base[tableDEESoftwareOptions.NumInstrumentsColumn]; }
				set { base[tableDEESoftwareOptions.NumInstrumentsColumn] = value; }
			}

			public int NumChannels
			{
				get { return (int)base[tableDEESoftwareOptions.NumChannelsColumn]; }
				set { base[tableDEESoftwareOptions.NumChannelsColumn] = value; }
			}

			public string DEEPlayMode
			{
				get { return (string)base[tableDEESoftwareOptions.DEEPlayModeColumn]; }
				set { base[tableDEESoftwareOptions.DEEPlayModeColumn] = value; }
			}

			public string SMCFile
			{
				get { return (string)base[tableDEESoftwareOptions.SMCFileColumn]; }
				set { base[tableDEESoftwareOptions.SMCFileColumn] = value; }
			}

			public SoftwareOptionsRow SoftwareOptionsRow
			{
				get { return (SoftwareOptionsRow)GetParentRow(base.Table.ParentRelations["SoftwareOptions_DEESoftwareOptions"]); }
				set { SetParentRow(value, base.Table.ParentRelations["SoftwareOptions_DEESoftwareOptions"]); }
			}
		}

		[DebuggerStepThrough]
		public class DEESoftwareOptionsRowChangeEvent : EventArgs
		{
			private DEESoftwareOptionsRow eventRow;

			private DataRowAction eventAction;

			public DEESoftwareOptionsRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public DEESoftwareOptionsRowChangeEvent(DEESoftwareOptionsRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class SuiteDataTable : DataTable, IEnumerable
		{
			private DataColumn columnInstrumentHandleRoot;
			private DataColumn columnSuite_Id;
			private DataColumn columnMiroriaSystem_Id;

			public event SuiteRowChangeEventHandler SuiteRowChanged;
			public event SuiteRowChangeEventHandler SuiteRowChanging;
			public event SuiteRowChangeEventHandler SuiteRowDeleted;
			public event SuiteRowChangeEventHandler SuiteRowDeleting;

			internal SuiteDataTable()
				: base("Suite")
			{
				InitClass();
			}

			internal SuiteDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn InstrumentHandleRootColumn => columnInstrumentHandleRoot;
			internal DataColumn Suite_IdColumn => columnSuite_Id;
			internal DataColumn MiroriaSystem_IdColumn => columnMiroriaSystem_Id;

			public SuiteRow this[int index] => (SuiteRow)base.Rows[index];

			public SuiteRow AddSuiteRow(string InstrumentHandleRoot, MiroriaSystemRow parentMiroriaSystemRowByMiroriaSystem_Suite)
			{
				SuiteRow row = (SuiteRow)NewRow();
				row.ItemArray = new object[] { InstrumentHandleRoot, null, parentMiroriaSystemRowByMiroriaSystem_Suite[((MiroriaSystemDataTable)parentMiroriaSystemRowByMiroriaSystem_Suite.Table).MiroriaSystem_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				SuiteDataTable cln = (SuiteDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new SuiteDataTable();
			}

			internal void InitVars()
			{
				columnInstrumentHandleRoot = base.Columns["InstrumentHandleRoot"];
				columnSuite_Id = base.Columns["Suite_Id"];
				columnMiroriaSystem_Id = base.Columns["MiroriaSystem_Id"];
			}

			private void InitClass()
			{
				columnInstrumentHandleRoot = new DataColumn("InstrumentHandleRoot", typeof(string), null, MappingType.Attribute);
				base.Columns.Add(columnInstrumentHandleRoot);
				columnInstrumentHandleRoot.Namespace = "";
				columnSuite_Id = new DataColumn("Suite_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnSuite_Id);
				columnMiroriaSystem_Id = new DataColumn("MiroriaSystem_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnMiroriaSystem_Id);
				Constraints.Add(new UniqueConstraint("Constraint1", new DataColumn[] { columnSuite_Id }, true));
				columnSuite_Id.AutoIncrement = true;
				columnSuite_Id.AllowDBNull = false;
				columnSuite_Id.Unique = true;
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new SuiteRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(SuiteRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (SuiteRowChanged != null)
				{
					SuiteRowChanged(this, new SuiteRowChangeEvent((SuiteRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (SuiteRowChanging != null)
				{
					SuiteRowChanging(this, new SuiteRowChangeEvent((SuiteRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (SuiteRowDeleted != null)
				{
					SuiteRowDeleted(this, new SuiteRowChangeEvent((SuiteRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (SuiteRowDeleting != null)
				{
					SuiteRowDeleting(this, new SuiteRowChangeEvent((SuiteRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class SuiteRow : DataRow
		{
			private SuiteDataTable tableSuite;

			internal SuiteRow(DataRowBuilder rb)
				: base(rb)
			{
				tableSuite = (SuiteDataTable)base.Table;
			}

			public string InstrumentHandleRoot
			{
				get { return (string)base[tableSuite.InstrumentHandleRootColumn]; }
				set { base[tableSuite.InstrumentHandleRootColumn] = value; }
			}

			public MiroriaSystemRow MiroriaSystemRow
			{
				get { return (MiroriaSystemRow)GetParentRow(base.Table.ParentRelations["MiroriaSystem_Suite"]); }
				set { SetParentRow(value, base.Table.ParentRelations["MiroriaSystem_Suite"]); }
			}

			public SuiteSettingsRow[] GetSuiteSettingsRows()
			{
				return (SuiteSettingsRow[])GetChildRows(base.Table.ChildRelations["Suite_SuiteSettings"]);
			}
		}

		[DebuggerStepThrough]
		public class SuiteRowChangeEvent : EventArgs
		{
			private SuiteRow eventRow;

			private DataRowAction eventAction;

			public SuiteRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public SuiteRowChangeEvent(SuiteRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class SuiteSettingsDataTable : DataTable, IEnumerable
		{
			private DataColumn columnIsInSync;
			private DataColumn columnCorrMode;
			private DataColumn columnSuiteSettings_Id;
			private DataColumn columnSuite_Id;

			public event SuiteSettingsRowChangeEventHandler SuiteSettingsRowChanged;
			public event SuiteSettingsRowChangeEventHandler SuiteSettingsRowChanging;
			public event SuiteSettingsRowChangeEventHandler SuiteSettingsRowDeleted;
			public event SuiteSettingsRowChangeEventHandler SuiteSettingsRowDeleting;

			internal SuiteSettingsDataTable()
				: base("SuiteSettings")
			{
				InitClass();
			}

			internal SuiteSettingsDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn IsInSyncColumn => columnIsInSync;
			internal DataColumn CorrModeColumn => columnCorrMode;
			internal DataColumn SuiteSettings_IdColumn => columnSuiteSettings_Id;
			internal DataColumn Suite_IdColumn => columnSuite_Id;

			public SuiteSettingsRow this[int index] => (SuiteSettingsRow)base.Rows[index];

			public SuiteSettingsRow AddSuiteSettingsRow(bool IsInSync, string CorrMode, SuiteRow parentSuiteRowBySuite_SuiteSettings)
			{
				SuiteSettingsRow row = (SuiteSettingsRow)NewRow();
				row.ItemArray = new object[] { IsInSync, CorrMode, null, parentSuiteRowBySuite_SuiteSettings[((SuiteDataTable)parentSuiteRowBySuite_SuiteSettings.Table).Suite_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				SuiteSettingsDataTable cln = (SuiteSettingsDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new SuiteSettingsDataTable();
			}

			internal void InitVars()
			{
				columnIsInSync = base.Columns["IsInSync"];
				columnCorrMode = base.Columns["CorrMode"];
				columnSuiteSettings_Id = base.Columns["SuiteSettings_Id"];
				columnSuite_Id = base.Columns["Suite_Id"];
			}

			private void InitClass()
			{
				columnIsInSync = new DataColumn("IsInSync", typeof(bool), null, MappingType.Attribute);
				base.Columns.Add(columnIsInSync);
				columnIsInSync.Namespace = "";
				columnCorrMode = new DataColumn("CorrMode", typeof(string), null, MappingType.Attribute);
				base.Columns.Add(columnCorrMode);
				columnCorrMode.Namespace = "";
				columnSuiteSettings_Id = new DataColumn("SuiteSettings_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnSuiteSettings_Id);
				columnSuite_Id = new DataColumn("Suite_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnSuite_Id);
				Constraints.Add(new UniqueConstraint("Constraint1", new DataColumn[] { columnSuiteSettings_Id }, true));
				columnSuiteSettings_Id.AutoIncrement = true;
				columnSuiteSettings_Id.AllowDBNull = false;
				columnSuiteSettings_Id.Unique = true;
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new SuiteSettingsRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(SuiteSettingsRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (SuiteSettingsRowChanged != null)
				{
					SuiteSettingsRowChanged(this, new SuiteSettingsRowChangeEvent((SuiteSettingsRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (SuiteSettingsRowChanging != null)
				{
					SuiteSettingsRowChanging(this, new SuiteSettingsRowChangeEvent((SuiteSettingsRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (SuiteSettingsRowDeleted != null)
				{
					SuiteSettingsRowDeleted(this, new SuiteSettingsRowChangeEvent((SuiteSettingsRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (SuiteSettingsRowDeleting != null)
				{
					SuiteSettingsRowDeleting(this, new SuiteSettingsRowChangeEvent((SuiteSettingsRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class SuiteSettingsRow : DataRow
		{
			private SuiteSettingsDataTable tableSuiteSettings;

			internal SuiteSettingsRow(DataRowBuilder rb)
				: base(rb)
			{
				tableSuiteSettings = (SuiteSettingsDataTable)base.Table;
			}

			public bool IsInSync
			{
				get { return (bool)base[tableSuiteSettings.IsInSyncColumn]; }
				set { base[tableSuiteSettings.IsInSyncColumn] = value; }
			}

			public string CorrMode
			{
				get { return (string)base[tableSuiteSettings.CorrModeColumn]; }
				set { base[tableSuiteSettings.CorrModeColumn] = value; }
			}

			public SuiteRow SuiteRow
			{
				get { return (SuiteRow)GetParentRow(base.Table.ParentRelations["Suite_SuiteSettings"]); }
				set { SetParentRow(value, base.Table.ParentRelations["Suite_SuiteSettings"]); }
			}

			public CorrMatrixRow[] GetCorrMatrixRows()
			{
				return (CorrMatrixRow[])GetChildRows(base.Table.ChildRelations["SuiteSettings_CorrMatrix"]);
			}
		}

		[DebuggerStepThrough]
		public class SuiteSettingsRowChangeEvent : EventArgs
		{
			private SuiteSettingsRow eventRow;

			private DataRowAction eventAction;

			public SuiteSettingsRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public SuiteSettingsRowChangeEvent(SuiteSettingsRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class CorrMatrixDataTable : DataTable, IEnumerable
		{
			private DataColumn columnCorrMatrix_Id;
			private DataColumn columnSuiteSettings_Id;

			public event CorrMatrixRowChangeEventHandler CorrMatrixRowChanged;
			public event CorrMatrixRowChangeEventHandler CorrMatrixRowChanging;
			public event CorrMatrixRowChangeEventHandler CorrMatrixRowDeleted;
			public event CorrMatrixRowChangeEventHandler CorrMatrixRowDeleting;

			internal CorrMatrixDataTable()
				: base("CorrMatrix")
			{
				InitClass();
			}

			internal CorrMatrixDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn CorrMatrix_IdColumn => columnCorrMatrix_Id;
			internal DataColumn SuiteSettings_IdColumn => columnSuiteSettings_Id;

			public CorrMatrixRow this[int index] => (CorrMatrixRow)base.Rows[index];

			public CorrMatrixRow AddCorrMatrixRow(SuiteSettingsRow parentSuiteSettingsRowBySuiteSettings_CorrMatrix)
			{
				CorrMatrixRow row = (CorrMatrixRow)NewRow();
				row.ItemArray = new object[] { null, parentSuiteSettingsRowBySuiteSettings_CorrMatrix[((SuiteSettingsDataTable)parentSuiteSettingsRowBySuiteSettings_CorrMatrix.Table).SuiteSettings_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				CorrMatrixDataTable cln = (CorrMatrixDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new CorrMatrixDataTable();
			}

			internal void InitVars()
			{
				columnCorrMatrix_Id = base.Columns["CorrMatrix_Id"];
				columnSuiteSettings_Id = base.Columns["SuiteSettings_Id"];
			}

			private void InitClass()
			{
				columnCorrMatrix_Id = new DataColumn("CorrMatrix_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnCorrMatrix_Id);
				columnSuiteSettings_Id = new DataColumn("SuiteSettings_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnSuiteSettings_Id);
				Constraints.Add(new UniqueConstraint("Constraint1", new DataColumn[] { columnCorrMatrix_Id }, true));
				columnCorrMatrix_Id.AutoIncrement = true;
				columnCorrMatrix_Id.AllowDBNull = false;
				columnCorrMatrix_Id.Unique = true;
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new CorrMatrixRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(CorrMatrixRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (CorrMatrixRowChanged != null)
				{
					CorrMatrixRowChanged(this, new CorrMatrixRowChangeEvent((CorrMatrixRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (CorrMatrixRowChanging != null)
				{
					CorrMatrixRowChanging(this, new CorrMatrixRowChangeEvent((CorrMatrixRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (CorrMatrixRowDeleted != null)
				{
					CorrMatrixRowDeleted(this, new CorrMatrixRowChangeEvent((CorrMatrixRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (CorrMatrixRowDeleting != null)
				{
					CorrMatrixRowDeleting(this, new CorrMatrixRowChangeEvent((CorrMatrixRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class CorrMatrixRow : DataRow
		{
			private CorrMatrixDataTable tableCorrMatrix;

			internal CorrMatrixRow(DataRowBuilder rb)
				: base(rb)
			{
				tableCorrMatrix = (CorrMatrixDataTable)base.Table;
			}

			public SuiteSettingsRow SuiteSettingsRow
			{
				get { return (SuiteSettingsRow)GetParentRow(base.Table.ParentRelations["SuiteSettings_CorrMatrix"]); }
				set { SetParentRow(value, base.Table.ParentRelations["SuiteSettings_CorrMatrix"]); }
			}

			public CorrMatrixCoeffRow[] GetCorrMatrixCoeffRows()
			{
				return (CorrMatrixCoeffRow[])GetChildRows(base.Table.ChildRelations["CorrMatrix_CorrMatrixCoeff"]);
			}
		}

		[DebuggerStepThrough]
		public class CorrMatrixRowChangeEvent : EventArgs
		{
			private CorrMatrixRow eventRow;

			private DataRowAction eventAction;

			public CorrMatrixRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public CorrMatrixRowChangeEvent(CorrMatrixRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class CorrMatrixCoeffDataTable : DataTable, IEnumerable
		{
			private DataColumn columnValue;
			private DataColumn columnCorrMatrix_Id;

			public event CorrMatrixCoeffRowChangeEventHandler CorrMatrixCoeffRowChanged;
			public event CorrMatrixCoeffRowChangeEventHandler CorrMatrixCoeffRowChanging;
			public event CorrMatrixCoeffRowChangeEventHandler CorrMatrixCoeffRowDeleted;
			public event CorrMatrixCoeffRowChangeEventHandler CorrMatrixCoeffRowDeleting;

			internal CorrMatrixCoeffDataTable()
				: base("CorrMatrixCoeff")
			{
				InitClass();
			}

			internal CorrMatrixCoeffDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn ValueColumn => columnValue;
			internal DataColumn CorrMatrix_IdColumn => columnCorrMatrix_Id;

			public CorrMatrixCoeffRow this[int index] => (CorrMatrixCoeffRow)base.Rows[index];

			public CorrMatrixCoeffRow AddCorrMatrixCoeffRow(double Value, CorrMatrixRow parentCorrMatrixRowByCorrMatrix_CorrMatrixCoeff)
			{
				CorrMatrixCoeffRow row = (CorrMatrixCoeffRow)NewRow();
				row.ItemArray = new object[] { Value, parentCorrMatrixRowByCorrMatrix_CorrMatrixCoeff[((CorrMatrixDataTable)parentCorrMatrixRowByCorrMatrix_CorrMatrixCoeff.Table).CorrMatrix_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				CorrMatrixCoeffDataTable cln = (CorrMatrixCoeffDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new CorrMatrixCoeffDataTable();
			}

			internal void InitVars()
			{
				columnValue = base.Columns["Value"];
				columnCorrMatrix_Id = base.Columns["CorrMatrix_Id"];
			}

			private void InitClass()
			{
				columnValue = new DataColumn("Value", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnValue);
				columnValue.Namespace = "";
				columnCorrMatrix_Id = new DataColumn("CorrMatrix_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnCorrMatrix_Id);
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new CorrMatrixCoeffRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(CorrMatrixCoeffRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (CorrMatrixCoeffRowChanged != null)
				{
					CorrMatrixCoeffRowChanged(this, new CorrMatrixCoeffRowChangeEvent((CorrMatrixCoeffRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (CorrMatrixCoeffRowChanging != null)
				{
					CorrMatrixCoeffRowChanging(this, new CorrMatrixCoeffRowChangeEvent((CorrMatrixCoeffRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (CorrMatrixCoeffRowDeleted != null)
				{
					CorrMatrixCoeffRowDeleted(this, new CorrMatrixCoeffRowChangeEvent((CorrMatrixCoeffRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (CorrMatrixCoeffRowDeleting != null)
				{
					CorrMatrixCoeffRowDeleting(this, new CorrMatrixCoeffRowChangeEvent((CorrMatrixCoeffRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class CorrMatrixCoeffRow : DataRow
		{
			private CorrMatrixCoeffDataTable tableCorrMatrixCoeff;

			internal CorrMatrixCoeffRow(DataRowBuilder rb)
				: base(rb)
			{
				tableCorrMatrixCoeff = (CorrMatrixCoeffDataTable)base.Table;
			}

			public double Value
			{
				get { return (double)base[tableCorrMatrixCoeff.ValueColumn]; }
				set { base[tableCorrMatrixCoeff.ValueColumn] = value; }
			}

			public CorrMatrixRow CorrMatrixRow
			{
				get { return (CorrMatrixRow)GetParentRow(base.Table.ParentRelations["CorrMatrix_CorrMatrixCoeff"]); }
				set { SetParentRow(value, base.Table.ParentRelations["CorrMatrix_CorrMatrixCoeff"]); }
			}
		}

		[DebuggerStepThrough]
		public class CorrMatrixCoeffRowChangeEvent : EventArgs
		{
			private CorrMatrixCoeffRow eventRow;

			private DataRowAction eventAction;

			public CorrMatrixCoeffRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public CorrMatrixCoeffRowChangeEvent(CorrMatrixCoeffRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class InstrumentDataTable : DataTable, IEnumerable
		{
			private DataColumn columnInstrumentHandle;
			private DataColumn columnUnitNum;
			private DataColumn columnInstrument_Id;
			private DataColumn columnMiroriaSystem_Id;

			public event InstrumentRowChangeEventHandler InstrumentRowChanged;
			public event InstrumentRowChangeEventHandler InstrumentRowChanging;
			public event InstrumentRowChangeEventHandler InstrumentRowDeleted;
			public event InstrumentRowChangeEventHandler InstrumentRowDeleting;

			internal InstrumentDataTable()
				: base("Instrument")
			{
				InitClass();
			}

			internal InstrumentDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn InstrumentHandleColumn => columnInstrumentHandle;
			internal DataColumn UnitNumColumn => columnUnitNum;
			internal DataColumn Instrument_IdColumn => columnInstrument_Id;
			internal DataColumn MiroriaSystem_IdColumn => columnMiroriaSystem_Id;

			public InstrumentRow this[int index] => (InstrumentRow)base.Rows[index];

			public InstrumentRow AddInstrumentRow(string InstrumentHandle, int UnitNum, MiroriaSystemRow parentMiroriaSystemRowByMiroriaSystem_Instrument)
			{
				InstrumentRow row = (InstrumentRow)NewRow();
				row.ItemArray = new object[] { InstrumentHandle, UnitNum, null, parentMiroriaSystemRowByMiroriaSystem_Instrument[((MiroriaSystemDataTable)parentMiroriaSystemRowByMiroriaSystem_Instrument.Table).MiroriaSystem_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				InstrumentDataTable cln = (InstrumentDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new InstrumentDataTable();
			}

			internal void InitVars()
			{
				columnInstrumentHandle = base.Columns["InstrumentHandle"];
				columnUnitNum = base.Columns["UnitNum"];
				columnInstrument_Id = base.Columns["Instrument_Id"];
				columnMiroriaSystem_Id = base.Columns["MiroriaSystem_Id"];
			}

			private void InitClass()
			{
				columnInstrumentHandle = new DataColumn("InstrumentHandle", typeof(string), null, MappingType.Attribute);
				base.Columns.Add(columnInstrumentHandle);
				columnInstrumentHandle.Namespace = "";
				columnUnitNum = new DataColumn("UnitNum", typeof(int), null, MappingType.Attribute);
				base.Columns.Add(columnUnitNum);
				columnUnitNum.Namespace = "";
				columnInstrument_Id = new DataColumn("Instrument_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnInstrument_Id);
				columnMiroriaSystem_Id = new DataColumn("MiroriaSystem_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnMiroriaSystem_Id);
				Constraints.Add(new UniqueConstraint("Constraint1", new DataColumn[] { columnInstrument_Id }, true));
				columnInstrument_Id.AutoIncrement = true;
				columnInstrument_Id.AllowDBNull = false;
				columnInstrument_Id.Unique = true;
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new InstrumentRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(InstrumentRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (InstrumentRowChanged != null)
				{
					InstrumentRowChanged(this, new InstrumentRowChangeEvent((InstrumentRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (InstrumentRowChanging != null)
				{
					InstrumentRowChanging(this, new InstrumentRowChangeEvent((InstrumentRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (InstrumentRowDeleted != null)
				{
					InstrumentRowDeleted(this, new InstrumentRowChangeEvent((InstrumentRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (InstrumentRowDeleting != null)
				{
					InstrumentRowDeleting(this, new InstrumentRowChangeEvent((InstrumentRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class InstrumentRow : DataRow
		{
			private InstrumentDataTable tableInstrument;

			internal InstrumentRow(DataRowBuilder rb)
				: base(rb)
			{
				tableInstrument = (InstrumentDataTable)base.Table;
			}

			public string InstrumentHandle
			{
				get { return (string)base[tableInstrument.InstrumentHandleColumn]; }
				set { base[tableInstrument.InstrumentHandleColumn] = value; }
			}

			public int UnitNum
			{
				get { return (int)base[tableInstrument.UnitNumColumn]; }
				set { base[tableInstrument.UnitNumColumn] = value; }
			}

			public MiroriaSystemRow MiroriaSystemRow
			{
				get { return (MiroriaSystemRow)GetParentRow(base.Table.ParentRelations["MiroriaSystem_Instrument"]); }
				set { SetParentRow(value, base.Table.ParentRelations["MiroriaSystem_Instrument"]); }
			}

			public WirelessChannelEmulatorRow[] GetWirelessChannelEmulatorRows()
			{
				return (WirelessChannelEmulatorRow[])GetChildRows(base.Table.ChildRelations["Instrument_WirelessChannelEmulator"]);
			}

			public WirelessInterfererRow[] GetWirelessInterfererRows()
			{
				return (WirelessInterfererRow[])GetChildRows(base.Table.ChildRelations["Instrument_WirelessInterferer"]);
			}
		}

		[DebuggerStepThrough]
		public class InstrumentRowChangeEvent : EventArgs
		{
			private InstrumentRow eventRow;

			private DataRowAction eventAction;

			public InstrumentRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public InstrumentRowChangeEvent(InstrumentRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class WirelessChannelEmulatorDataTable : DataTable, IEnumerable
		{
			private DataColumn columnRFFrequencyMode;
			private DataColumn columnWirelessChannelEmulator_Id;
			private DataColumn columnInstrument_Id;

			public event WirelessChannelEmulatorRowChangeEventHandler WirelessChannelEmulatorRowChanged;
			public event WirelessChannelEmulatorRowChangeEventHandler WirelessChannelEmulatorRowChanging;
			public event WirelessChannelEmulatorRowChangeEventHandler WirelessChannelEmulatorRowDeleted;
			public event WirelessChannelEmulatorRowChangeEventHandler WirelessChannelEmulatorRowDeleting;

			internal WirelessChannelEmulatorDataTable()
				: base("WirelessChannelEmulator")
			{
				InitClass();
			}

			internal WirelessChannelEmulatorDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn RFFrequencyModeColumn => columnRFFrequencyMode;
			internal DataColumn WirelessChannelEmulator_IdColumn => columnWirelessChannelEmulator_Id;
			internal DataColumn Instrument_IdColumn => columnInstrument_Id;

			public WirelessChannelEmulatorRow this[int index] => (WirelessChannelEmulatorRow)base.Rows[index];

			public WirelessChannelEmulatorRow AddWirelessChannelEmulatorRow(string RFFrequencyMode, InstrumentRow parentInstrumentRowByInstrument_WirelessChannelEmulator)
			{
				WirelessChannelEmulatorRow row = (WirelessChannelEmulatorRow)NewRow();
				row.ItemArray = new object[] { RFFrequencyMode, null, parentInstrumentRowByInstrument_WirelessChannelEmulator[((InstrumentDataTable)parentInstrumentRowByInstrument_WirelessChannelEmulator.Table).Instrument_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				WirelessChannelEmulatorDataTable cln = (WirelessChannelEmulatorDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new WirelessChannelEmulatorDataTable();
			}

			internal void InitVars()
			{
				columnRFFrequencyMode = base.Columns["RFFrequencyMode"];
				columnWirelessChannelEmulator_Id = base.Columns["WirelessChannelEmulator_Id"];
				columnInstrument_Id = base.Columns["Instrument_Id"];
			}

			private void InitClass()
			{
				columnRFFrequencyMode = new DataColumn("RFFrequencyMode", typeof(string), null, MappingType.Attribute);
				base.Columns.Add(columnRFFrequencyMode);
				columnRFFrequencyMode.Namespace = "";
				columnWirelessChannelEmulator_Id = new DataColumn("WirelessChannelEmulator_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnWirelessChannelEmulator_Id);
				columnInstrument_Id = new DataColumn("Instrument_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnInstrument_Id);
				Constraints.Add(new UniqueConstraint("Constraint1", new DataColumn[] { columnWirelessChannelEmulator_Id }, true));
				columnWirelessChannelEmulator_Id.AutoIncrement = true;
				columnWirelessChannelEmulator_Id.AllowDBNull = false;
				columnWirelessChannelEmulator_Id.Unique = true;
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new WirelessChannelEmulatorRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(WirelessChannelEmulatorRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (WirelessChannelEmulatorRowChanged != null)
				{
					WirelessChannelEmulatorRowChanged(this, new WirelessChannelEmulatorRowChangeEvent((WirelessChannelEmulatorRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (WirelessChannelEmulatorRowChanging != null)
				{
					WirelessChannelEmulatorRowChanging(this, new WirelessChannelEmulatorRowChangeEvent((WirelessChannelEmulatorRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (WirelessChannelEmulatorRowDeleted != null)
				{
					WirelessChannelEmulatorRowDeleted(this, new WirelessChannelEmulatorRowChangeEvent((WirelessChannelEmulatorRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (WirelessChannelEmulatorRowDeleting != null)
				{
					WirelessChannelEmulatorRowDeleting(this, new WirelessChannelEmulatorRowChangeEvent((WirelessChannelEmulatorRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class WirelessChannelEmulatorRow : DataRow
		{
			private WirelessChannelEmulatorDataTable tableWirelessChannelEmulator;

			internal WirelessChannelEmulatorRow(DataRowBuilder rb)
				: base(rb)
			{
				tableWirelessChannelEmulator = (WirelessChannelEmulatorDataTable)base.Table;
			}

			public string RFFrequencyMode
			{
				get { return (string)base[tableWirelessChannelEmulator.RFFrequencyModeColumn]; }
				set { base[tableWirelessChannelEmulator.RFFrequencyModeColumn] = value; }
			}

			public InstrumentRow InstrumentRow
			{
				get { return (InstrumentRow)GetParentRow(base.Table.ParentRelations["Instrument_WirelessChannelEmulator"]); }
				set { SetParentRow(value, base.Table.ParentRelations["Instrument_WirelessChannelEmulator"]); }
			}

			public CorrelationRow[] GetCorrelationRows()
			{
				return (CorrelationRow[])GetChildRows(base.Table.ChildRelations["WirelessChannelEmulator_Correlation"]);
			}

			public WChEChannelRow[] GetWChEChannelRows()
			{
				return (WChEChannelRow[])GetChildRows(base.Table.ChildRelations["WirelessChannelEmulator_WChEChannel"]);
			}
		}

		[DebuggerStepThrough]
		public class WirelessChannelEmulatorRowChangeEvent : EventArgs
		{
			private WirelessChannelEmulatorRow eventRow;

			private DataRowAction eventAction;

			public WirelessChannelEmulatorRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public WirelessChannelEmulatorRowChangeEvent(WirelessChannelEmulatorRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class CorrelationDataTable : DataTable, IEnumerable
		{
			private DataColumn columnRayleighCorrMode;
			private DataColumn columnCorrelation_Id;
			private DataColumn columnWirelessChannelEmulator_Id;

			public event CorrelationRowChangeEventHandler CorrelationRowChanged;
			public event CorrelationRowChangeEventHandler CorrelationRowChanging;
			public event CorrelationRowChangeEventHandler CorrelationRowDeleted;
			public event CorrelationRowChangeEventHandler CorrelationRowDeleting;

			internal CorrelationDataTable()
				: base("Correlation")
			{
				InitClass();
			}

			internal CorrelationDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn RayleighCorrModeColumn => columnRayleighCorrMode;
			internal DataColumn Correlation_IdColumn => columnCorrelation_Id;
			internal DataColumn WirelessChannelEmulator_IdColumn => columnWirelessChannelEmulator_Id;

			public CorrelationRow this[int index] => (CorrelationRow)base.Rows[index];

			public CorrelationRow AddCorrelationRow(string RayleighCorrMode, WirelessChannelEmulatorRow parentWirelessChannelEmulatorRowByWirelessChannelEmulator_Correlation)
			{
				CorrelationRow row = (CorrelationRow)NewRow();
				row.ItemArray = new object[] { RayleighCorrMode, null, parentWirelessChannelEmulatorRowByWirelessChannelEmulator_Correlation[((WirelessChannelEmulatorDataTable)parentWirelessChannelEmulatorRowByWirelessChannelEmulator_Correlation.Table).WirelessChannelEmulator_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				CorrelationDataTable cln = (CorrelationDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new CorrelationDataTable();
			}

			internal void InitVars()
			{
				columnRayleighCorrMode = base.Columns["RayleighCorrMode"];
				columnCorrelation_Id = base.Columns["Correlation_Id"];
				columnWirelessChannelEmulator_Id = base.Columns["WirelessChannelEmulator_Id"];
			}

			private void InitClass()
			{
				columnRayleighCorrMode = new DataColumn("RayleighCorrMode", typeof(string), null, MappingType.Attribute);
				base.Columns.Add(columnRayleighCorrMode);
				columnRayleighCorrMode.Namespace = "";
				columnCorrelation_Id = new DataColumn("Correlation_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnCorrelation_Id);
				columnWirelessChannelEmulator_Id = new DataColumn("WirelessChannelEmulator_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnWirelessChannelEmulator_Id);
				Constraints.Add(new UniqueConstraint("Constraint1", new DataColumn[] { columnCorrelation_Id }, true));
				columnCorrelation_Id.AutoIncrement = true;
				columnCorrelation_Id.AllowDBNull = false;
				columnCorrelation_Id.Unique = true;
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new CorrelationRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(CorrelationRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (CorrelationRowChanged != null)
				{
					CorrelationRowChanged(this, new CorrelationRowChangeEvent((CorrelationRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (CorrelationRowChanging != null)
				{
					CorrelationRowChanging(this, new CorrelationRowChangeEvent((CorrelationRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (CorrelationRowDeleted != null)
				{
					CorrelationRowDeleted(this, new CorrelationRowChangeEvent((CorrelationRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (CorrelationRowDeleting != null)
				{
					CorrelationRowDeleting(this, new CorrelationRowChangeEvent((CorrelationRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class CorrelationRow : DataRow
		{
			private CorrelationDataTable tableCorrelation;

			internal CorrelationRow(DataRowBuilder rb)
				: base(rb)
			{
				tableCorrelation = (CorrelationDataTable)base.Table;
			}

			public string RayleighCorrMode
			{
				get { return (string)base[tableCorrelation.RayleighCorrModeColumn]; }
				set { base[tableCorrelation.RayleighCorrModeColumn] = value; }
			}

			public WirelessChannelEmulatorRow WirelessChannelEmulatorRow
			{
				get { return (WirelessChannelEmulatorRow)GetParentRow(base.Table.ParentRelations["WirelessChannelEmulator_Correlation"]); }
				set { SetParentRow(value, base.Table.ParentRelations["WirelessChannelEmulator_Correlation"]); }
			}

			public CorrelationVecRow[] GetCorrelationVecRows()
			{
				return (CorrelationVecRow[])GetChildRows(base.Table.ChildRelations["Correlation_CorrelationVec"]);
			}

			public AWGNCorrVecRow[] GetAWGNCorrVecRows()
			{
				return (AWGNCorrVecRow[])GetChildRows(base.Table.ChildRelations["Correlation_AWGNCorrVec"]);
			}
		}

		[DebuggerStepThrough]
		public class CorrelationRowChangeEvent : EventArgs
		{
			private CorrelationRow eventRow;

			private DataRowAction eventAction;

			public CorrelationRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public CorrelationRowChangeEvent(CorrelationRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class CorrelationVecDataTable : DataTable, IEnumerable
		{
			private DataColumn columnCorrelationVec_Id;
			private DataColumn columnCorrelation_Id;

			public event CorrelationVecRowChangeEventHandler CorrelationVecRowChanged;
			public event CorrelationVecRowChangeEventHandler CorrelationVecRowChanging;
			public event CorrelationVecRowChangeEventHandler CorrelationVecRowDeleted;
			public event CorrelationVecRowChangeEventHandler CorrelationVecRowDeleting;

			internal CorrelationVecDataTable()
				: base("CorrelationVec")
			{
				InitClass();
			}

			internal CorrelationVecDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn CorrelationVec_IdColumn => columnCorrelationVec_Id;
			internal DataColumn Correlation_IdColumn => columnCorrelation_Id;

			public CorrelationVecRow this[int index] => (CorrelationVecRow)base.Rows[index];

			public CorrelationVecRow AddCorrelationVecRow(CorrelationRow parentCorrelationRowByCorrelation_CorrelationVec)
			{
				CorrelationVecRow row = (CorrelationVecRow)NewRow();
				row.ItemArray = new object[] { null, parentCorrelationRowByCorrelation_CorrelationVec[((CorrelationDataTable)parentCorrelationRowByCorrelation_CorrelationVec.Table).Correlation_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				CorrelationVecDataTable cln = (CorrelationVecDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new CorrelationVecDataTable();
			}

			internal void InitVars()
			{
				columnCorrelationVec_Id = base.Columns["CorrelationVec_Id"];
				columnCorrelation_Id = base.Columns["Correlation_Id"];
			}

			private void InitClass()
			{
				columnCorrelationVec_Id = new DataColumn("CorrelationVec_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnCorrelationVec_Id);
				columnCorrelation_Id = new DataColumn("Correlation_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnCorrelation_Id);
				Constraints.Add(new UniqueConstraint("Constraint1", new DataColumn[] { columnCorrelationVec_Id }, true));
				columnCorrelationVec_Id.AutoIncrement = true;
				columnCorrelationVec_Id.AllowDBNull = false;
				columnCorrelationVec_Id.Unique = true;
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new CorrelationVecRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(CorrelationVecRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (CorrelationVecRowChanged != null)
				{
					CorrelationVecRowChanged(this, new CorrelationVecRowChangeEvent((CorrelationVecRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (CorrelationVecRowChanging != null)
				{
					CorrelationVecRowChanging(this, new CorrelationVecRowChangeEvent((CorrelationVecRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (CorrelationVecRowDeleted != null)
				{
					CorrelationVecRowDeleted(this, new CorrelationVecRowChangeEvent((CorrelationVecRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (CorrelationVecRowDeleting != null)
				{
					CorrelationVecRowDeleting(this, new CorrelationVecRowChangeEvent((CorrelationVecRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class CorrelationVecRow : DataRow
		{
			private CorrelationVecDataTable tableCorrelationVec;

			internal CorrelationVecRow(DataRowBuilder rb)
				: base(rb)
			{
				tableCorrelationVec = (CorrelationVecDataTable)base.Table;
			}

			public CorrelationRow CorrelationRow
			{
				get { return (CorrelationRow)GetParentRow(base.Table.ParentRelations["Correlation_CorrelationVec"]); }
				set { SetParentRow(value, base.Table.ParentRelations["Correlation_CorrelationVec"]); }
			}

			public CorrelationCoeffRow[] GetCorrelationCoeffRows()
			{
				return (CorrelationCoeffRow[])GetChildRows(base.Table.ChildRelations["CorrelationVec_CorrelationCoeff"]);
			}
		}

		[DebuggerStepThrough]
		public class CorrelationVecRowChangeEvent : EventArgs
		{
			private CorrelationVecRow eventRow;

			private DataRowAction eventAction;

			public CorrelationVecRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public CorrelationVecRowChangeEvent(CorrelationVecRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class CorrelationCoeffDataTable : DataTable, IEnumerable
		{
			private DataColumn columnValue;
			private DataColumn columnCorrelationVec_Id;

			public event CorrelationCoeffRowChangeEventHandler CorrelationCoeffRowChanged;
			public event CorrelationCoeffRowChangeEventHandler CorrelationCoeffRowChanging;
			public event CorrelationCoeffRowChangeEventHandler CorrelationCoeffRowDeleted;
			public event CorrelationCoeffRowChangeEventHandler CorrelationCoeffRowDeleting;

			internal CorrelationCoeffDataTable()
				: base("CorrelationCoeff")
			{
				InitClass();
			}

			internal CorrelationCoeffDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn ValueColumn => columnValue;
			internal DataColumn CorrelationVec_IdColumn => columnCorrelationVec_Id;

			public CorrelationCoeffRow this[int index] => (CorrelationCoeffRow)base.Rows[index];

			public CorrelationCoeffRow AddCorrelationCoeffRow(double Value, CorrelationVecRow parentCorrelationVecRowByCorrelationVec_CorrelationCoeff)
			{
				CorrelationCoeffRow row = (CorrelationCoeffRow)NewRow();
				row.ItemArray = new object[] { Value, parentCorrelationVecRowByCorrelationVec_CorrelationCoeff[((CorrelationVecDataTable)parentCorrelationVecRowByCorrelationVec_CorrelationCoeff.Table).CorrelationVec_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				CorrelationCoeffDataTable cln = (CorrelationCoeffDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new CorrelationCoeffDataTable();
			}

			internal void InitVars()
			{
				columnValue = base.Columns["Value"];
				columnCorrelationVec_Id = base.Columns["CorrelationVec_Id"];
			}

			private void InitClass()
			{
				columnValue = new DataColumn("Value", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnValue);
				columnValue.Namespace = "";
				columnCorrelationVec_Id = new DataColumn("CorrelationVec_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnCorrelationVec_Id);
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new CorrelationCoeffRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(CorrelationCoeffRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (CorrelationCoeffRowChanged != null)
				{
					CorrelationCoeffRowChanged(this, new CorrelationCoeffRowChangeEvent((CorrelationCoeffRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (CorrelationCoeffRowChanging != null)
				{
					CorrelationCoeffRowChanging(this, new CorrelationCoeffRowChangeEvent((CorrelationCoeffRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (CorrelationCoeffRowDeleted != null)
				{
					CorrelationCoeffRowDeleted(this, new CorrelationCoeffRowChangeEvent((CorrelationCoeffRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (CorrelationCoeffRowDeleting != null)
				{
					CorrelationCoeffRowDeleting(this, new CorrelationCoeffRowChangeEvent((CorrelationCoeffRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class CorrelationCoeffRow : DataRow
		{
			private CorrelationCoeffDataTable tableCorrelationCoeff;

			internal CorrelationCoeffRow(DataRowBuilder rb)
				: base(rb)
			{
				tableCorrelationCoeff = (CorrelationCoeffDataTable)base.Table;
			}

			public double Value
			{
				get { return (double)base[tableCorrelationCoeff.ValueColumn]; }
				set { base[tableCorrelationCoeff.ValueColumn] = value; }
			}

			public CorrelationVecRow CorrelationVecRow
			{
				get { return (CorrelationVecRow)GetParentRow(base.Table.ParentRelations["CorrelationVec_CorrelationCoeff"]); }
				set { SetParentRow(value, base.Table.ParentRelations["CorrelationVec_CorrelationCoeff"]); }
			}
		}

		[DebuggerStepThrough]
		public class CorrelationCoeffRowChangeEvent : EventArgs
		{
			private CorrelationCoeffRow eventRow;

			private DataRowAction eventAction;

			public CorrelationCoeffRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public CorrelationCoeffRowChangeEvent(CorrelationCoeffRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class AWGNCorrVecDataTable : DataTable, IEnumerable
		{
			private DataColumn columnAWGNCorrVec_Id;
			private DataColumn columnCorrelation_Id;

			public event AWGNCorrVecRowChangeEventHandler AWGNCorrVecRowChanged;
			public event AWGNCorrVecRowChangeEventHandler AWGNCorrVecRowChanging;
			public event AWGNCorrVecRowChangeEventHandler AWGNCorrVecRowDeleted;
			public event AWGNCorrVecRowChangeEventHandler AWGNCorrVecRowDeleting;

			internal AWGNCorrVecDataTable()
				: base("AWGNCorrVec")
			{
				InitClass();
			}

			internal AWGNCorrVecDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn AWGNCorrVec_IdColumn => columnAWGNCorrVec_Id;
			internal DataColumn Correlation_IdColumn => columnCorrelation_Id;

			public AWGNCorrVecRow this[int index] => (AWGNCorrVecRow)base.Rows[index];

			public AWGNCorrVecRow AddAWGNCorrVecRow(CorrelationRow parentCorrelationRowByCorrelation_AWGNCorrVec)
			{
				AWGNCorrVecRow row = (AWGNCorrVecRow)NewRow();
				row.ItemArray = new object[] { null, parentCorrelationRowByCorrelation_AWGNCorrVec[((CorrelationDataTable)parentCorrelationRowByCorrelation_AWGNCorrVec.Table).Correlation_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				AWGNCorrVecDataTable cln = (AWGNCorrVecDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new AWGNCorrVecDataTable();
			}

			internal void InitVars()
			{
				columnAWGNCorrVec_Id = base.Columns["AWGNCorrVec_Id"];
				columnCorrelation_Id = base.Columns["Correlation_Id"];
			}

			private void InitClass()
			{
				columnAWGNCorrVec_Id = new DataColumn("AWGNCorrVec_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnAWGNCorrVec_Id);
				columnCorrelation_Id = new DataColumn("Correlation_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnCorrelation_Id);
				Constraints.Add(new UniqueConstraint("Constraint1", new DataColumn[] { columnAWGNCorrVec_Id }, true));
				columnAWGNCorrVec_Id.AutoIncrement = true;
				columnAWGNCorrVec_Id.AllowDBNull = false;
				columnAWGNCorrVec_Id.Unique = true;
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new AWGNCorrVecRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(AWGNCorrVecRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (AWGNCorrVecRowChanged != null)
				{
					AWGNCorrVecRowChanged(this, new AWGNCorrVecRowChangeEvent((AWGNCorrVecRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (AWGNCorrVecRowChanging != null)
				{
					AWGNCorrVecRowChanging(this, new AWGNCorrVecRowChangeEvent((AWGNCorrVecRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (AWGNCorrVecRowDeleted != null)
				{
					AWGNCorrVecRowDeleted(this, new AWGNCorrVecRowChangeEvent((AWGNCorrVecRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (AWGNCorrVecRowDeleting != null)
				{
					AWGNCorrVecRowDeleting(this, new AWGNCorrVecRowChangeEvent((AWGNCorrVecRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class AWGNCorrVecRow : DataRow
		{
			private AWGNCorrVecDataTable tableAWGNCorrVec;

			internal AWGNCorrVecRow(DataRowBuilder rb)
				: base(rb)
			{
				tableAWGNCorrVec = (AWGNCorrVecDataTable)base.Table;
			}

			public CorrelationRow CorrelationRow
			{
				get { return (CorrelationRow)GetParentRow(base.Table.ParentRelations["Correlation_AWGNCorrVec"]); }
				set { SetParentRow(value, base.Table.ParentRelations["Correlation_AWGNCorrVec"]); }
			}

			public AWGNCorrCoeffRow[] GetAWGNCorrCoeffRows()
			{
				return (AWGNCorrCoeffRow[])GetChildRows(base.Table.ChildRelations["AWGNCorrVec_AWGNCorrCoeff"]);
			}
		}

		[DebuggerStepThrough]
		public class AWGNCorrVecRowChangeEvent : EventArgs
		{
			private AWGNCorrVecRow eventRow;

			private DataRowAction eventAction;

			public AWGNCorrVecRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public AWGNCorrVecRowChangeEvent(AWGNCorrVecRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class AWGNCorrCoeffDataTable : DataTable, IEnumerable
		{
			private DataColumn columnValue;
			private DataColumn columnAWGNCorrVec_Id;

			public event AWGNCorrCoeffRowChangeEventHandler AWGNCorrCoeffRowChanged;
			public event AWGNCorrCoeffRowChangeEventHandler AWGNCorrCoeffRowChanging;
			public event AWGNCorrCoeffRowChangeEventHandler AWGNCorrCoeffRowDeleted;
			public event AWGNCorrCoeffRowChangeEventHandler AWGNCorrCoeffRowDeleting;

			internal AWGNCorrCoeffDataTable()
				: base("AWGNCorrCoeff")
			{
				InitClass();
			}

			internal AWGNCorrCoeffDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn ValueColumn => columnValue;
			internal DataColumn AWGNCorrVec_IdColumn => columnAWGNCorrVec_Id;

			public AWGNCorrCoeffRow this[int index] => (AWGNCorrCoeffRow)base.Rows[index];

			public AWGNCorrCoeffRow AddAWGNCorrCoeffRow(double Value, AWGNCorrVecRow parentAWGNCorrVecRowByAWGNCorrVec_AWGNCorrCoeff)
			{
				AWGNCorrCoeffRow row = (AWGNCorrCoeffRow)NewRow();
				row.ItemArray = new object[] { Value, parentAWGNCorrVecRowByAWGNCorrVec_AWGNCorrCoeff[((AWGNCorrVecDataTable)parentAWGNCorrVecRowByAWGNCorrVec_AWGNCorrCoeff.Table).AWGNCorrVec_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				AWGNCorrCoeffDataTable cln = (AWGNCorrCoeffDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new AWGNCorrCoeffDataTable();
			}

			internal void InitVars()
			{
				columnValue = base.Columns["Value"];
				columnAWGNCorrVec_Id = base.Columns["AWGNCorrVec_Id"];
			}

			private void InitClass()
			{
				columnValue = new DataColumn("Value", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnValue);
				columnValue.Namespace = "";
				columnAWGNCorrVec_Id = new DataColumn("AWGNCorrVec_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnAWGNCorrVec_Id);
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new AWGNCorrCoeffRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(AWGNCorrCoeffRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (AWGNCorrCoeffRowChanged != null)
				{
					AWGNCorrCoeffRowChanged(this, new AWGNCorrCoeffRowChangeEvent((AWGNCorrCoeffRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (AWGNCorrCoeffRowChanging != null)
				{
					AWGNCorrCoeffRowChanging(this, new AWGNCorrCoeffRowChangeEvent((AWGNCorrCoeffRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (AWGNCorrCoeffRowDeleted != null)
				{
					AWGNCorrCoeffRowDeleted(this, new AWGNCorrCoeffRowChangeEvent((AWGNCorrCoeffRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (AWGNCorrCoeffRowDeleting != null)
				{
					AWGNCorrCoeffRowDeleting(this, new AWGNCorrCoeffRowChangeEvent((AWGNCorrCoeffRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class AWGNCorrCoeffRow : DataRow
		{
			private AWGNCorrCoeffDataTable tableAWGNCorrCoeff;

			internal AWGNCorrCoeffRow(DataRowBuilder rb)
				: base(rb)
			{
				tableAWGNCorrCoeff = (AWGNCorrCoeffDataTable)base.Table;
			}

			public double Value
			{
				get { return (double)base[tableAWGNCorrCoeff.ValueColumn]; }
				set { base[tableAWGNCorrCoeff.ValueColumn] = value; }
			}

			public AWGNCorrVecRow AWGNCorrVecRow
			{
				get { return (AWGNCorrVecRow)GetParentRow(base.Table.ParentRelations["AWGNCorrVec_AWGNCorrCoeff"]); }
				set { SetParentRow(value, base.Table.ParentRelations["AWGNCorrVec_AWGNCorrCoeff"]); }
			}
		}

		[DebuggerStepThrough]
		public class AWGNCorrCoeffRowChangeEvent : EventArgs
		{
			private AWGNCorrCoeffRow eventRow;

			private DataRowAction eventAction;

			public AWGNCorrCoeffRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public AWGNCorrCoeffRowChangeEvent(AWGNCorrCoeffRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class WChEChannelDataTable : DataTable, IEnumerable
		{
			private DataColumn columnChanIndex;
			private DataColumn columnInputSource;
			private DataColumn columnOutputSink;
			private DataColumn columnIsByPassed;
			private DataColumn columnCarrierFrequency;
			private DataColumn columnChanInputLevel;
			private DataColumn columnChanOutputLevel;
			private DataColumn columnChanCrestFactor;
			private DataColumn columnChanDutyCycle;
			private DataColumn columnNumActiveDelayBins;
			private DataColumn columnBDStateDuration;
			private DataColumn columnReceiverBandwidth;
			private DataColumn columnMeasMode;
			private DataColumn columnMeasNumAveragesExponent;
			private DataColumn columnMeasTrigThreshold;
			private DataColumn columnOutputLevelOffset;
			private DataColumn columnOutputPowerMeasMode;
			private DataColumn columnMeasOutputNumAvgsExponent;
			private DataColumn columnIFCenterFreq;
			private DataColumn columnChanRelPowerCombine;
			private DataColumn columnOutputPowerMeasTimeout;
			private DataColumn columnWChEChannel_Id;
			private DataColumn columnWirelessChannelEmulator_Id;

			public event WChEChannelRowChangeEventHandler WChEChannelRowChanged;
			public event WChEChannelRowChangeEventHandler WChEChannelRowChanging;
			public event WChEChannelRowChangeEventHandler WChEChannelRowDeleted;
			public event WChEChannelRowChangeEventHandler WChEChannelRowDeleting;

			internal WChEChannelDataTable()
				: base("WChEChannel")
			{
				InitClass();
			}

			internal WChEChannelDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn ChanIndexColumn => columnChanIndex;
			internal DataColumn InputSourceColumn => columnInputSource;
			internal DataColumn OutputSinkColumn => columnOutputSink;
			internal DataColumn IsByPassedColumn => columnIsByPassed;
			internal DataColumn CarrierFrequencyColumn => columnCarrierFrequency;
			internal DataColumn ChanInputLevelColumn => columnChanInputLevel;
			internal DataColumn ChanOutputLevelColumn => columnChanOutputLevel;
			internal DataColumn ChanCrestFactorColumn => columnChanCrestFactor;
			internal DataColumn ChanDutyCycleColumn => columnChanDutyCycle;
			internal DataColumn NumActiveDelayBinsColumn => columnNumActiveDelayBins;
			internal DataColumn BDStateDurationColumn => columnBDStateDuration;
			internal DataColumn ReceiverBandwidthColumn => columnReceiverBandwidth;
			internal DataColumn MeasModeColumn => columnMeasMode;
			internal DataColumn MeasNumAveragesExponentColumn => columnMeasNumAveragesExponent;
			internal DataColumn MeasTrigThresholdColumn => columnMeasTrigThreshold;
			internal DataColumn OutputLevelOffsetColumn => columnOutputLevelOffset;
			internal DataColumn OutputPowerMeasModeColumn => columnOutputPowerMeasMode;
			internal DataColumn MeasOutputNumAvgsExponentColumn => columnMeasOutputNumAvgsExponent;
			internal DataColumn IFCenterFreqColumn => columnIFCenterFreq;
			internal DataColumn ChanRelPowerCombineColumn => columnChanRelPowerCombine;
			internal DataColumn OutputPowerMeasTimeoutColumn => columnOutputPowerMeasTimeout;
			internal DataColumn WChEChannel_IdColumn => columnWChEChannel_Id;
			internal DataColumn WirelessChannelEmulator_IdColumn => columnWirelessChannelEmulator_Id;

			public WChEChannelRow this[int index] => (WChEChannelRow)base.Rows[index];

			public WChEChannelRow AddWChEChannelRow(int ChanIndex, string InputSource, string OutputSink, bool IsByPassed, double CarrierFrequency, double ChanInputLevel, double ChanOutputLevel, double ChanCrestFactor, double ChanDutyCycle, int NumActiveDelayBins, double BDStateDuration, double ReceiverBandwidth, string MeasMode, int MeasNumAveragesExponent, double MeasTrigThreshold, double OutputLevelOffset, string OutputPowerMeasMode, int MeasOutputNumAvgsExponent, double IFCenterFreq, double ChanRelPowerCombine, int OutputPowerMeasTimeout, WirelessChannelEmulatorRow parentWirelessChannelEmulatorRowByWirelessChannelEmulator_WChEChannel)
			{
				WChEChannelRow row = (WChEChannelRow)NewRow();
				row.ItemArray = new object[] { ChanIndex, InputSource, OutputSink, IsByPassed, CarrierFrequency, ChanInputLevel, ChanOutputLevel, ChanCrestFactor, ChanDutyCycle, NumActiveDelayBins, BDStateDuration, ReceiverBandwidth, MeasMode, MeasNumAveragesExponent, MeasTrigThreshold, OutputLevelOffset, OutputPowerMeasMode, MeasOutputNumAvgsExponent, IFCenterFreq, ChanRelPowerCombine, OutputPowerMeasTimeout, null, parentWirelessChannelEmulatorRowByWirelessChannelEmulator_WChEChannel[((WirelessChannelEmulatorDataTable)parentWirelessChannelEmulatorRowByWirelessChannelEmulator_WChEChannel.Table).WirelessChannelEmulator_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				WChEChannelDataTable cln = (WChEChannelDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new WChEChannelDataTable();
			}

			internal void InitVars()
			{
				columnChanIndex = base.Columns["ChanIndex"];
				columnInputSource = base.Columns["InputSource"];
				columnOutputSink = base.Columns["OutputSink"];
				columnIsByPassed = base.Columns["IsByPassed"];
				columnCarrierFrequency = base.Columns["CarrierFrequency"];
				columnChanInputLevel = base.Columns["ChanInputLevel"];
				columnChanOutputLevel = base.Columns["ChanOutputLevel"];
				columnChanCrestFactor = base.Columns["ChanCrestFactor"];
				columnChanDutyCycle = base.Columns["ChanDutyCycle"];
				columnNumActiveDelayBins = base.Columns["NumActiveDelayBins"];
				columnBDStateDuration = base.Columns["BDStateDuration"];
				columnReceiverBandwidth = base.Columns["ReceiverBandwidth"];
				columnMeasMode = base.Columns["MeasMode"];
				columnMeasNumAveragesExponent = base.Columns["MeasNumAveragesExponent"];
				columnMeasTrigThreshold = base.Columns["MeasTrigThreshold"];
				columnOutputLevelOffset = base.Columns["OutputLevelOffset"];
				columnOutputPowerMeasMode = base.Columns["OutputPowerMeasMode"];
				columnMeasOutputNumAvgsExponent = base.Columns["MeasOutputNumAvgsExponent"];
				columnIFCenterFreq = base.Columns["IFCenterFreq"];
				columnChanRelPowerCombine = base.Columns["ChanRelPowerCombine"];
				columnOutputPowerMeasTimeout = base.Columns["OutputPowerMeasTimeout"];
				columnWChEChannel_Id = base.Columns["WChEChannel_Id"];
				columnWirelessChannelEmulator_Id = base.Columns["WirelessChannelEmulator_Id"];
			}

			private void InitClass()
			{
				columnChanIndex = new DataColumn("ChanIndex", typeof(int), null, MappingType.Attribute);
				base.Columns.Add(columnChanIndex);
				columnChanIndex.Namespace = "";
				columnInputSource = new DataColumn("InputSource", typeof(string), null, MappingType.Attribute);
				base.Columns.Add(columnInputSource);
				columnInputSource.Namespace = "";
				columnOutputSink = new DataColumn("OutputSink", typeof(string), null, MappingType.Attribute);
				base.Columns.Add(columnOutputSink);
				columnOutputSink.Namespace = "";
				columnIsByPassed = new DataColumn("IsByPassed", typeof(bool), null, MappingType.Attribute);
				base.Columns.Add(columnIsByPassed);
				columnIsByPassed.Namespace = "";
				columnCarrierFrequency = new DataColumn("CarrierFrequency", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnCarrierFrequency);
				columnCarrierFrequency.Namespace = "";
				columnChanInputLevel = new DataColumn("ChanInputLevel", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnChanInputLevel);
				columnChanInputLevel.Namespace = "";
				columnChanOutputLevel = new DataColumn("ChanOutputLevel", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnChanOutputLevel);
				columnChanOutputLevel.Namespace = "";
				columnChanCrestFactor = new DataColumn("ChanCrestFactor", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnChanCrestFactor);
				columnChanCrestFactor.Namespace = "";
				columnChanDutyCycle = new DataColumn("ChanDutyCycle", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnChanDutyCycle);
				columnChanDutyCycle.Namespace = "";
				columnNumActiveDelayBins = new DataColumn("NumActiveDelayBins", typeof(int), null, MappingType.Attribute);
				base.Columns.Add(columnNumActiveDelayBins);
				columnNumActiveDelayBins.Namespace = "";
				columnBDStateDuration = new DataColumn("BDStateDuration", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnBDStateDuration);
				columnBDStateDuration.Namespace = "";
				columnReceiverBandwidth = new DataColumn("ReceiverBandwidth", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnReceiverBandwidth);
				columnReceiverBandwidth.Namespace = "";
				columnMeasMode = new DataColumn("MeasMode", typeof(string), null, MappingType.Attribute);
				base.Columns.Add(columnMeasMode);
				columnMeasMode.Namespace = "";
				columnMeasNumAveragesExponent = new DataColumn("MeasNumAveragesExponent", typeof(int), null, MappingType.Attribute);
				base.Columns.Add(columnMeasNumAveragesExponent);
				columnMeasNumAveragesExponent.Namespace = "";
				columnMeasTrigThreshold = new DataColumn("MeasTrigThreshold", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnMeasTrigThreshold);
				columnMeasTrigThreshold.Namespace = "";
				columnOutputLevelOffset = new DataColumn("OutputLevelOffset", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnOutputLevelOffset);
				columnOutputLevelOffset.Namespace = "";
				columnOutputPowerMeasMode = new DataColumn("OutputPowerMeasMode", typeof(string), null, MappingType.Attribute);
				base.Columns.Add(columnOutputPowerMeasMode);
				columnOutputPowerMeasMode.Namespace = "";
				columnMeasOutputNumAvgsExponent = new DataColumn("MeasOutputNumAvgsExponent", typeof(int), null, MappingType.Attribute);
				base.Columns.Add(columnMeasOutputNumAvgsExponent);
				columnMeasOutputNumAvgsExponent.Namespace = "";
				columnIFCenterFreq = new DataColumn("IFCenterFreq", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnIFCenterFreq);
				columnIFCenterFreq.Namespace = "";
				columnChanRelPowerCombine = new DataColumn("ChanRelPowerCombine", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnChanRelPowerCombine);
				columnChanRelPowerCombine.Namespace = "";
				columnOutputPowerMeasTimeout = new DataColumn("OutputPowerMeasTimeout", typeof(int), null, MappingType.Attribute);
				base.Columns.Add(columnOutputPowerMeasTimeout);
				columnOutputPowerMeasTimeout.Namespace = "";
				columnWChEChannel_Id = new DataColumn("WChEChannel_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnWChEChannel_Id);
				columnWirelessChannelEmulator_Id = new DataColumn("WirelessChannelEmulator_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnWirelessChannelEmulator_Id);
				Constraints.Add(new UniqueConstraint("Constraint1", new DataColumn[] { columnWChEChannel_Id }, true));
				columnWChEChannel_Id.AutoIncrement = true;
				columnWChEChannel_Id.AllowDBNull = false;
				columnWChEChannel_Id.Unique = true;
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new WChEChannelRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(WChEChannelRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (WChEChannelRowChanged != null)
				{
					WChEChannelRowChanged(this, new WChEChannelRowChangeEvent((WChEChannelRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (WChEChannelRowChanging != null)
				{
					WChEChannelRowChanging(this, new WChEChannelRowChangeEvent((WChEChannelRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (WChEChannelRowDeleted != null)
				{
					WChEChannelRowDeleted(this, new WChEChannelRowChangeEvent((WChEChannelRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (WChEChannelRowDeleting != null)
				{
					WChEChannelRowDeleting(this, new WChEChannelRowChangeEvent((WChEChannelRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class WChEChannelRow : DataRow
		{
			private WChEChannelDataTable tableWChEChannel;

			internal WChEChannelRow(DataRowBuilder rb)
				: base(rb)
			{
				tableWChEChannel = (WChEChannelDataTable)base.Table;
			}

			public int ChanIndex
			{
				get { return (int)base[tableWChEChannel.ChanIndexColumn]; }
				set { base[tableWChEChannel.ChanIndexColumn] = value; }
			}

			public string InputSource
			{
				get { return (string)base[tableWChEChannel.InputSourceColumn]; }
				set { base[tableWChEChannel.InputSourceColumn] = value; }
			}

			public string OutputSink
			{
				get { return (string)base[tableWChEChannel.OutputSinkColumn]; }
				set { base[tableWChEChannel.OutputSinkColumn] = value; }
			}

			public bool IsByPassed
			{
				get { return (bool)base[tableWChEChannel.IsByPassedColumn]; }
				set { base[tableWChEChannel.IsByPassedColumn] = value; }
			}

			public double CarrierFrequency
			{
				get { return (double)base[tableWChEChannel.CarrierFrequencyColumn]; }
				set { base[tableWChEChannel.CarrierFrequencyColumn] = value; }
			}

			public double ChanInputLevel
			{
				get { return (double)base[tableWChEChannel.ChanInputLevelColumn]; }
				set { base[tableWChEChannel.ChanInputLevelColumn] = value; }
			}

			public double ChanOutputLevel
			{
				get { return (double)base[tableWChEChannel.ChanOutputLevelColumn]; }
				set { base[tableWChEChannel.ChanOutputLevelColumn] = value; }
			}

			public double ChanCrestFactor
			{
				get { return (double)base[tableWChEChannel.ChanCrestFactorColumn]; }
				set { base[tableWChEChannel.ChanCrestFactorColumn] = value; }
			}

			public double ChanDutyCycle
			{
				get { return (double)base[tableWChEChannel.ChanDutyCycleColumn]; }
				set { base[tableWChEChannel.ChanDutyCycleColumn] = value; }
			}

			public int NumActiveDelayBins
			{
				get { return (int)base[tableWChEChannel.NumActiveDelayBinsColumn]; }
				set { base[tableWChEChannel.NumActiveDelayBinsColumn] = value; }
			}

			public double BDStateDuration
			{
				get { return (double)base[tableWChEChannel.BDStateDurationColumn]; }
				set { base[tableWChEChannel.BDStateDurationColumn] = value; }
			}

			public double ReceiverBandwidth
			{
				get { return (double)base[tableWChEChannel.ReceiverBandwidthColumn]; }
				set { base[tableWChEChannel.ReceiverBandwidthColumn] = value; }
			}

			public string MeasMode
			{
				get { return (string)base[tableWChEChannel.MeasModeColumn]; }
				set { base[tableWChEChannel.MeasModeColumn] = value; }
			}

			public int MeasNumAveragesExponent
			{
				get { return (int)base[tableWChEChannel.MeasNumAveragesExponentColumn]; }
				set { base[tableWChEChannel.MeasNumAveragesExponentColumn] = value; }
			}

			public double MeasTrigThreshold
			{
				get { return (double)base[tableWChEChannel.MeasTrigThresholdColumn]; }
				set { base[tableWChEChannel.MeasTrigThresholdColumn] = value; }
			}

			public double OutputLevelOffset
			{
				get { return (double)base[tableWChEChannel.OutputLevelOffsetColumn]; }
				set { base[tableWChEChannel.OutputLevelOffsetColumn] = value; }
			}

			public string OutputPowerMeasMode
			{
				get { return (string)base[tableWChEChannel.OutputPowerMeasModeColumn]; }
				set { base[tableWChEChannel.OutputPowerMeasModeColumn] = value; }
			}

			public int MeasOutputNumAvgsExponent
			{
				get { return (int)base[tableWChEChannel.MeasOutputNumAvgsExponentColumn]; }
				set { base[tableWChEChannel.MeasOutputNumAvgsExponentColumn] = value; }
			}

			public double IFCenterFreq
			{
				get { return (double)base[tableWChEChannel.IFCenterFreqColumn]; }
				set { base[tableWChEChannel.IFCenterFreqColumn] = value; }
			}

			public double ChanRelPowerCombine
			{
				get { return (double)base[tableWChEChannel.ChanRelPowerCombineColumn]; }
				set { base[tableWChEChannel.ChanRelPowerCombineColumn] = value; }
			}

			public int OutputPowerMeasTimeout
			{
				get { return (int)base[tableWChEChannel.OutputPowerMeasTimeoutColumn]; }
				set { base[tableWChEChannel.OutputPowerMeasTimeoutColumn] = value; }
			}

			public WirelessChannelEmulatorRow WirelessChannelEmulatorRow
			{
				get { return (WirelessChannelEmulatorRow)GetParentRow(base.Table.ParentRelations["WirelessChannelEmulator_WChEChannel"]); }
				set { SetParentRow(value, base.Table.ParentRelations["WirelessChannelEmulator_WChEChannel"]); }
			}

			public DelayBinsRow[] GetDelayBinsRows()
			{
				return (DelayBinsRow[])GetChildRows(base.Table.ChildRelations["WChEChannel_DelayBins"]);
			}

			public WChEPathRow[] GetWChEPathRows()
			{
				return (WChEPathRow[])GetChildRows(base.Table.ChildRelations["WChEChannel_WChEPath"]);
			}

			public InterfererRow[] GetInterfererRows()
			{
				return (InterfererRow[])GetChildRows(base.Table.ChildRelations["WChEChannel_Interferer"]);
			}
		}

		[DebuggerStepThrough]
		public class WChEChannelRowChangeEvent : EventArgs
		{
			private WChEChannelRow eventRow;

			private DataRowAction eventAction;

			public WChEChannelRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public WChEChannelRowChangeEvent(WChEChannelRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class InterfererDataTable : DataTable, IEnumerable
		{
			private DataColumn columnMode;
			private DataColumn columnBandwidth;
			private DataColumn columnCToIRatio;
			private DataColumn columnWChEChannel_Id;

			public event InterfererRowChangeEventHandler InterfererRowChanged;
			public event InterfererRowChangeEventHandler InterfererRowChanging;
			public event InterfererRowChangeEventHandler InterfererRowDeleted;
			public event InterfererRowChangeEventHandler InterfererRowDeleting;

			internal InterfererDataTable()
				: base("Interferer")
			{
				InitClass();
			}

			internal InterfererDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn ModeColumn => columnMode;
			internal DataColumn BandwidthColumn => columnBandwidth;
			internal DataColumn CToIRatioColumn => columnCToIRatio;
			internal DataColumn WChEChannel_IdColumn => columnWChEChannel_Id;

			public InterfererRow this[int index] => (InterfererRow)base.Rows[index];

			public InterfererRow AddInterfererRow(string Mode, double Bandwidth, double CToIRatio, WChEChannelRow parentWChEChannelRowByWChEChannel_Interferer)
			{
				InterfererRow row = (InterfererRow)NewRow();
				row.ItemArray = new object[] { Mode, Bandwidth, CToIRatio, parentWChEChannelRowByWChEChannel_Interferer[((WChEChannelDataTable)parentWChEChannelRowByWChEChannel_Interferer.Table).WChEChannel_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				InterfererDataTable cln = (InterfererDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new InterfererDataTable();
			}

			internal void InitVars()
			{
				columnMode = base.Columns["Mode"];
				columnBandwidth = base.Columns["Bandwidth"];
				columnCToIRatio = base.Columns["CToIRatio"];
				columnWChEChannel_Id = base.Columns["WChEChannel_Id"];
			}

			private void InitClass()
			{
				columnMode = new DataColumn("Mode", typeof(string), null, MappingType.Attribute);
				base.Columns.Add(columnMode);
				columnMode.Namespace = "";
				columnBandwidth = new DataColumn("Bandwidth", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnBandwidth);
				columnBandwidth.Namespace = "";
				columnCToIRatio = new DataColumn("CToIRatio", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnCToIRatio);
				columnCToIRatio.Namespace = "";
				columnWChEChannel_Id = new DataColumn("WChEChannel_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnWChEChannel_Id);
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new InterfererRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(InterfererRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (InterfererRowChanged != null)
				{
					InterfererRowChanged(this, new InterfererRowChangeEvent((InterfererRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (InterfererRowChanging != null)
				{
					InterfererRowChanging(this, new InterfererRowChangeEvent((InterfererRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (InterfererRowDeleted != null)
				{
					InterfererRowDeleted(this, new InterfererRowChangeEvent((InterfererRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (InterfererRowDeleting != null)
				{
					InterfererRowDeleting(this, new InterfererRowChangeEvent((InterfererRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class InterfererRow : DataRow
		{
			private InterfererDataTable tableInterferer;

			internal InterfererRow(DataRowBuilder rb)
				: base(rb)
			{
				tableInterferer = (InterfererDataTable)base.Table;
			}

			public string Mode
			{
				get { return (string)base[tableInterferer.ModeColumn]; }
				set { base[tableInterferer.ModeColumn] = value; }
			}

			public double Bandwidth
			{
				get { return (double)base[tableInterferer.BandwidthColumn]; }
				set { base[tableInterferer.BandwidthColumn] = value; }
			}

			public double CToIRatio
			{
				get { return (double)base[tableInterferer.CToIRatioColumn]; }
				set { base[tableInterferer.CToIRatioColumn] = value; }
			}

			public WChEChannelRow WChEChannelRow
			{
				get { return (WChEChannelRow)GetParentRow(base.Table.ParentRelations["WChEChannel_Interferer"]); }
				set { SetParentRow(value, base.Table.ParentRelations["WChEChannel_Interferer"]); }
			}
		}

		[DebuggerStepThrough]
		public class InterfererRowChangeEvent : EventArgs
		{
			private InterfererRow eventRow;

			private DataRowAction eventAction;

			public InterfererRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public InterfererRowChangeEvent(InterfererRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class WirelessInterfererDataTable : DataTable, IEnumerable
		{
			private DataColumn columnInstrument_Id;

			public event WirelessInterfererRowChangeEventHandler WirelessInterfererRowChanged;
			public event WirelessInterfererRowChangeEventHandler WirelessInterfererRowChanging;
			public event WirelessInterfererRowChangeEventHandler WirelessInterfererRowDeleted;
			public event WirelessInterfererRowChangeEventHandler WirelessInterfererRowDeleting;

			internal WirelessInterfererDataTable()
				: base("WirelessInterferer")
			{
				InitClass();
			}

			internal WirelessInterfererDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn Instrument_IdColumn => columnInstrument_Id;

			public WirelessInterfererRow this[int index] => (WirelessInterfererRow)base.Rows[index];

			public WirelessInterfererRow AddWirelessInterfererRow(InstrumentRow parentInstrumentRowByInstrument_WirelessInterferer)
			{
				WirelessInterfererRow row = (WirelessInterfererRow)NewRow();
				row.ItemArray = new object[] { parentInstrumentRowByInstrument_WirelessInterferer[((InstrumentDataTable)parentInstrumentRowByInstrument_WirelessInterferer.Table).Instrument_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				WirelessInterfererDataTable cln = (WirelessInterfererDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new WirelessInterfererDataTable();
			}

			internal void InitVars()
			{
				columnInstrument_Id = base.Columns["Instrument_Id"];
			}

			private void InitClass()
			{
				columnInstrument_Id = new DataColumn("Instrument_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnInstrument_Id);
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new WirelessInterfererRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(WirelessInterfererRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (WirelessInterfererRowChanged != null)
				{
					WirelessInterfererRowChanged(this, new WirelessInterfererRowChangeEvent((WirelessInterfererRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (WirelessInterfererRowChanging != null)
				{
					WirelessInterfererRowChanging(this, new WirelessInterfererRowChangeEvent((WirelessInterfererRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (WirelessInterfererRowDeleted != null)
				{
					WirelessInterfererRowDeleted(this, new WirelessInterfererRowChangeEvent((WirelessInterfererRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (WirelessInterfererRowDeleting != null)
				{
					WirelessInterfererRowDeleting(this, new WirelessInterfererRowChangeEvent((WirelessInterfererRow)e.Row, e.Action));
				}
			}
		}

		[DebuggerStepThrough]
		public class WirelessInterfererRow : DataRow
		{
			private WirelessInterfererDataTable tableWirelessInterferer;

			internal WirelessInterfererRow(DataRowBuilder rb)
				: base(rb)
			{
				tableWirelessInterferer = (WirelessInterfererDataTable)base.Table;
			}

			public InstrumentRow InstrumentRow
			{
				get { return (InstrumentRow)GetParentRow(base.Table.ParentRelations["Instrument_WirelessInterferer"]); }
				set { SetParentRow(value, base.Table.ParentRelations["Instrument_WirelessInterferer"]); }
			}
		}

		[DebuggerStepThrough]
		public class WirelessInterfererRowChangeEvent : EventArgs
		{
			private WirelessInterfererRow eventRow;

			private DataRowAction eventAction;

			public WirelessInterfererRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public WirelessInterfererRowChangeEvent(WirelessInterfererRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class TestKit5500ChannelRow : DataRow
		{
			private TestKit5500ChannelDataTable tableTestKit5500Channel;

			internal TestKit5500ChannelRow(DataRowBuilder rb)
				: base(rb)
			{
				tableTestKit5500Channel = (TestKit5500ChannelDataTable)base.Table;
			}

			public long FaderChannelIndex
			{
				get { return (long)base[tableTestKit5500Channel.FaderChannelIndexColumn]; }
				set { base[tableTestKit5500Channel.FaderChannelIndexColumn] = value; }
			}

			public long BandClass
			{
				get { return (long)base[tableTestKit5500Channel.BandClassColumn]; }
				set { base[tableTestKit5500Channel.BandClassColumn] = value; }
			}

			public long ChannelNum
			{
				get { return (long)base[tableTestKit5500Channel.ChannelNumColumn]; }
				set { base[tableTestKit5500Channel.ChannelNumColumn] = value; }
			}

			public double BitRate
			{
				get { return (double)base[tableTestKit5500Channel.BitRateColumn]; }
				set { base[tableTestKit5500Channel.BitRateColumn] = value; }
			}

			public string InterfererUnit
			{
				get { return (string)base[tableTestKit5500Channel.InterfererUnitColumn]; }
				set { base[tableTestKit5500Channel.InterfererUnitColumn] = value; }
			}

			public Testkit5500SoftwareOptionsRow Testkit5500SoftwareOptionsRow
			{
				get { return (Testkit5500SoftwareOptionsRow)GetParentRow(base.Table.ParentRelations["Testkit5500SoftwareOptions_TestKit5500Channel"]); }
				set { SetParentRow(value, base.Table.ParentRelations["Testkit5500SoftwareOptions_TestKit5500Channel"]); }
			}
		}

		[DebuggerStepThrough]
		public class TestKit5500ChannelRowChangeEvent : EventArgs
		{
			private TestKit5500ChannelRow eventRow;

			private DataRowAction eventAction;

			public TestKit5500ChannelRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public TestKit5500ChannelRowChangeEvent(TestKit5500ChannelRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class WChEPathRow : DataRow
		{
			private WChEPathDataTable tableWChEPath;

			internal WChEPathRow(DataRowBuilder rb)
				: base(rb)
			{
				tableWChEPath = (WChEPathDataTable)base.Table;
			}

			public byte PathIndex
			{
				get { return (byte)base[tableWChEPath.PathIndexColumn]; }
				set { base[tableWChEPath.PathIndexColumn] = value; }
			}

			public bool IsEnabled
			{
				get { return (bool)base[tableWChEPath.IsEnabledColumn]; }
				set { base[tableWChEPath.IsEnabledColumn] = value; }
			}

			public double RelPathLoss
			{
				get { return (double)base[tableWChEPath.RelPathLossColumn]; }
				set { base[tableWChEPath.RelPathLossColumn] = value; }
			}

			public double Delay
			{
				get { return (double)base[tableWChEPath.DelayColumn]; }
				set { base[tableWChEPath.DelayColumn] = value; }
			}

			public string DelayMode
			{
				get { return (string)base[tableWChEPath.DelayModeColumn]; }
				set { base[tableWChEPath.DelayModeColumn] = value; }
			}

			public double DelayOscFreq
			{
				get { return (double)base[tableWChEPath.DelayOscFreqColumn]; }
				set { base[tableWChEPath.DelayOscFreqColumn] = value; }
			}

			public double DelayOscAmpl
			{
				get { return (double)base[tableWChEPath.DelayOscAmplColumn]; }
				set { base[tableWChEPath.DelayOscAmplColumn] = value; }
			}

			public string ModType
			{
				get { return (string)base[tableWChEPath.ModTypeColumn]; }
				set { base[tableWChEPath.ModTypeColumn] = value; }
			}

			public string FadingSpectrumShape
			{
				get { return (string)base[tableWChEPath.FadingSpectrumShapeColumn]; }
				set { base[tableWChEPath.FadingSpectrumShapeColumn] = value; }
			}

			public double FadingFreqShift
			{
				get { return (double)base[tableWChEPath.FadingFreqShiftColumn]; }
				set { base[tableWChEPath.FadingFreqShiftColumn] = value; }
			}

			public double FadingPhaseShift
			{
				get { return (double)base[tableWChEPath.FadingPhaseShiftColumn]; }
				set { base[tableWChEPath.FadingPhaseShiftColumn] = value; }
			}

			public double FadingDoppVelocity
			{
				get { return (double)base[tableWChEPath.FadingDoppVelocityColumn]; }
				set { base[tableWChEPath.FadingDoppVelocityColumn] = value; }
			}

			public double FadingLOS_AOA
			{
				get { return (double)base[tableWChEPath.FadingLOS_AOAColumn]; }
				set { base[tableWChEPath.FadingLOS_AOAColumn] = value; }
			}

			public double FadingRicianK
			{
				get { return (double)base[tableWChEPath.FadingRicianKColumn]; }
				set { base[tableWChEPath.FadingRicianKColumn] = value; }
			}

			public string FadingNakagamiM
			{
				get { return (string)base[tableWChEPath.FadingNakagamiMColumn]; }
				set { base[tableWChEPath.FadingNakagamiMColumn] = value; }
			}

			public bool IsLNEnabled
			{
				get { return (bool)base[tableWChEPath.IsLNEnabledColumn]; }
				set { base[tableWChEPath.IsLNEnabledColumn] = value; }
			}

			public double LNRate
			{
				get { return (double)base[tableWChEPath.LNRateColumn]; }
				set { base[tableWChEPath.LNRateColumn] = value; }
			}

			public double LNStdDev
			{
				get { return (double)base[tableWChEPath.LNStdDevColumn]; }
				set { base[tableWChEPath.LNStdDevColumn] = value; }
			}

			public WChEChannelRow WChEChannelRow
			{
				get { return (WChEChannelRow)GetParentRow(base.Table.ParentRelations["WChEChannel_WChEPath"]); }
				set { SetParentRow(value, base.Table.ParentRelations["WChEChannel_WChEPath"]); }
			}
		}

		[DebuggerStepThrough]
		public class WChEPathRowChangeEvent : EventArgs
		{
			private WChEPathRow eventRow;

			private DataRowAction eventAction;

			public WChEPathRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public WChEPathRowChangeEvent(WChEPathRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public partial class DelayBinsDataTable : DataTable, IEnumerable
		{
			private DataColumn columnDelayBins_Id;
			private DataColumn columnWChEChannel_Id;

			private DelayBinsRowChangeEventHandler delayBinsRowDeletingHandler;

			public event DelayBinsRowChangeEventHandler DelayBinsRowChanged;
			public event DelayBinsRowChangeEventHandler DelayBinsRowChanging;
			public event DelayBinsRowChangeEventHandler DelayBinsRowDeleted;
			public event DelayBinsRowChangeEventHandler DelayBinsRowDeleting
			{
				add { delayBinsRowDeletingHandler += value; }
				remove { delayBinsRowDeletingHandler -= value; }
			}

			internal DelayBinsDataTable()
				: base("DelayBins")
			{
				InitClass();
			}

			internal DelayBinsDataTable(DataTable table)
				: base(table.TableName)
			{
				if (table.CaseSensitive != table.DataSet.CaseSensitive)
				{
					CaseSensitive = table.CaseSensitive;
				}
				if (table.Locale.ToString() != table.DataSet.Locale.ToString())
				{
					Locale = table.Locale;
				}
				if (table.Namespace != table.DataSet.Namespace)
				{
					Namespace = table.Namespace;
				}
				Prefix = table.Prefix;
				MinimumCapacity = table.MinimumCapacity;
				DisplayExpression = table.DisplayExpression;
			}

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn DelayBins_IdColumn => columnDelayBins_Id;
			internal DataColumn WChEChannel_IdColumn => columnWChEChannel_Id;

			public DelayBinsRow this[int index] => (DelayBinsRow)base.Rows[index];

			public DelayBinsRow AddDelayBinsRow(WChEChannelRow parentWChEChannelRowByWChEChannel_DelayBins)
			{
				DelayBinsRow row = (DelayBinsRow)NewRow();
				row.ItemArray = new object[] { null, parentWChEChannelRowByWChEChannel_DelayBins[((WChEChannelDataTable)parentWChEChannelRowByWChEChannel_DelayBins.Table).WChEChannel_IdColumn] };
				base.Rows.Add(row);
				return row;
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				DelayBinsDataTable cln = (DelayBinsDataTable)base.Clone();
				cln.InitVars();
				return cln;
			}

			protected override DataTable CreateInstance()
			{
				return new DelayBinsDataTable();
			}

			internal void InitVars()
			{
				columnDelayBins_Id = base.Columns["DelayBins_Id"];
				columnWChEChannel_Id = base.Columns["WChEChannel_Id"];
			}

			private void InitClass()
			{
				columnDelayBins_Id = new DataColumn("DelayBins_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnDelayBins_Id);
				columnWChEChannel_Id = new DataColumn("WChEChannel_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnWChEChannel_Id);
				Constraints.Add(new UniqueConstraint("Constraint1", new DataColumn[] { columnDelayBins_Id }, true));
				columnDelayBins_Id.AutoIncrement = true;
				columnDelayBins_Id.AllowDBNull = false;
				columnDelayBins_Id.Unique = true;
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new DelayBinsRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(DelayBinsRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (DelayBinsRowChanged != null)
				{
					DelayBinsRowChanged(this, new DelayBinsRowChangeEvent((DelayBinsRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (DelayBinsRowChanging != null)
				{
					DelayBinsRowChanging(this, new DelayBinsRowChangeEvent((DelayBinsRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (DelayBinsRowDeleted != null)
				{
					DelayBinsRowDeleted(this, new DelayBinsRowChangeEvent((DelayBinsRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				raise_DelayBinsRowDeleting(this, new DelayBinsRowChangeEvent((DelayBinsRow)e.Row, e.Action));
			}
		}

	}
}
