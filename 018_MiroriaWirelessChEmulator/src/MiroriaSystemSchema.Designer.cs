namespace Miroria.WirelessChEmulator {
    
    
    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    [global::System.Serializable()]
    [global::System.ComponentModel.DesignerCategoryAttribute("code")]
    [global::System.ComponentModel.ToolboxItem(true)]
    [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Advanced)]
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class MiroriaSystemSchema : global::System.Data.DataSet {
        private MiroriaSystemDataTable tableMiroriaSystem;

        private SoftwareOptionsDataTable tableSoftwareOptions;

        private Testkit5500SoftwareOptionsDataTable tableTestkit5500SoftwareOptions;

        private TestKit5500ChannelDataTable tableTestKit5500Channel;

        private GenericSoftwareDataTable tableGenericSoftware;

        private DEESoftwareOptionsDataTable tableDEESoftwareOptions;

        private SuiteDataTable tableSuite;

        private SuiteSettingsDataTable tableSuiteSettings;

        private CorrMatrixDataTable tableCorrMatrix;

        private CorrMatrixCoeffDataTable tableCorrMatrixCoeff;

        private InstrumentDataTable tableInstrument;

        private WirelessChannelEmulatorDataTable tableWirelessChannelEmulator;

        private CorrelationDataTable tableCorrelation;

        private CorrelationVecDataTable tableCorrelationVec;

        private CorrelationCoeffDataTable tableCorrelationCoeff;

        private AWGNCorrVecDataTable tableAWGNCorrVec;

        private AWGNCorrCoeffDataTable tableAWGNCorrCoeff;

        private WChEChannelDataTable tableWChEChannel;

        private DelayBinsDataTable tableDelayBins;

        private DelayBinDataTable tableDelayBin;

        private WChEPathDataTable tableWChEPath;

        private InterfererDataTable tableInterferer;

        private WirelessInterfererDataTable tableWirelessInterferer;

        private global::System.Data.DataRelation relationTestkit5500SoftwareOptions_TestKit5500Channel;

        private global::System.Data.DataRelation relationSoftwareOptions_Testkit5500SoftwareOptions;

        private global::System.Data.DataRelation relationSoftwareOptions_GenericSoftware;

        private global::System.Data.DataRelation relationSoftwareOptions_DEESoftwareOptions;

        private global::System.Data.DataRelation relationCorrMatrix_CorrMatrixCoeff;

        private global::System.Data.DataRelation relationSuiteSettings_CorrMatrix;

        private global::System.Data.DataRelation relationSuite_SuiteSettings;

        private global::System.Data.DataRelation relationCorrelationVec_CorrelationCoeff;

        private global::System.Data.DataRelation relationAWGNCorrVec_AWGNCorrCoeff;

        private global::System.Data.DataRelation relationCorrelation_CorrelationVec;

        private global::System.Data.DataRelation relationCorrelation_AWGNCorrVec;

        private global::System.Data.DataRelation relationDelayBins_DelayBin;

        private global::System.Data.DataRelation relationWChEChannel_DelayBins;

        private global::System.Data.DataRelation relationWChEChannel_WChEPath;

        private global::System.Data.DataRelation relationWChEChannel_Interferer;

        private global::System.Data.DataRelation relationWirelessChannelEmulator_Correlation;

        private global::System.Data.DataRelation relationWirelessChannelEmulator_WChEChannel;

        private global::System.Data.DataRelation relationInstrument_WirelessChannelEmulator;

        private global::System.Data.DataRelation relationInstrument_WirelessInterferer;

        private global::System.Data.DataRelation relationMiroriaSystem_SoftwareOptions;

        private global::System.Data.DataRelation relationMiroriaSystem_Suite;

        private global::System.Data.DataRelation relationMiroriaSystem_Instrument;

        protected MiroriaSystemSchema(global::System.Runtime.Serialization.SerializationInfo info, global::System.Runtime.Serialization.StreamingContext context) {
            string strSchema = ((string)(info.GetValue("XmlSchema", typeof(string))));
            if ((strSchema != null)) {
                global::System.Data.DataSet ds = new global::System.Data.DataSet();
                global::System.Xml.XmlTextReader schemaReader = new global::System.Xml.XmlTextReader(new global::System.IO.StringReader(strSchema));
                schemaReader.XmlResolver = null;
                ds.ReadXmlSchema(schemaReader);
                if ((ds.Tables["MiroriaSystem"] != null)) {
                    base.Tables.Add(new MiroriaSystemDataTable(ds.Tables["MiroriaSystem"]));
                }
                if ((ds.Tables["SoftwareOptions"] != null)) {
                    base.Tables.Add(new SoftwareOptionsDataTable(ds.Tables["SoftwareOptions"]));
                }
                if ((ds.Tables["Testkit5500SoftwareOptions"] != null)) {
                    base.Tables.Add(new Testkit5500SoftwareOptionsDataTable(ds.Tables["Testkit5500SoftwareOptions"]));
                }
                if ((ds.Tables["TestKit5500Channel"] != null)) {
                    base.Tables.Add(new TestKit5500ChannelDataTable(ds.Tables["TestKit5500Channel"]));
                }
                if ((ds.Tables["GenericSoftware"] != null)) {
                    base.Tables.Add(new GenericSoftwareDataTable(ds.Tables["GenericSoftware"]));
                }
                if ((ds.Tables["DEESoftwareOptions"] != null)) {
                    base.Tables.Add(new DEESoftwareOptionsDataTable(ds.Tables["DEESoftwareOptions"]));
                }
                if ((ds.Tables["Suite"] != null)) {
                    base.Tables.Add(new SuiteDataTable(ds.Tables["Suite"]));
                }
                if ((ds.Tables["SuiteSettings"] != null)) {
                    base.Tables.Add(new SuiteSettingsDataTable(ds.Tables["SuiteSettings"]));
                }
                if ((ds.Tables["CorrMatrix"] != null)) {
                    base.Tables.Add(new CorrMatrixDataTable(ds.Tables["CorrMatrix"]));
                }
                if ((ds.Tables["CorrMatrixCoeff"] != null)) {
                    base.Tables.Add(new CorrMatrixCoeffDataTable(ds.Tables["CorrMatrixCoeff"]));
                }
                if ((ds.Tables["Instrument"] != null)) {
                    base.Tables.Add(new InstrumentDataTable(ds.Tables["Instrument"]));
                }
                if ((ds.Tables["WirelessChannelEmulator"] != null)) {
                    base.Tables.Add(new WirelessChannelEmulatorDataTable(ds.Tables["WirelessChannelEmulator"]));
                }
                if ((ds.Tables["Correlation"] != null)) {
                    base.Tables.Add(new CorrelationDataTable(ds.Tables["Correlation"]));
                }
                if ((ds.Tables["CorrelationVec"] != null)) {
                    base.Tables.Add(new CorrelationVecDataTable(ds.Tables["CorrelationVec"]));
                }
                if ((ds.Tables["CorrelationCoeff"] != null)) {
                    base.Tables.Add(new CorrelationCoeffDataTable(ds.Tables["CorrelationCoeff"]));
                }
                if ((ds.Tables["AWGNCorrVec"] != null)) {
                    base.Tables.Add(new AWGNCorrVecDataTable(ds.Tables["AWGNCorrVec"]));
                }
                if ((ds.Tables["AWGNCorrCoeff"] != null)) {
                    base.Tables.Add(new AWGNCorrCoeffDataTable(ds.Tables["AWGNCorrCoeff"]));
                }
                if ((ds.Tables["WChEChannel"] != null)) {
                    base.Tables.Add(new WChEChannelDataTable(ds.Tables["WChEChannel"]));
                }
                if ((ds.Tables["DelayBins"] != null)) {
                    base.Tables.Add(new DelayBinsDataTable(ds.Tables["DelayBins"]));
                }
                if ((ds.Tables["DelayBin"] != null)) {
                    base.Tables.Add(new DelayBinDataTable(ds.Tables["DelayBin"]));
                }
                if ((ds.Tables["WChEPath"] != null)) {
                    base.Tables.Add(new WChEPathDataTable(ds.Tables["WChEPath"]));
                }
                if ((ds.Tables["Interferer"] != null)) {
                    base.Tables.Add(new InterfererDataTable(ds.Tables["Interferer"]));
                }
                if ((ds.Tables["WirelessInterferer"] != null)) {
                    base.Tables.Add(new WirelessInterfererDataTable(ds.Tables["WirelessInterferer"]));
                }
                this.DataSetName = ds.DataSetName;
                this.Prefix = ds.Prefix;
                this.Namespace = ds.Namespace;
                this.Locale = ds.Locale;
                this.CaseSensitive = ds.CaseSensitive;
                this.EnforceConstraints = ds.EnforceConstraints;
                this.Merge(ds, false, global::System.Data.MissingSchemaAction.Add);
                this.InitVars();
            }
            else {
                this.InitClass();
            }
            this.GetSerializationData(info, context);
            global::System.ComponentModel.CollectionChangeEventHandler schemaChangedHandler1 = new global::System.ComponentModel.CollectionChangeEventHandler(this.SchemaChanged);
            base.Tables.CollectionChanged += schemaChangedHandler1;
            base.Relations.CollectionChanged += schemaChangedHandler1;
        }

        public MiroriaSystemSchema() {
            this.InitClass();
            global::System.ComponentModel.CollectionChangeEventHandler schemaChangedHandler1 = new global::System.ComponentModel.CollectionChangeEventHandler(this.SchemaChanged);
            base.Tables.CollectionChanged += schemaChangedHandler1;
            base.Relations.CollectionChanged += schemaChangedHandler1;
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public MiroriaSystemDataTable MiroriaSystem {
            get {
                return this.tableMiroriaSystem;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public SoftwareOptionsDataTable SoftwareOptions {
            get {
                return this.tableSoftwareOptions;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public Testkit5500SoftwareOptionsDataTable Testkit5500SoftwareOptions {
            get {
                return this.tableTestkit5500SoftwareOptions;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public TestKit5500ChannelDataTable TestKit5500Channel {
            get {
                return this.tableTestKit5500Channel;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public GenericSoftwareDataTable GenericSoftware {
            get {
                return this.tableGenericSoftware;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public DEESoftwareOptionsDataTable DEESoftwareOptions {
            get {
                return this.tableDEESoftwareOptions;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public SuiteDataTable Suite {
            get {
                return this.tableSuite;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public SuiteSettingsDataTable SuiteSettings {
            get {
                return this.tableSuiteSettings;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public CorrMatrixDataTable CorrMatrix {
            get {
                return this.tableCorrMatrix;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public CorrMatrixCoeffDataTable CorrMatrixCoeff {
            get {
                return this.tableCorrMatrixCoeff;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public InstrumentDataTable Instrument {
            get {
                return this.tableInstrument;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public WirelessChannelEmulatorDataTable WirelessChannelEmulator {
            get {
                return this.tableWirelessChannelEmulator;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public CorrelationDataTable Correlation {
            get {
                return this.tableCorrelation;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public CorrelationVecDataTable CorrelationVec {
            get {
                return this.tableCorrelationVec;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public CorrelationCoeffDataTable CorrelationCoeff {
            get {
                return this.tableCorrelationCoeff;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public AWGNCorrVecDataTable AWGNCorrVec {
            get {
                return this.tableAWGNCorrVec;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public AWGNCorrCoeffDataTable AWGNCorrCoeff {
            get {
                return this.tableAWGNCorrCoeff;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public WChEChannelDataTable WChEChannel {
            get {
                return this.tableWChEChannel;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public DelayBinsDataTable DelayBins {
            get {
                return this.tableDelayBins;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public DelayBinDataTable DelayBin {
            get {
                return this.tableDelayBin;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public WChEPathDataTable WChEPath {
            get {
                return this.tableWChEPath;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public InterfererDataTable Interferer {
            get {
                return this.tableInterferer;
            }
        }

        [global::System.ComponentModel.Browsable(false)]
        [global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Content)]
        public WirelessInterfererDataTable WirelessInterferer {
            get {
                return this.tableWirelessInterferer;
            }
        }

        public override global::System.Data.DataSet Clone() {
            MiroriaSystemSchema cln = ((MiroriaSystemSchema)(base.Clone()));
            cln.InitVars();
            return cln;
        }

        protected override bool ShouldSerializeTables() {
            return false;
        }

        protected override bool ShouldSerializeRelations() {
            return false;
        }

        protected override void ReadXmlSerializable(global::System.Xml.XmlReader reader) {
            this.Reset();
            global::System.Data.DataSet ds = new global::System.Data.DataSet();
            ds.ReadXml(reader);
            if ((ds.Tables["MiroriaSystem"] != null)) {
                base.Tables.Add(new MiroriaSystemDataTable(ds.Tables["MiroriaSystem"]));
            }
            if ((ds.Tables["SoftwareOptions"] != null)) {
                base.Tables.Add(new SoftwareOptionsDataTable(ds.Tables["SoftwareOptions"]));
            }
            if ((ds.Tables["Testkit5500SoftwareOptions"] != null)) {
                base.Tables.Add(new Testkit5500SoftwareOptionsDataTable(ds.Tables["Testkit5500SoftwareOptions"]));
            }
            if ((ds.Tables["TestKit5500Channel"] != null)) {
                base.Tables.Add(new TestKit5500ChannelDataTable(ds.Tables["TestKit5500Channel"]));
            }
            if ((ds.Tables["GenericSoftware"] != null)) {
                base.Tables.Add(new GenericSoftwareDataTable(ds.Tables["GenericSoftware"]));
            }
            if ((ds.Tables["DEESoftwareOptions"] != null)) {
                base.Tables.Add(new DEESoftwareOptionsDataTable(ds.Tables["DEESoftwareOptions"]));
            }
            if ((ds.Tables["Suite"] != null)) {
                base.Tables.Add(new SuiteDataTable(ds.Tables["Suite"]));
            }
            if ((ds.Tables["SuiteSettings"] != null)) {
                base.Tables.Add(new SuiteSettingsDataTable(ds.Tables["SuiteSettings"]));
            }
            if ((ds.Tables["CorrMatrix"] != null)) {
                base.Tables.Add(new CorrMatrixDataTable(ds.Tables["CorrMatrix"]));
            }
            if ((ds.Tables["CorrMatrixCoeff"] != null)) {
                base.Tables.Add(new CorrMatrixCoeffDataTable(ds.Tables["CorrMatrixCoeff"]));
            }
            if ((ds.Tables["Instrument"] != null)) {
                base.Tables.Add(new InstrumentDataTable(ds.Tables["Instrument"]));
            }
            if ((ds.Tables["WirelessChannelEmulator"] != null)) {
                base.Tables.Add(new WirelessChannelEmulatorDataTable(ds.Tables["WirelessChannelEmulator"]));
            }
            if ((ds.Tables["Correlation"] != null)) {
                base.Tables.Add(new CorrelationDataTable(ds.Tables["Correlation"]));
            }
            if ((ds.Tables["CorrelationVec"] != null)) {
                base.Tables.Add(new CorrelationVecDataTable(ds.Tables["CorrelationVec"]));
            }
            if ((ds.Tables["CorrelationCoeff"] != null)) {
                base.Tables.Add(new CorrelationCoeffDataTable(ds.Tables["CorrelationCoeff"]));
            }
            if ((ds.Tables["AWGNCorrVec"] != null)) {
                base.Tables.Add(new AWGNCorrVecDataTable(ds.Tables["AWGNCorrVec"]));
            }
            if ((ds.Tables["AWGNCorrCoeff"] != null)) {
                base.Tables.Add(new AWGNCorrCoeffDataTable(ds.Tables["AWGNCorrCoeff"]));
            }
            if ((ds.Tables["WChEChannel"] != null)) {
                base.Tables.Add(new WChEChannelDataTable(ds.Tables["WChEChannel"]));
            }
            if ((ds.Tables["DelayBins"] != null)) {
                base.Tables.Add(new DelayBinsDataTable(ds.Tables["DelayBins"]));
            }
            if ((ds.Tables["DelayBin"] != null)) {
                base.Tables.Add(new DelayBinDataTable(ds.Tables["DelayBin"]));
            }
            if ((ds.Tables["WChEPath"] != null)) {
                base.Tables.Add(new WChEPathDataTable(ds.Tables["WChEPath"]));
            }
            if ((ds.Tables["Interferer"] != null)) {
                base.Tables.Add(new InterfererDataTable(ds.Tables["Interferer"]));
            }
            if ((ds.Tables["WirelessInterferer"] != null)) {
                base.Tables.Add(new WirelessInterfererDataTable(ds.Tables["WirelessInterferer"]));
            }
            this.DataSetName = ds.DataSetName;
            this.Prefix = ds.Prefix;
            this.Namespace = ds.Namespace;
            this.Locale = ds.Locale;
            this.CaseSensitive = ds.CaseSensitive;
            this.EnforceConstraints = ds.EnforceConstraints;
            this.Merge(ds, false, global::System.Data.MissingSchemaAction.Add);
            this.InitVars();
        }

        protected override global::System.Xml.Schema.XmlSchema GetSchemaSerializable() {
            global::System.IO.MemoryStream stream = new global::System.IO.MemoryStream();
            this.WriteXmlSchema(new global::System.Xml.XmlTextWriter(stream, null));
            stream.Position = 0;
            return global::System.Xml.Schema.XmlSchema.Read(new global::System.Xml.XmlTextReader(stream), null);
        }
    }
}
