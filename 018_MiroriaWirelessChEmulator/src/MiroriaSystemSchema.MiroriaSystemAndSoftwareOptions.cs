/*
 * Defines part of a typed DataSet: the MiroriaSystem root table, its row and event-argument types,
 * and the SoftwareOptions table, whose rows point to a MiroriaSystem row through the
 * MiroriaSystem_Id column. A newly created typed table builds its columns in InitClass. A table
 * that is cloned or built from an existing table re-reads its columns by name in InitVars. The row
 * types read and write values through those cached column fields. Row changes go through
 * DataTable's own event overrides, which then raise typed events carrying the typed row, and the
 * ShouldSerialize methods all return false.
 */
using System;
using System.ServiceProcess;

namespace Miroria.WirelessChEmulator
{
	public partial class MiroriaSystemSchema : System.Data.DataSet {

		/// <summary>
		/// Component-model serialization looks for a ShouldSerialize method named after a property,
		/// and returning false tells it not to persist that property; each method below follows the
		/// same pattern for its own name.
		/// </summary>
		private bool ShouldSerializeSoftwareOptions() {
			return false;
		}

		private bool ShouldSerializeTestkit5500SoftwareOptions() {
			return false;
		}

		private bool ShouldSerializeTestKit5500Channel() {
			return false;
		}

		private bool ShouldSerializeGenericSoftware() {
			return false;
		}

		private bool ShouldSerializeDEESoftwareOptions() {
			return false;
		}

		private bool ShouldSerializeSuite() {
			return false;
		}

		private bool ShouldSerializeSuiteSettings() {
			return false;
		}

		private bool ShouldSerializeCorrMatrix() {
			return false;
		}

		private bool ShouldSerializeCorrMatrixCoeff() {
			return false;
		}

		private bool ShouldSerializeInstrument() {
			return false;
		}

		private bool ShouldSerializeWirelessChannelEmulator() {
			return false;
		}

		private bool ShouldSerializeCorrelation() {
			return false;
		}

		private bool ShouldSerializeCorrelationVec() {
			return false;
		}

		private bool ShouldSerializeCorrelationCoeff() {
			return false;
		}

		private bool ShouldSerializeAWGNCorrVec() {
			return false;
		}

		private bool ShouldSerializeAWGNCorrCoeff() {
			return false;
		}

		private bool ShouldSerializeWChEChannel() {
			return false;
		}

		private bool ShouldSerializeDelayBins() {
			return false;
		}

		private bool ShouldSerializeDelayBin() {
			return false;
		}

		private bool ShouldSerializeWChEPath() {
			return false;
		}

		private bool ShouldSerializeInterferer() {
			return false;
		}

		private bool ShouldSerializeWirelessInterferer() {
			return false;
		}

		/// <summary>
		/// Only a Remove action reruns InitVars, so the data set re-initialises after something is
		/// taken out of the watched collection; Add and Refresh actions are ignored.
		/// </summary>
		private void SchemaChanged(object sender, System.ComponentModel.CollectionChangeEventArgs e) {
			if ((e.Action == System.ComponentModel.CollectionChangeAction.Remove)) {
				this.InitVars();
			}
		}
        
		/// <summary>
		/// Typed table for the root record: a string SchemaVersion column plus an auto-numbered
		/// MiroriaSystem_Id key, which child tables such as SoftwareOptions carry under the same
		/// column name. The four typed events mirror DataTable's row events.
		/// </summary>
		[System.Diagnostics.DebuggerStepThrough()]
		public class MiroriaSystemDataTable : System.Data.DataTable, System.Collections.IEnumerable {
            
			/// <summary>
			/// Column fields are set by InitClass for a new table or by InitVars after a clone or
			/// copy; every typed accessor reads through them, so they must be filled before rows
			/// are used.
			/// </summary>
			private System.Data.DataColumn columnSchemaVersion;

			private System.Data.DataColumn columnMiroriaSystem_Id;
			
			/// <summary>
			/// Backing delegates for the typed events; null means no subscriber, and the On*
			/// overrides then skip building a typed event object.
			/// </summary>
			private MiroriaSystemRowChangeEventHandler rowChangedHandler;
            
			private MiroriaSystemRowChangeEventHandler rowChangingHandler;
            
			private MiroriaSystemRowChangeEventHandler rowDeletedHandler;
            
			private MiroriaSystemRowChangeEventHandler rowDeletingHandler;
            
			/// <summary>
			/// Copies settings from an existing table but creates no columns, so InitVars must run
			/// afterwards or the column fields stay null. CaseSensitive, Locale and Namespace are
			/// set only when they differ from the source's data set, so matching values stay
			/// inherited, and table.DataSet must not be null.
			/// </summary>
			internal MiroriaSystemDataTable(System.Data.DataTable table) : 
					base(table.TableName) {
				rowChangedHandler = null;
				rowChangingHandler = null;
				rowDeletedHandler = null;
				rowDeletingHandler = null;
				if ((table.CaseSensitive != table.DataSet.CaseSensitive)) {
					this.CaseSensitive = table.CaseSensitive;
				}
				// Locales are compared by their names, so two cultures both named en-US count as
				// equal and nothing is copied.
				if ((table.Locale.ToString() != table.DataSet.Locale.ToString())) {
					this.Locale = table.Locale;
				}
				if ((table.Namespace != table.DataSet.Namespace)) {
					this.Namespace = table.Namespace;
				}
				this.Prefix = table.Prefix;
				this.MinimumCapacity = table.MinimumCapacity;
				this.DisplayExpression = table.DisplayExpression;
			}
            
			/// <summary>
			/// Builds the table from scratch under the name MiroriaSystem, with its columns and
			/// primary key created by InitClass.
			/// </summary>
			internal MiroriaSystemDataTable() : 
					base("MiroriaSystem") {
				rowChangedHandler = null;
				rowChangingHandler = null;
				rowDeletedHandler = null;
				rowDeletingHandler = null;
				this.InitClass();
			}
            
			[System.ComponentModel.Browsable(false)]
			public int Count {
				get {
					return this.Rows.Count;
				}
			}
            
			internal System.Data.DataColumn SchemaVersionColumn {
				get {
					return this.columnSchemaVersion;
				}
			}
            
			internal System.Data.DataColumn MiroriaSystem_IdColumn {
				get {
					return this.columnMiroriaSystem_Id;
				}
			}
            
			/// <summary>
			/// Throws when index is outside 0 to Count-1, as the underlying row collection does.
			/// </summary>
			public MiroriaSystemRow this[int index] {
				get {
					return ((MiroriaSystemRow)(this.Rows[index]));
				}
			}
            
			public MiroriaSystemRow AddMiroriaSystemRow(string SchemaVersion) {
				MiroriaSystemRow rowMiroriaSystemRow = ((MiroriaSystemRow)(this.NewRow()));
				// A null slot in ItemArray keeps the column default, which for the auto-increment
				// key is the next number: with the default seed 0 and step 1, the first three rows
				// get Ids 0, 1 and 2.
				object[] columnValuesArray = new object[] {
						SchemaVersion,
						null};
				rowMiroriaSystemRow.ItemArray = columnValuesArray;
				// Adding checks the constraints, so a duplicate Id throws and the row is not
				// added.
				this.Rows.Add(rowMiroriaSystemRow);
				return rowMiroriaSystemRow;
			}
            
			/// <summary>
			/// The row must come from NewMiroriaSystemRow on this table. A row from another table,
			/// or one already added, throws.
			/// </summary>
			public void AddMiroriaSystemRow(MiroriaSystemRow row) {
				this.Rows.Add(row);
			}
            
			/// <summary>
			/// Enumerates the underlying rows, so items come back typed as object and need a cast
			/// to MiroriaSystemRow.
			/// </summary>
			public System.Collections.IEnumerator GetEnumerator() {
				return this.Rows.GetEnumerator();
			}
            
			public override System.Data.DataTable Clone() {
				// base.Clone copies the schema into an instance from CreateInstance; InitVars then
				// re-reads the column fields by name so the clone's typed accessors use the
				// clone's own columns rather than the source's.
				MiroriaSystemDataTable cln = ((MiroriaSystemDataTable)(base.Clone()));
				cln.InitVars();
				return cln;
			}
            
			/// <summary>
			/// DataTable calls this when it needs a fresh instance, for example in Clone, so copies
			/// keep this typed class.
			/// </summary>
			protected override System.Data.DataTable CreateInstance() {
				return new MiroriaSystemDataTable();
			}
            
			/// <summary>
			/// Looks columns up by name; if no column has that name, the field becomes null and
			/// typed access to it fails later.
			/// </summary>
			internal void InitVars() {
				this.columnSchemaVersion = base.Columns["SchemaVersion"];
				this.columnMiroriaSystem_Id = base.Columns["MiroriaSystem_Id"];
			}
            
			private void InitClass() {
				this.columnSchemaVersion = new System.Data.DataColumn("SchemaVersion", typeof(string), null, System.Data.MappingType.Element);
				base.Columns.Add(this.columnSchemaVersion);
				// Hidden mapping keeps the Id out of the written XML; it serves only to link rows
				// to their children.
				this.columnMiroriaSystem_Id = new System.Data.DataColumn("MiroriaSystem_Id", typeof(int), null, System.Data.MappingType.Hidden);
				base.Columns.Add(this.columnMiroriaSystem_Id);
				// The final true makes this constraint the table's primary key, so duplicate Ids
				// are rejected and rows can be looked up by Id.
				this.Constraints.Add(new System.Data.UniqueConstraint("Constraint1", new System.Data.DataColumn[] {
								this.columnMiroriaSystem_Id}, true));
				// Null is refused for SchemaVersion, but the default set next fills it whenever a
				// row is created without one.
				this.columnSchemaVersion.AllowDBNull = false;
				// Worked example: AddMiroriaSystemRow(null) stores "1.40.0".
				this.columnSchemaVersion.DefaultValue = "1.40.0";
				// Auto-increment gives every new row its Id, so callers do not set it themselves.
				this.columnMiroriaSystem_Id.AutoIncrement = true;
				this.columnMiroriaSystem_Id.AllowDBNull = false;
				this.columnMiroriaSystem_Id.Unique = true;
			}
            
			/// <summary>
			/// Returns a detached row with defaults filled in; it joins the table only when passed
			/// to AddMiroriaSystemRow(row).
			/// </summary>
			public MiroriaSystemRow NewMiroriaSystemRow() {
				return ((MiroriaSystemRow)(this.NewRow()));
			}
            
			/// <summary>
			/// Every row built here is a MiroriaSystemRow, so the casts in the indexer and in the
			/// event overrides always succeed.
			/// </summary>
			protected override System.Data.DataRow NewRowFromBuilder(System.Data.DataRowBuilder builder) {
				return new MiroriaSystemRow(builder);
			}
            
			/// <summary>
			/// Lets the DataTable create arrays of MiroriaSystemRow, which the typed GetChildRows
			/// casts depend on.
			/// </summary>
			protected override System.Type GetRowType() {
				return typeof(MiroriaSystemRow);
			}
            
			protected override void OnRowChanged(System.Data.DataRowChangeEventArgs e) {
				// base runs first, so untyped RowChanged subscribers see the change before the
				// typed event is raised.
				base.OnRowChanged(e);
				if ((this.rowChangedHandler != null)) {
					this.raise_MiroriaSystemRowChanged(this, new MiroriaSystemRowChangeEvent(((MiroriaSystemRow)(e.Row)), e.Action));
				}
			}
            
			protected override void OnRowChanging(System.Data.DataRowChangeEventArgs e) {
				// Changing handlers run before the change takes effect, so an exception from a
				// typed subscriber propagates out of the operation that made the change.
				base.OnRowChanging(e);
				if ((this.rowChangingHandler != null)) {
					this.raise_MiroriaSystemRowChanging(this, new MiroriaSystemRowChangeEvent(((MiroriaSystemRow)(e.Row)), e.Action));
				}
			}
            
			protected override void OnRowDeleted(System.Data.DataRowChangeEventArgs e) {
				// Deleted fires after the row is marked deleted, so its current values can no
				// longer be read by a typed handler.
				base.OnRowDeleted(e);
				if ((this.rowDeletedHandler != null)) {
					this.raise_MiroriaSystemRowDeleted(this, new MiroriaSystemRowChangeEvent(((MiroriaSystemRow)(e.Row)), e.Action));
				}
			}
            
			protected override void OnRowDeleting(System.Data.DataRowChangeEventArgs e) {
				// Deleting fires before the delete takes effect, while the row's values are still
				// readable.
				base.OnRowDeleting(e);
				if ((this.rowDeletingHandler != null)) {
					this.raise_MiroriaSystemRowDeleting(this, new MiroriaSystemRowChangeEvent(((MiroriaSystemRow)(e.Row)), e.Action));
				}
			}
            
			public void RemoveMiroriaSystemRow(MiroriaSystemRow row) {
				// Rows.Remove deletes the row and accepts that change at once, so no row in
				// Deleted state remains for a later update to see.
				this.Rows.Remove(row);
			}

			/// <summary>
			/// Synchronized accessors lock on the table instance, so adds and removes from several
			/// threads do not lose a handler; removing a handler that was never added leaves the
			/// list unchanged.
			/// </summary>
			public event MiroriaSystemRowChangeEventHandler MiroriaSystemRowChanged {
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				add {
					rowChangedHandler = ((MiroriaSystemRowChangeEventHandler)(System.Delegate.Combine(rowChangedHandler, value)));
				}
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				remove {
					rowChangedHandler = ((MiroriaSystemRowChangeEventHandler)(System.Delegate.Remove(rowChangedHandler, value)));
				}
			}
            
			/// <summary>
			/// Also synchronized, so subscribers run while the lock on this table is held, and an
			/// add or remove on another thread waits until they return.
			/// </summary>
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			protected void raise_MiroriaSystemRowChanged(object sender, MiroriaSystemRowChangeEvent e) {
				if ((rowChangedHandler != null)) {
					rowChangedHandler(sender, e);
				}
			}

			/// <summary>
			/// Same locking rule as MiroriaSystemRowChanged, applied to the Changing handlers.
			/// </summary>
			public event MiroriaSystemRowChangeEventHandler MiroriaSystemRowChanging {
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				add {
					rowChangingHandler = ((MiroriaSystemRowChangeEventHandler)(System.Delegate.Combine(rowChangingHandler, value)));
				}
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				remove {
					rowChangingHandler = ((MiroriaSystemRowChangeEventHandler)(System.Delegate.Remove(rowChangingHandler, value)));
				}
			}
            
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			protected void raise_MiroriaSystemRowChanging(object sender, MiroriaSystemRowChangeEvent e) {
				if ((rowChangingHandler != null)) {
					rowChangingHandler(sender, e);
				}
			}

			/// <summary>
			/// Same locking rule again, for handlers of deletions that have already happened.
			/// </summary>
			public event MiroriaSystemRowChangeEventHandler MiroriaSystemRowDeleted {
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				add {
					rowDeletedHandler = ((MiroriaSystemRowChangeEventHandler)(System.Delegate.Combine(rowDeletedHandler, value)));
				}
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				remove {
					rowDeletedHandler = ((MiroriaSystemRowChangeEventHandler)(System.Delegate.Remove(rowDeletedHandler, value)));
				}
			}
            
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			protected void raise_MiroriaSystemRowDeleted(object sender, MiroriaSystemRowChangeEvent e) {
				if ((rowDeletedHandler != null)) {
					rowDeletedHandler(sender, e);
				}
			}
            
			/// <summary>
			/// Same locking rule for handlers that run before a delete.
			/// </summary>
			public event MiroriaSystemRowChangeEventHandler MiroriaSystemRowDeleting {
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				add {
					rowDeletingHandler = ((MiroriaSystemRowChangeEventHandler)(System.Delegate.Combine(rowDeletingHandler, value)));
				}
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				remove {
					rowDeletingHandler = ((MiroriaSystemRowChangeEventHandler)(System.Delegate.Remove(rowDeletingHandler, value)));
				}
			}
            
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			protected void raise_MiroriaSystemRowDeleting(object sender, MiroriaSystemRowChangeEvent e) {
				if ((rowDeletingHandler != null)) {
					rowDeletingHandler(sender, e);
				}
			}
		}
        
		/// <summary>
		/// Typed row that reads and writes values through the column fields cached on its table.
		/// </summary>
		[System.Diagnostics.DebuggerStepThrough()]
		public class MiroriaSystemRow : System.Data.DataRow {
            
			private MiroriaSystemDataTable tableMiroriaSystem;
            
			internal MiroriaSystemRow(System.Data.DataRowBuilder rb) : 
					base(rb) {
				// The cast is done once here; it holds because only MiroriaSystemDataTable builds
				// this row type.
				this.tableMiroriaSystem = ((MiroriaSystemDataTable)(this.Table));
			}
            
			public string SchemaVersion {
				get {
					// A DBNull here would fail the string cast with InvalidCastException; the
					// AllowDBNull rule and the default keep a string in stored rows.
					return ((string)(this[this.tableMiroriaSystem.SchemaVersionColumn]));
				}
				set {
					this[this.tableMiroriaSystem.SchemaVersionColumn] = value;
				}
			}
            
			public SoftwareOptionsRow[] GetSoftwareOptionsRows() {
				// Child rows come from the relation registered under this name. The array is of
				// the child table's row type, so the cast works, and it is empty when there are no
				// children.
				return ((SoftwareOptionsRow[])(this.GetChildRows(this.Table.ChildRelations["MiroriaSystem_SoftwareOptions"])));
			}
            
			public SuiteRow[] GetSuiteRows() {
				return ((SuiteRow[])(this.GetChildRows(this.Table.ChildRelations["MiroriaSystem_Suite"])));
			}
            
			public InstrumentRow[] GetInstrumentRows() {
				return ((InstrumentRow[])(this.GetChildRows(this.Table.ChildRelations["MiroriaSystem_Instrument"])));
			}
		}
        
		/// <summary>
		/// Event data for the typed handlers: the typed row and the DataRowAction of the underlying
		/// event, such as Add, Change or Delete.
		/// </summary>
		[System.Diagnostics.DebuggerStepThrough()]
		public class MiroriaSystemRowChangeEvent : System.EventArgs {
            
			private MiroriaSystemRow eventRow;
            
			private System.Data.DataRowAction eventAction;
            
			public MiroriaSystemRowChangeEvent(MiroriaSystemRow row, System.Data.DataRowAction action) {
				this.eventRow = row;
				this.eventAction = action;
			}
            
			public MiroriaSystemRow Row {
				get {
					return this.eventRow;
				}
			}
            
			public System.Data.DataRowAction Action {
				get {
					return this.eventAction;
				}
			}
		}
        
		/// <summary>
		/// Typed table for software options: each row holds an InstrumentHandle, its own
		/// auto-numbered Id and the MiroriaSystem_Id of its parent. The parent Id is not unique
		/// here, so one parent can have many option rows.
		/// </summary>
		[System.Diagnostics.DebuggerStepThrough()]
		public class SoftwareOptionsDataTable : System.Data.DataTable, System.Collections.IEnumerable {
            
			private System.Data.DataColumn columnInstrumentHandle;
			
			private System.Data.DataColumn columnSoftwareOptions_Id;
            
			private System.Data.DataColumn columnMiroriaSystem_Id;

			private SoftwareOptionsRowChangeEventHandler rowChangedHandler;
            
			private SoftwareOptionsRowChangeEventHandler rowChangingHandler;
            
			private SoftwareOptionsRowChangeEventHandler rowDeletedHandler;
            
			private SoftwareOptionsRowChangeEventHandler rowDeletingHandler;
            
			/// <summary>
			/// Same copy rule as MiroriaSystemDataTable. The table passed in must belong to a data
			/// set.
			/// </summary>
			internal SoftwareOptionsDataTable(System.Data.DataTable table) : 
					base(table.TableName) {
				rowChangedHandler = null;
				rowChangingHandler = null;
				rowDeletedHandler = null;
				rowDeletingHandler = null;
				if ((table.CaseSensitive != table.DataSet.CaseSensitive)) {
					this.CaseSensitive = table.CaseSensitive;
				}
				if ((table.Locale.ToString() != table.DataSet.Locale.ToString())) {
					this.Locale = table.Locale;
				}
				if ((table.Namespace != table.DataSet.Namespace)) {
					this.Namespace = table.Namespace;
				}
				this.Prefix = table.Prefix;
				this.MinimumCapacity = table.MinimumCapacity;
				this.DisplayExpression = table.DisplayExpression;
			}
            
			/// <summary>
			/// Builds the table named SoftwareOptions with its three columns and primary key.
			/// </summary>
			internal SoftwareOptionsDataTable() : 
					base("SoftwareOptions") {
				rowChangedHandler = null;
				rowChangingHandler = null;
				rowDeletedHandler = null;
				rowDeletingHandler = null;
				this.InitClass();
			}
            
			[System.ComponentModel.Browsable(false)]
			public int Count {
				get {
					return this.Rows.Count;
				}
			}
            
			internal System.Data.DataColumn InstrumentHandleColumn {
				get {
					return this.columnInstrumentHandle;
				}
			}
            
			internal System.Data.DataColumn SoftwareOptions_IdColumn {
				get {
					return this.columnSoftwareOptions_Id;
				}
			}
            
			internal System.Data.DataColumn MiroriaSystem_IdColumn {
				get {
					return this.columnMiroriaSystem_Id;
				}
			}
            
			public SoftwareOptionsRow this[int index] {
				get {
					return ((SoftwareOptionsRow)(this.Rows[index]));
				}
			}
            
			public SoftwareOptionsRow AddSoftwareOptionsRow(string InstrumentHandle, MiroriaSystemRow parentMiroriaSystemRowByMiroriaSystem_SoftwareOptions) {
				SoftwareOptionsRow rowSoftwareOptionsRow = ((SoftwareOptionsRow)(this.NewRow()));
				// Index 1 of the parent row is its MiroriaSystem_Id, after SchemaVersion at index
				// 0, so a parent with Id 3 gives a child with MiroriaSystem_Id 3. A null parent
				// throws NullReferenceException before anything is added.
				object[] columnValuesArray = new object[] {
						InstrumentHandle,
						null,
						parentMiroriaSystemRowByMiroriaSystem_SoftwareOptions[1]};
				rowSoftwareOptionsRow.ItemArray = columnValuesArray;
				this.Rows.Add(rowSoftwareOptionsRow);
				return rowSoftwareOptionsRow;
			}
            
			public void AddSoftwareOptionsRow(SoftwareOptionsRow row) {
				this.Rows.Add(row);
			}
            
			public System.Collections.IEnumerator GetEnumerator() {
				return this.Rows.GetEnumerator();
			}
            
			public override System.Data.DataTable Clone() {
				// As in the root table, InitVars points the column fields at the clone's own
				// columns.
				SoftwareOptionsDataTable cln = ((SoftwareOptionsDataTable)(base.Clone()));
				cln.InitVars();
				return cln;
			}
            
			protected override System.Data.DataTable CreateInstance() {
				return new SoftwareOptionsDataTable();
			}
            
			internal void InitVars() {
				// Each lookup is by name, so a copied table must use exactly these three column
				// names.
				this.columnInstrumentHandle = base.Columns["InstrumentHandle"];
				this.columnSoftwareOptions_Id = base.Columns["SoftwareOptions_Id"];
				this.columnMiroriaSystem_Id = base.Columns["MiroriaSystem_Id"];
			}
            
			private void InitClass() {
				// Attribute mapping writes InstrumentHandle as an XML attribute, and the empty
				// Namespace set below leaves that attribute unqualified.
				this.columnInstrumentHandle = new System.Data.DataColumn("InstrumentHandle", typeof(string), null, System.Data.MappingType.Attribute);
				base.Columns.Add(this.columnInstrumentHandle);
				this.columnSoftwareOptions_Id = new System.Data.DataColumn("SoftwareOptions_Id", typeof(int), null, System.Data.MappingType.Hidden);
				base.Columns.Add(this.columnSoftwareOptions_Id);
				// The parent's key is copied here; this column gets no AllowDBNull rule, so a row
				// may exist without a parent value.
				this.columnMiroriaSystem_Id = new System.Data.DataColumn("MiroriaSystem_Id", typeof(int), null, System.Data.MappingType.Hidden);
				base.Columns.Add(this.columnMiroriaSystem_Id);
				// Makes the row's own Id the primary key; duplicates throw when a row is added.
				this.Constraints.Add(new System.Data.UniqueConstraint("Constraint1", new System.Data.DataColumn[] {
								this.columnSoftwareOptions_Id}, true));
				this.columnInstrumentHandle.Namespace = "";
				this.columnSoftwareOptions_Id.AutoIncrement = true;
				this.columnSoftwareOptions_Id.AllowDBNull = false;
				this.columnSoftwareOptions_Id.Unique = true;
			}
            
			public SoftwareOptionsRow NewSoftwareOptionsRow() {
				return ((SoftwareOptionsRow)(this.NewRow()));
			}
            
			protected override System.Data.DataRow NewRowFromBuilder(System.Data.DataRowBuilder builder) {
				return new SoftwareOptionsRow(builder);
			}
            
			protected override System.Type GetRowType() {
				return typeof(SoftwareOptionsRow);
			}
            
			protected override void OnRowChanged(System.Data.DataRowChangeEventArgs e) {
				// Same order as the root table: base event first, then the typed event only when
				// someone subscribed.
				base.OnRowChanged(e);
				if ((this.rowChangedHandler != null)) {
					this.raise_SoftwareOptionsRowChanged(this, new SoftwareOptionsRowChangeEvent(((SoftwareOptionsRow)(e.Row)), e.Action));
				}
			}
            
			protected override void OnRowChanging(System.Data.DataRowChangeEventArgs e) {
				base.OnRowChanging(e);
				if ((this.rowChangingHandler != null)) {
					this.raise_SoftwareOptionsRowChanging(this, new SoftwareOptionsRowChangeEvent(((SoftwareOptionsRow)(e.Row)), e.Action));
				}
			}
            
			protected override void OnRowDeleted(System.Data.DataRowChangeEventArgs e) {
				base.OnRowDeleted(e);
				if ((this.rowDeletedHandler != null)) {
					this.raise_SoftwareOptionsRowDeleted(this, new SoftwareOptionsRowChangeEvent(((SoftwareOptionsRow)(e.Row)), e.Action));
				}
			}
            
			protected override void OnRowDeleting(System.Data.DataRowChangeEventArgs e) {
				base.OnRowDeleting(e);
				if ((this.rowDeletingHandler != null)) {
					this.raise_SoftwareOptionsRowDeleting(this, new SoftwareOptionsRowChangeEvent(((SoftwareOptionsRow)(e.Row)), e.Action));
				}
			}
            
			public void RemoveSoftwareOptionsRow(SoftwareOptionsRow row) {
				// Removes the row outright rather than leaving it in Deleted state.
				this.Rows.Remove(row);
			}

			/// <summary>
			/// Synchronized like the root table's events, so handler lists stay consistent across
			/// threads.
			/// </summary>
			public event SoftwareOptionsRowChangeEventHandler SoftwareOptionsRowChanged {
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				add {
					rowChangedHandler = ((SoftwareOptionsRowChangeEventHandler)(System.Delegate.Combine(rowChangedHandler, value)));
				}
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				remove {
					rowChangedHandler = ((SoftwareOptionsRowChangeEventHandler)(System.Delegate.Remove(rowChangedHandler, value)));
				}
			}
            
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			protected void raise_SoftwareOptionsRowChanged(object sender, SoftwareOptionsRowChangeEvent e) {
				if ((rowChangedHandler != null)) {
					rowChangedHandler(sender, e);
				}
			}

			public event SoftwareOptionsRowChangeEventHandler SoftwareOptionsRowChanging {
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				add {
					rowChangingHandler = ((SoftwareOptionsRowChangeEventHandler)(System.Delegate.Combine(rowChangingHandler, value)));
				}
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				remove {
					rowChangingHandler = ((SoftwareOptionsRowChangeEventHandler)(System.Delegate.Remove(rowChangingHandler, value)));
				}
			}
            
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			protected void raise_SoftwareOptionsRowChanging(object sender, SoftwareOptionsRowChangeEvent e) {
				if ((rowChangingHandler != null)) {
					rowChangingHandler(sender, e);
				}
			}

			public event SoftwareOptionsRowChangeEventHandler SoftwareOptionsRowDeleted {
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				add {
					rowDeletedHandler = ((SoftwareOptionsRowChangeEventHandler)(System.Delegate.Combine(rowDeletedHandler, value)));
				}
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				remove {
					rowDeletedHandler = ((SoftwareOptionsRowChangeEventHandler)(System.Delegate.Remove(rowDeletedHandler, value)));
				}
			}
            
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			protected void raise_SoftwareOptionsRowDeleted(object sender, SoftwareOptionsRowChangeEvent e) {
				if ((rowDeletedHandler != null)) {
					rowDeletedHandler(sender, e);
				}
			}

			public event SoftwareOptionsRowChangeEventHandler SoftwareOptionsRowDeleting {
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				add {
					rowDeletingHandler = ((SoftwareOptionsRowChangeEventHandler)(System.Delegate.Combine(rowDeletingHandler, value)));
				}
				[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
				remove {
					rowDeletingHandler = ((SoftwareOptionsRowChangeEventHandler)(System.Delegate.Remove(rowDeletingHandler, value)));
				}
			}
            
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			protected void raise_SoftwareOptionsRowDeleting(object sender, SoftwareOptionsRowChangeEvent e) {
				if ((rowDeletingHandler != null)) {
					rowDeletingHandler(sender, e);
				}
			}
		}
        
		[System.Diagnostics.DebuggerStepThrough()]
		public partial class SoftwareOptionsRow : System.Data.DataRow {
            
			private SoftwareOptionsDataTable tableSoftwareOptions;
            
			internal SoftwareOptionsRow(System.Data.DataRowBuilder rb) : 
					base(rb) {
				// Cached once; only SoftwareOptionsDataTable builds this row type, so the cast
				// holds.
				this.tableSoftwareOptions = ((SoftwareOptionsDataTable)(this.Table));
			}
            
			public string InstrumentHandle {
				get {
					// InstrumentHandle allows DBNull, so reading an unset value fails the string
					// cast; that InvalidCastException is rethrown as StrongTypingException, with
					// the original kept as the inner exception.
					try {
						return ((string)(this[this.tableSoftwareOptions.InstrumentHandleColumn]));
					}
					catch (System.InvalidCastException e) {
						throw new System.Data.StrongTypingException("Cannot get value because it is DBNull.", e);
					}
				}
				set {
					// Writes through the cached column, so the table's constraints and row events
					// apply to this assignment.
					this[this.tableSoftwareOptions.InstrumentHandleColumn] = value;
				}
			}
		}
	}
}
