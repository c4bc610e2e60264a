#pragma warning disable 1591

namespace Miroria.WirelessChEmulator {
    
    
    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    public partial class MiroriaSystemSchema : global::System.Data.DataSet {
        
        /// <summary>
        /// Copies references and creates nothing, so it has to run again whenever the Tables or
        /// Relations collections are replaced or refilled. Otherwise the typed fields keep pointing
        /// at the earlier objects. The attribute makes the debugger step over this method as
        /// non-user code.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        internal void InitVars() {
            // Looking up a name that is not in the collection returns null, and the cast passes
            // null through, so a missing table leaves its field null. A table that exists under
            // this name but has another class makes the cast throw InvalidCastException.
            this.tableMiroriaSystem = ((MiroriaSystemDataTable)(base.Tables["MiroriaSystem"]));
            // This guard stops a missing table from causing a null dereference, so only tables
            // that exist refresh their own members.
            if ((this.tableMiroriaSystem != null)) {
                // Hands the refresh of the table's own cached state to the typed table class.
                this.tableMiroriaSystem.InitVars();
            }
            this.tableSoftwareOptions = ((SoftwareOptionsDataTable)(base.Tables["SoftwareOptions"]));
            if ((this.tableSoftwareOptions != null)) {
                this.tableSoftwareOptions.InitVars();
            }
            // Keep these lookup strings the same as the names in the schema, including the
            // different capitalisation of Testkit here and TestKit in the next table.
            this.tableTestkit5500SoftwareOptions = ((Testkit5500SoftwareOptionsDataTable)(base.Tables["Testkit5500SoftwareOptions"]));
            if ((this.tableTestkit5500SoftwareOptions != null)) {
                this.tableTestkit5500SoftwareOptions.InitVars();
            }
            this.tableTestKit5500Channel = ((TestKit5500ChannelDataTable)(base.Tables["TestKit5500Channel"]));
            if ((this.tableTestKit5500Channel != null)) {
                this.tableTestKit5500Channel.InitVars();
            }
            // The same lookup, cast and refresh steps repeat for each remaining table. Each step
            // stands alone, so one absent table does not stop the rest from being bound.
            this.tableGenericSoftware = ((GenericSoftwareDataTable)(base.Tables["GenericSoftware"]));
            if ((this.tableGenericSoftware != null)) {
                this.tableGenericSoftware.InitVars();
            }
            this.tableDEESoftwareOptions = ((DEESoftwareOptionsDataTable)(base.Tables["DEESoftwareOptions"]));
            if ((this.tableDEESoftwareOptions != null)) {
                this.tableDEESoftwareOptions.InitVars();
            }
            this.tableSuite = ((SuiteDataTable)(base.Tables["Suite"]));
            if ((this.tableSuite != null)) {
                this.tableSuite.InitVars();
            }
            this.tableSuiteSettings = ((SuiteSettingsDataTable)(base.Tables["SuiteSettings"]));
            if ((this.tableSuiteSettings != null)) {
                this.tableSuiteSettings.InitVars();
            }
            this.tableCorrMatrix = ((CorrMatrixDataTable)(base.Tables["CorrMatrix"]));
            if ((this.tableCorrMatrix != null)) {
                this.tableCorrMatrix.InitVars();
            }
            this.tableCorrMatrixCoeff = ((CorrMatrixCoeffDataTable)(base.Tables["CorrMatrixCoeff"]));
            if ((this.tableCorrMatrixCoeff != null)) {
                this.tableCorrMatrixCoeff.InitVars();
            }
            this.tableInstrument = ((InstrumentDataTable)(base.Tables["Instrument"]));
            if ((this.tableInstrument != null)) {
                this.tableInstrument.InitVars();
            }
            this.tableWirelessChannelEmulator = ((WirelessChannelEmulatorDataTable)(base.Tables["WirelessChannelEmulator"]));
            if ((this.tableWirelessChannelEmulator != null)) {
                this.tableWirelessChannelEmulator.InitVars();
            }
            this.tableCorrelation = ((CorrelationDataTable)(base.Tables["Correlation"]));
            if ((this.tableCorrelation != null)) {
                this.tableCorrelation.InitVars();
            }
            this.tableCorrelationVec = ((CorrelationVecDataTable)(base.Tables["CorrelationVec"]));
            if ((this.tableCorrelationVec != null)) {
                this.tableCorrelationVec.InitVars();
            }
            this.tableCorrelationCoeff = ((CorrelationCoeffDataTable)(base.Tables["CorrelationCoeff"]));
            if ((this.tableCorrelationCoeff != null)) {
                this.tableCorrelationCoeff.InitVars();
            }
            this.tableAWGNCorrVec = ((AWGNCorrVecDataTable)(base.Tables["AWGNCorrVec"]));
            if ((this.tableAWGNCorrVec != null)) {
                this.tableAWGNCorrVec.InitVars();
            }
            this.tableAWGNCorrCoeff = ((AWGNCorrCoeffDataTable)(base.Tables["AWGNCorrCoeff"]));
            if ((this.tableAWGNCorrCoeff != null)) {
                this.tableAWGNCorrCoeff.InitVars();
            }
            this.tableWChEChannel = ((WChEChannelDataTable)(base.Tables["WChEChannel"]));
            if ((this.tableWChEChannel != null)) {
                this.tableWChEChannel.InitVars();
            }
            this.tableDelayBins = ((DelayBinsDataTable)(base.Tables["DelayBins"]));
            if ((this.tableDelayBins != null)) {
                this.tableDelayBins.InitVars();
            }
            this.tableDelayBin = ((DelayBinDataTable)(base.Tables["DelayBin"]));
            if ((this.tableDelayBin != null)) {
                this.tableDelayBin.InitVars();
            }
            this.tableWChEPath = ((WChEPathDataTable)(base.Tables["WChEPath"]));
            if ((this.tableWChEPath != null)) {
                this.tableWChEPath.InitVars();
            }
            this.tableInterferer = ((InterfererDataTable)(base.Tables["Interferer"]));
            if ((this.tableInterferer != null)) {
                this.tableInterferer.InitVars();
            }
            this.tableWirelessInterferer = ((WirelessInterfererDataTable)(base.Tables["WirelessInterferer"]));
            if ((this.tableWirelessInterferer != null)) {
                this.tableWirelessInterferer.InitVars();
            }
            // Relation fields take whatever the collection holds under each name and are not
            // checked. The name indexer of DataRelationCollection returns null for an unknown name
            // instead of throwing, so a missing relation leaves its field null.
            this.relationTestkit5500SoftwareOptions_TestKit5500Channel = base.Relations["Testkit5500SoftwareOptions_TestKit5500Channel"];
            this.relationSoftwareOptions_Testkit5500SoftwareOptions = base.Relations["SoftwareOptions_Testkit5500SoftwareOptions"];
            this.relationSoftwareOptions_GenericSoftware = base.Relations["SoftwareOptions_GenericSoftware"];
            this.relationSoftwareOptions_DEESoftwareOptions = base.Relations["SoftwareOptions_DEESoftwareOptions"];
            // Read together, the relation names chain the tables into a tree. For example,
            // Suite_SuiteSettings, SuiteSettings_CorrMatrix and CorrMatrix_CorrMatrixCoeff name a
            // path down from Suite.
            this.relationCorrMatrix_CorrMatrixCoeff = base.Relations["CorrMatrix_CorrMatrixCoeff"];
            this.relationSuiteSettings_CorrMatrix = base.Relations["SuiteSettings_CorrMatrix"];
            this.relationSuite_SuiteSettings = base.Relations["Suite_SuiteSettings"];
            // By these names, Correlation leads to two branches, CorrelationVec and AWGNCorrVec,
            // and each of these goes on to its own coefficient table.
            this.relationCorrelationVec_CorrelationCoeff = base.Relations["CorrelationVec_CorrelationCoeff"];
            this.relationAWGNCorrVec_AWGNCorrCoeff = base.Relations["AWGNCorrVec_AWGNCorrCoeff"];
            this.relationCorrelation_CorrelationVec = base.Relations["Correlation_CorrelationVec"];
            this.relationCorrelation_AWGNCorrVec = base.Relations["Correlation_AWGNCorrVec"];
            this.relationDelayBins_DelayBin = base.Relations["DelayBins_DelayBin"];
            // By these names, WChEChannel heads three separate branches (DelayBins, WChEPath and
            // Interferer), so it is not part of a single chain.
            this.relationWChEChannel_DelayBins = base.Relations["WChEChannel_DelayBins"];
            this.relationWChEChannel_WChEPath = base.Relations["WChEChannel_WChEPath"];
            this.relationWChEChannel_Interferer = base.Relations["WChEChannel_Interferer"];
            // By these names, WirelessChannelEmulator sits on both sides: it is a child of
            // Instrument and the parent of Correlation and WChEChannel.
            this.relationWirelessChannelEmulator_Correlation = base.Relations["WirelessChannelEmulator_Correlation"];
            this.relationWirelessChannelEmulator_WChEChannel = base.Relations["WirelessChannelEmulator_WChEChannel"];
            this.relationInstrument_WirelessChannelEmulator = base.Relations["Instrument_WirelessChannelEmulator"];
            // By these names, Instrument has two children, WirelessChannelEmulator and
            // WirelessInterferer.
            this.relationInstrument_WirelessInterferer = base.Relations["Instrument_WirelessInterferer"];
            // The three MiroriaSystem relations tie every top-level branch (software options,
            // suites and instruments) to the root table.
            this.relationMiroriaSystem_SoftwareOptions = base.Relations["MiroriaSystem_SoftwareOptions"];
            this.relationMiroriaSystem_Suite = base.Relations["MiroriaSystem_Suite"];
            this.relationMiroriaSystem_Instrument = base.Relations["MiroriaSystem_Instrument"];
        }
    }
}

#pragma warning restore 1591
