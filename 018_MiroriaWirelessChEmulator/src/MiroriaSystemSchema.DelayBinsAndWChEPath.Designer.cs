using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Runtime.CompilerServices;

namespace Miroria.WirelessChEmulator
{
	public partial class MiroriaSystemSchema : DataSet
	{
		public partial class DelayBinsDataTable : DataTable, IEnumerable
		{
			[SpecialName]
			[MethodImpl(MethodImplOptions.Synchronized)]
			protected void raise_DelayBinsRowDeleting(object sender, DelayBinsRowChangeEvent e)
			{
				if (delayBinsRowDeletingHandler != null)
				{
					delayBinsRowDeletingHandler(sender, e);
				}
			}
		}

		[DebuggerStepThrough]
		public class DelayBinsRow : DataRow
		{
			private DelayBinsDataTable tableDelayBins;

			public WChEChannelRow WChEChannelRow
			{
				get
				{
					return (WChEChannelRow)GetParentRow(base.Table.ParentRelations["WChEChannel_DelayBins"]);
				}
				set
				{
					SetParentRow(value, base.Table.ParentRelations["WChEChannel_DelayBins"]);
				}
			}

			internal DelayBinsRow(DataRowBuilder rb)
				: base(rb)
			{
				tableDelayBins = (DelayBinsDataTable)base.Table;
			}

			public DelayBinRow[] GetDelayBinRows()
			{
				return (DelayBinRow[])GetChildRows(base.Table.ChildRelations["DelayBins_DelayBin"]);
			}
		}

		[DebuggerStepThrough]
		public class DelayBinsRowChangeEvent : EventArgs
		{
			private DelayBinsRow eventRow;

			private DataRowAction eventAction;

			public DelayBinsRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public DelayBinsRowChangeEvent(DelayBinsRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public class DelayBinDataTable : DataTable, IEnumerable
		{
			private DataColumn columnValue;

			private DataColumn columnDelayBins_Id;

			private DelayBinRowChangeEventHandler delayBinRowChangedHandler;

			private DelayBinRowChangeEventHandler delayBinRowChangingHandler;

			private DelayBinRowChangeEventHandler delayBinRowDeletedHandler;

			private DelayBinRowChangeEventHandler delayBinRowDeletingHandler;

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn ValueColumn => columnValue;

			internal DataColumn DelayBins_IdColumn => columnDelayBins_Id;

			public DelayBinRow this[int index] => (DelayBinRow)base.Rows[index];

			public event DelayBinRowChangeEventHandler DelayBinRowChanged
			{
				[MethodImpl(MethodImplOptions.Synchronized)]
				add
				{
					delayBinRowChangedHandler = (DelayBinRowChangeEventHandler)Delegate.Combine(delayBinRowChangedHandler, value);
				}
				[MethodImpl(MethodImplOptions.Synchronized)]
				remove
				{
					delayBinRowChangedHandler = (DelayBinRowChangeEventHandler)Delegate.Remove(delayBinRowChangedHandler, value);
				}
			}

			public event DelayBinRowChangeEventHandler DelayBinRowChanging
			{
				[MethodImpl(MethodImplOptions.Synchronized)]
				add
				{
					delayBinRowChangingHandler = (DelayBinRowChangeEventHandler)Delegate.Combine(delayBinRowChangingHandler, value);
				}
				[MethodImpl(MethodImplOptions.Synchronized)]
				remove
				{
					delayBinRowChangingHandler = (DelayBinRowChangeEventHandler)Delegate.Remove(delayBinRowChangingHandler, value);
				}
			}

			public event DelayBinRowChangeEventHandler DelayBinRowDeleted
			{
				[MethodImpl(MethodImplOptions.Synchronized)]
				add
				{
					delayBinRowDeletedHandler = (DelayBinRowChangeEventHandler)Delegate.Combine(delayBinRowDeletedHandler, value);
				}
				[MethodImpl(MethodImplOptions.Synchronized)]
				remove
				{
					delayBinRowDeletedHandler = (DelayBinRowChangeEventHandler)Delegate.Remove(delayBinRowDeletedHandler, value);
				}
			}

			public event DelayBinRowChangeEventHandler DelayBinRowDeleting
			{
				[MethodImpl(MethodImplOptions.Synchronized)]
				add
				{
					delayBinRowDeletingHandler = (DelayBinRowChangeEventHandler)Delegate.Combine(delayBinRowDeletingHandler, value);
				}
				[MethodImpl(MethodImplOptions.Synchronized)]
				remove
				{
					delayBinRowDeletingHandler = (DelayBinRowChangeEventHandler)Delegate.Remove(delayBinRowDeletingHandler, value);
				}
			}

			[DebuggerNonUserCode]
			internal DelayBinDataTable(DataTable table)
				: base(table.TableName)
			{
				delayBinRowChangedHandler = null;
				delayBinRowChangingHandler = null;
				delayBinRowDeletedHandler = null;
				delayBinRowDeletingHandler = null;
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

			[DebuggerNonUserCode]
			internal DelayBinDataTable()
				: base("DelayBin")
			{
				delayBinRowChangedHandler = null;
				delayBinRowChangingHandler = null;
				delayBinRowDeletedHandler = null;
				delayBinRowDeletingHandler = null;
				InitClass();
			}

			public DelayBinRow AddDelayBinRow(double Value, DelayBinsRow parentDelayBinsRowByDelayBins_DelayBin)
			{
				object[] array = null;
				DelayBinRow delayBinRow = null;
				delayBinRow = (DelayBinRow)NewRow();
				array = new object[2] { Value, parentDelayBinsRowByDelayBins_DelayBin[0] };
				delayBinRow.ItemArray = array;
				base.Rows.Add(delayBinRow);
				return delayBinRow;
			}

			public void AddDelayBinRow(DelayBinRow row)
			{
				base.Rows.Add(row);
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				DelayBinDataTable delayBinDataTable = null;
				delayBinDataTable = (DelayBinDataTable)base.Clone();
				delayBinDataTable.InitVars();
				return delayBinDataTable;
			}

			protected override DataTable CreateInstance()
			{
				return new DelayBinDataTable();
			}

			[DebuggerNonUserCode]
			internal void InitVars()
			{
				columnValue = base.Columns["Value"];
				columnDelayBins_Id = base.Columns["DelayBins_Id"];
			}

			[DebuggerNonUserCode]
			private void InitClass()
			{
				columnValue = new DataColumn("Value", typeof(double), null, MappingType.Attribute);
				base.Columns.Add(columnValue);
				columnDelayBins_Id = new DataColumn("DelayBins_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnDelayBins_Id);
				columnValue.Namespace = "";
				columnValue.DefaultValue = 0;
			}

			public DelayBinRow NewDelayBinRow()
			{
				return (DelayBinRow)NewRow();
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new DelayBinRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(DelayBinRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (delayBinRowChangedHandler != null)
				{
					delayBinRowChangedHandler(this, new DelayBinRowChangeEvent((DelayBinRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (delayBinRowChangingHandler != null)
				{
					delayBinRowChangingHandler(this, new DelayBinRowChangeEvent((DelayBinRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (delayBinRowDeletedHandler != null)
				{
					delayBinRowDeletedHandler(this, new DelayBinRowChangeEvent((DelayBinRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleting(DataRowChangeEventArgs e)
			{
				base.OnRowDeleting(e);
				if (delayBinRowDeletingHandler != null)
				{
					delayBinRowDeletingHandler(this, new DelayBinRowChangeEvent((DelayBinRow)e.Row, e.Action));
				}
			}

			public void RemoveDelayBinRow(DelayBinRow row)
			{
				base.Rows.Remove(row);
			}
		}

		[DebuggerStepThrough]
		public class DelayBinRow : DataRow
		{
			private DelayBinDataTable tableDelayBin;

			public DelayBinsRow DelayBinsRow
			{
				get
				{
					return (DelayBinsRow)GetParentRow(base.Table.ParentRelations["DelayBins_DelayBin"]);
				}
				set
				{
					SetParentRow(value, base.Table.ParentRelations["DelayBins_DelayBin"]);
				}
			}

			public double Value
			{
				set
				{
					base[tableDelayBin.ValueColumn] = value;
				}
			}

			internal DelayBinRow(DataRowBuilder rb)
				: base(rb)
			{
				tableDelayBin = (DelayBinDataTable)base.Table;
			}

			public bool IsValueNull()
			{
				return IsNull(tableDelayBin.ValueColumn);
			}

			public void SetValueNull()
			{
				base[tableDelayBin.ValueColumn] = Convert.DBNull;
			}
		}

		[DebuggerStepThrough]
		public class DelayBinRowChangeEvent : EventArgs
		{
			private DelayBinRow eventRow;

			private DataRowAction eventAction;

			public DelayBinRow Row => eventRow;

			public DataRowAction Action => eventAction;

			public DelayBinRowChangeEvent(DelayBinRow row, DataRowAction action)
			{
				eventRow = row;
				eventAction = action;
			}
		}

		[DebuggerStepThrough]
		public partial class WChEPathDataTable : DataTable, IEnumerable
		{
			private DataColumn columnPathIndex;

			private DataColumn columnIsEnabled;

			private DataColumn columnRelPathLoss;

			private DataColumn columnDelay;

			private DataColumn columnDelayMode;

			private DataColumn columnDelayOscFreq;

			private DataColumn columnDelayOscAmpl;

			private DataColumn columnModType;

			private DataColumn columnFadingSpectrumShape;

			private DataColumn columnFadingFreqShift;

			private DataColumn columnFadingPhaseShift;

			private DataColumn columnFadingDoppVelocity;

			private DataColumn columnFadingLOS_AOA;

			private DataColumn columnFadingRicianK;

			private DataColumn columnFadingNakagamiM;

			private DataColumn columnIsLNEnabled;

			private DataColumn columnLNRate;

			private DataColumn columnLNStdDev;

			private DataColumn columnWChEChannel_Id;

			private WChEPathRowChangeEventHandler wChEPathRowChangedHandler;

			private WChEPathRowChangeEventHandler wChEPathRowChangingHandler;

			private WChEPathRowChangeEventHandler wChEPathRowDeletedHandler;

			private WChEPathRowChangeEventHandler wChEPathRowDeletingHandler;

			[Browsable(false)]
			public int Count => base.Rows.Count;

			internal DataColumn PathIndexColumn => columnPathIndex;

			internal DataColumn IsEnabledColumn => columnIsEnabled;

			internal DataColumn RelPathLossColumn => columnRelPathLoss;

			internal DataColumn DelayColumn => columnDelay;

			internal DataColumn DelayModeColumn => columnDelayMode;

			internal DataColumn DelayOscFreqColumn => columnDelayOscFreq;

			internal DataColumn DelayOscAmplColumn => columnDelayOscAmpl;

			internal DataColumn ModTypeColumn => columnModType;

			internal DataColumn FadingSpectrumShapeColumn => columnFadingSpectrumShape;

			internal DataColumn FadingFreqShiftColumn => columnFadingFreqShift;

			internal DataColumn FadingPhaseShiftColumn => columnFadingPhaseShift;

			internal DataColumn FadingDoppVelocityColumn => columnFadingDoppVelocity;

			internal DataColumn FadingLOS_AOAColumn => columnFadingLOS_AOA;

			internal DataColumn FadingRicianKColumn => columnFadingRicianK;

			internal DataColumn FadingNakagamiMColumn => columnFadingNakagamiM;

			internal DataColumn IsLNEnabledColumn => columnIsLNEnabled;

			internal DataColumn LNRateColumn => columnLNRate;

			internal DataColumn LNStdDevColumn => columnLNStdDev;

			internal DataColumn WChEChannel_IdColumn => columnWChEChannel_Id;

			public WChEPathRow this[int index] => (WChEPathRow)base.Rows[index];

			[DebuggerNonUserCode]
			internal WChEPathDataTable(DataTable table)
				: base(table.TableName)
			{
				wChEPathRowChangedHandler = null;
				wChEPathRowChangingHandler = null;
				wChEPathRowDeletedHandler = null;
				wChEPathRowDeletingHandler = null;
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

			[DebuggerNonUserCode]
			internal WChEPathDataTable()
				: base("WChEPath")
			{
				wChEPathRowChangedHandler = null;
				wChEPathRowChangingHandler = null;
				wChEPathRowDeletedHandler = null;
				wChEPathRowDeletingHandler = null;
				InitClass();
			}

			public WChEPathRow AddWChEPathRow(byte PathIndex, bool IsEnabled, double RelPathLoss, double Delay, string DelayMode, double DelayOscFreq, double DelayOscAmpl, string ModType, string FadingSpectrumShape, double FadingFreqShift, double FadingPhaseShift, double FadingDoppVelocity, double FadingLOS_AOA, double FadingRicianK, string FadingNakagamiM, bool IsLNEnabled, double LNRate, double LNStdDev, WChEChannelRow parentWChEChannelRowByWChEChannel_WChEPath)
			{
				object[] array = null;
				WChEPathRow wChEPathRow = null;
				wChEPathRow = (WChEPathRow)NewRow();
				array = new object[19]
				{
					PathIndex,
					IsEnabled,
					RelPathLoss,
					Delay,
					DelayMode,
					DelayOscFreq,
					DelayOscAmpl,
					ModType,
					FadingSpectrumShape,
					FadingFreqShift,
					FadingPhaseShift,
					FadingDoppVelocity,
					FadingLOS_AOA,
					FadingRicianK,
					FadingNakagamiM,
					IsLNEnabled,
					LNRate,
					LNStdDev,
					parentWChEChannelRowByWChEChannel_WChEPath[21]
				};
				wChEPathRow.ItemArray = array;
				base.Rows.Add(wChEPathRow);
				return wChEPathRow;
			}

			public void AddWChEPathRow(WChEPathRow row)
			{
				base.Rows.Add(row);
			}

			public virtual IEnumerator GetEnumerator()
			{
				return base.Rows.GetEnumerator();
			}

			public override DataTable Clone()
			{
				WChEPathDataTable wChEPathDataTable = null;
				wChEPathDataTable = (WChEPathDataTable)base.Clone();
				wChEPathDataTable.InitVars();
				return wChEPathDataTable;
			}

			protected override DataTable CreateInstance()
			{
				return new WChEPathDataTable();
			}

			[DebuggerNonUserCode]
			internal void InitVars()
			{
				columnPathIndex = base.Columns["PathIndex"];
				columnIsEnabled = base.Columns["IsEnabled"];
				columnRelPathLoss = base.Columns["RelPathLoss"];
				columnDelay = base.Columns["Delay"];
				columnDelayMode = base.Columns["DelayMode"];
				columnDelayOscFreq = base.Columns["DelayOscFreq"];
				columnDelayOscAmpl = base.Columns["DelayOscAmpl"];
				columnModType = base.Columns["ModType"];
				columnFadingSpectrumShape = base.Columns["FadingSpectrumShape"];
				columnFadingFreqShift = base.Columns["FadingFreqShift"];
				columnFadingPhaseShift = base.Columns["FadingPhaseShift"];
				columnFadingDoppVelocity = base.Columns["FadingDoppVelocity"];
				columnFadingLOS_AOA = base.Columns["FadingLOS_AOA"];
				columnFadingRicianK = base.Columns["FadingRicianK"];
				columnFadingNakagamiM = base.Columns["FadingNakagamiM"];
				columnIsLNEnabled = base.Columns["IsLNEnabled"];
				columnLNRate = base.Columns["LNRate"];
				columnLNStdDev = base.Columns["LNStdDev"];
				columnWChEChannel_Id = base.Columns["WChEChannel_Id"];
			}

			[DebuggerNonUserCode]
			private void InitClass()
			{
				columnPathIndex = new DataColumn("PathIndex", typeof(byte), null, MappingType.Attribute);
				base.Columns.Add(columnPathIndex);
				columnIsEnabled = new DataColumn("IsEnabled", typeof(bool), null, MappingType.Element);
				base.Columns.Add(columnIsEnabled);
				columnRelPathLoss = new DataColumn("RelPathLoss", typeof(double), null, MappingType.Element);
				base.Columns.Add(columnRelPathLoss);
				columnDelay = new DataColumn("Delay", typeof(double), null, MappingType.Element);
				base.Columns.Add(columnDelay);
				columnDelayMode = new DataColumn("DelayMode", typeof(string), null, MappingType.Element);
				base.Columns.Add(columnDelayMode);
				columnDelayOscFreq = new DataColumn("DelayOscFreq", typeof(double), null, MappingType.Element);
				base.Columns.Add(columnDelayOscFreq);
				columnDelayOscAmpl = new DataColumn("DelayOscAmpl", typeof(double), null, MappingType.Element);
				base.Columns.Add(columnDelayOscAmpl);
				columnModType = new DataColumn("ModType", typeof(string), null, MappingType.Element);
				base.Columns.Add(columnModType);
				columnFadingSpectrumShape = new DataColumn("FadingSpectrumShape", typeof(string), null, MappingType.Element);
				base.Columns.Add(columnFadingSpectrumShape);
				columnFadingFreqShift = new DataColumn("FadingFreqShift", typeof(double), null, MappingType.Element);
				base.Columns.Add(columnFadingFreqShift);
				columnFadingPhaseShift = new DataColumn("FadingPhaseShift", typeof(double), null, MappingType.Element);
				base.Columns.Add(columnFadingPhaseShift);
				columnFadingDoppVelocity = new DataColumn("FadingDoppVelocity", typeof(double), null, MappingType.Element);
				base.Columns.Add(columnFadingDoppVelocity);
				columnFadingLOS_AOA = new DataColumn("FadingLOS_AOA", typeof(double), null, MappingType.Element);
				base.Columns.Add(columnFadingLOS_AOA);
				columnFadingRicianK = new DataColumn("FadingRicianK", typeof(double), null, MappingType.Element);
				base.Columns.Add(columnFadingRicianK);
				columnFadingNakagamiM = new DataColumn("FadingNakagamiM", typeof(string), null, MappingType.Element);
				base.Columns.Add(columnFadingNakagamiM);
				columnIsLNEnabled = new DataColumn("IsLNEnabled", typeof(bool), null, MappingType.Element);
				base.Columns.Add(columnIsLNEnabled);
				columnLNRate = new DataColumn("LNRate", typeof(double), null, MappingType.Element);
				base.Columns.Add(columnLNRate);
				columnLNStdDev = new DataColumn("LNStdDev", typeof(double), null, MappingType.Element);
				base.Columns.Add(columnLNStdDev);
				columnWChEChannel_Id = new DataColumn("WChEChannel_Id", typeof(int), null, MappingType.Hidden);
				base.Columns.Add(columnWChEChannel_Id);
				columnPathIndex.Namespace = "";
				columnPathIndex.DefaultValue = 0;
				columnIsEnabled.DefaultValue = false;
				columnRelPathLoss.DefaultValue = 0;
				columnDelay.DefaultValue = 0;
				columnDelayMode.DefaultValue = "Fixed";
				columnDelayOscFreq.DefaultValue = 0.001;
				columnDelayOscAmpl.DefaultValue = 0;
				columnModType.DefaultValue = "None";
				columnFadingSpectrumShape.DefaultValue = "Classic6dB";
				columnFadingFreqShift.DefaultValue = 0;
				columnFadingPhaseShift.DefaultValue = 0;
				columnFadingDoppVelocity.DefaultValue = 50;
				columnFadingLOS_AOA.DefaultValue = 0;
				columnFadingRicianK.DefaultValue = 0;
				columnFadingNakagamiM.DefaultValue = "M1";
				columnIsLNEnabled.DefaultValue = false;
				columnLNRate.DefaultValue = 0;
				columnLNStdDev.DefaultValue = 0;
			}

			public WChEPathRow NewWChEPathRow()
			{
				return (WChEPathRow)NewRow();
			}

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
			{
				return new WChEPathRow(builder);
			}

			protected override Type GetRowType()
			{
				return typeof(WChEPathRow);
			}

			protected override void OnRowChanged(DataRowChangeEventArgs e)
			{
				base.OnRowChanged(e);
				if (wChEPathRowChangedHandler != null)
				{
					wChEPathRowChangedHandler(this, new WChEPathRowChangeEvent((WChEPathRow)e.Row, e.Action));
				}
			}

			protected override void OnRowChanging(DataRowChangeEventArgs e)
			{
				base.OnRowChanging(e);
				if (wChEPathRowChangingHandler != null)
				{
					wChEPathRowChangingHandler(this, new WChEPathRowChangeEvent((WChEPathRow)e.Row, e.Action));
				}
			}

			protected override void OnRowDeleted(DataRowChangeEventArgs e)
			{
				base.OnRowDeleted(e);
				if (wChEPathRowDeletedHandler != null)
				{
					wChEPathRowDeletedHandler(this, new WChEPathRowChangeEvent((WChEPathRow)e.Row, e.Action));
				}
			}
		}
	}
}
