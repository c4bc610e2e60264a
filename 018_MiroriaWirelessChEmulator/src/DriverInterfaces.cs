namespace Miroria.WirelessChEmulator
{
	using System;
	using System.Runtime.InteropServices;
	using System.Diagnostics;
	
	/// <summary>
	/// _DriverDEE Interface definition.
	/// </summary>
	[Guid("98A54D8F-21E6-4e81-AD0C-CA361534A3A0"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	public interface _DriverDEE
	{
		
			/// <summary>
			/// _DriverDEE.IsEnabled.Get method
			/// 
			/// </summary>
			[DispId(1610743812)]
			bool	IsEnabled{[return: MarshalAs(UnmanagedType.VariantBool)] get; [param: MarshalAs(UnmanagedType.VariantBool)] set;}
			/// <summary>
			/// _DriverDEE.NeedsCompilation.Get method
			/// 
			/// </summary>
			[DispId(1610743814)]
			bool	NeedsCompilation{[return: MarshalAs(UnmanagedType.VariantBool)] get;}
			/// <summary>
			/// _DriverDEE.GetNeedsCompilation method
			/// 
			/// </summary>
			[DispId(1610743815)]
			[return: MarshalAs(UnmanagedType.VariantBool)]
			bool	GetNeedsCompilation();
			/// <summary>
			/// _DriverDEE.SSXFile.Get  and  _DriverDEE.SSXFile.Set  method
			/// 
			/// </summary>
			[DispId(1610743816)]
			string	SSXFile{get;set;}
			/// <summary>
			/// _DriverDEE.StartCompile method
			/// 
			/// </summary>
			[DispId(1610743818)]
			void	StartCompile([MarshalAs(UnmanagedType.VariantBool)] bool forceCompile);
			/// <summary>
			/// _DriverDEE.AbortCompile method
			/// 
			/// </summary>
			[DispId(1610743819)]
			void	AbortCompile();
			/// <summary>
			/// _DriverDEE.CurrentCompileStatus.Get method
			/// 
			/// </summary>
			[DispId(1610743820)]
			Miroria.WirelessChEmulator.DriverFunction.DEECompileProgressEventArgs	CurrentCompileStatus{get;}
			/// <summary>
			/// _DriverDEE.DEEPlayMode.Get  and  _DriverDEE.DEEPlayMode.Set  method
			/// 
			/// </summary>
			[DispId(1610743823)]
			DEEPlayModeType DEEPlayMode{get;set;}
			/// <summary>
			/// _DriverDEE.CompilerMsgLevSwitch.Get  and  _DriverDEE.CompilerMsgLevSwitch.Set  method
			/// 
			/// </summary>
			[DispId(1610743821)]
			System.Diagnostics.TraceSwitch	CompilerMsgLevSwitch{get;set;}
			/// <summary>
			/// _DriverDEE.NumStates.Get method
			/// 
			/// </summary>
			[DispId(1610743825)]
			int	NumStates{get;}
			/// <summary>
			/// _DriverDEE.FileKey.Get  and  _DriverDEE.FileKey.Set  method
			/// 
			/// </summary>
			[DispId(1610743827)]
			string	FileKey{get;set;}
	}
	
	/// <summary>
	/// _DriverEmulation Interface definition.
	/// </summary>
	[Guid("ADC33153-EE53-4c19-A975-5889FB50B163"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	public interface _DriverEmulation
	{
		
			/// <summary>
			/// _DriverEmulation.EmulationState.Get method
			/// 
			/// </summary>
			[DispId(1610743816)]
			EmulationStateType	EmulationState{get;}
			/// <summary>
			/// _DriverEmulation.Play method
			/// 
			/// </summary>
			[DispId(1610743812)]
			void	Play();
			/// <summary>
			/// _DriverEmulation.Stop method
			/// 
			/// </summary>
			[DispId(1610743813)]
			void	Stop();
			/// <summary>
			/// _DriverEmulation.Pause method
			/// 
			/// </summary>
			[DispId(1610743814)]
			void	Pause();
	}

	/// <summary>
	/// _DriverInterferer Interface definition.
	/// </summary>
	[Guid("BC8D724E-1270-4266-8C1A-E848EC32B217"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	public interface _DriverInterferer
	{
		
			/// <summary>
			/// _DriverInterferer.RangeChecker.Get  and  _DriverInterferer.RangeChecker.Set  method
			/// 
			/// </summary>
			[DispId(1610743818)]
			Miroria.WirelessChEmulator.Framework.DriverRangeChecker	RangeChecker{get;set;}
			/// <summary>
			/// _DriverInterferer.Mode.Get  and  _DriverInterferer.Mode.Set  method
			/// 
			/// </summary>
			[DispId(1610743812)]
			InterfererModeType Mode{get;set;}
			/// <summary>
			/// _DriverInterferer.Bandwidth.Get  and  _DriverInterferer.Bandwidth.Set  method
			/// 
			/// </summary>
			[DispId(1610743814)]
			double	Bandwidth{get;set;}
			/// <summary>
			/// _DriverInterferer.CToIRatio.Get  and  _DriverInterferer.CToIRatio.Set  method
			/// 
			/// </summary>
			[DispId(1610743816)]
			double	CToIRatio{get;set;}
	}
	
	/// <summary>
	/// _DriverSuiteCorrelation Interface definition.
	/// </summary>
	[Guid("9CC4EA16-2153-49db-8BA0-C419D13F9553"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	public interface _DriverSuiteCorrelation
	{
		
			/// <summary>
			/// CorrMode.Get  and  CorrMode.Set  method
			/// 
			/// </summary>
			[DispId(1610743816)]
			SuiteCorrelMode CorrMode{get;set;}
			/// <summary>
			/// CorrMatrix.Set  method
			/// 
			/// </summary>
			[DispId(1610743812)]
			double[]  CorrMatrix{set;}
			/// <summary>
			/// CorrRange method
			/// 
			/// </summary>
			[DispId(1610743814)]
			Miroria.WirelessChEmulator.Framework.RangeContainer CorrRange(double[] corrMatrix);
			/// <summary>
			/// SuiteCorrType.Get  and  SuiteCorrType.Set  method
			/// 
			/// </summary>
			[DispId(1610743820)]
			SuiteCorrelType SuiteCorrType{get;set;}
			/// <summary>
			/// IsSuiteCorrValid.Get method
			/// 
			/// </summary>
			[DispId(1610743818)]
			bool	IsSuiteCorrValid{[return: MarshalAs(UnmanagedType.VariantBool)] get;}
			/// <summary>
			/// this.Get method
			/// 
			/// </summary>
			[System.Runtime.CompilerServices.IndexerName("CorrMatrixElem"), DispId(1610743822)]
			double	this[int index]{get;}
			/// <summary>
			/// NumCorrElements.Get method
			/// 
			/// </summary>
			[DispId(1610743824)]
			int	NumCorrElements{get;}
	}
	
	/// <summary>
	/// _DriverSuiteDEE Interface definition.
	/// </summary>
	[Guid("45634405-B149-498c-9941-C5459DFB490F"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	public interface _DriverSuiteDEE
	{
		
			/// <summary>
			/// _DriverSuiteDEE.SuiteDEEPlayMode.Get method
			/// 
			/// </summary>
			[DispId(1610743814)]
			SuiteDEEPlayModeType SuiteDEEPlayMode{get;}
			/// <summary>
			/// _DriverSuiteDEE.SuiteDEEEnableState.Get method
			/// 
			/// </summary>
			[DispId(1610743812)]
			SuiteDEEEnabledStateType SuiteDEEEnableState{get;}
			/// <summary>
			/// _DriverSuiteDEE.SuiteEnableDEE method
			/// 
			/// </summary>
			[DispId(1610743816)]
			void	SuiteEnableDEE();
			/// <summary>
			/// _DriverSuiteDEE.SuiteDisableDEE method
			/// 
			/// </summary>
			[DispId(1610743817)]
			void	SuiteDisableDEE();
			/// <summary>
			/// _DriverSuiteDEE.SetSuiteDEEPlayMode method
			/// 
			/// </summary>
			[DispId(1610743818)]
			void	SetSuiteDEEPlayMode(DEEPlayModeType playMode);
	}
	
	/// <summary>
	/// _DriverSuiteEmulation Interface definition.
	/// </summary>
	[Guid("13B9387B-178E-4260-8E99-C9589A27F3A5"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	public interface _DriverSuiteEmulation
	{
		
			/// <summary>
			/// _DriverSuiteEmulation.SuiteEmulationState.Get method
			/// 
			/// </summary>
			[DispId(1610743815)]
			SuiteEmulationStateType SuiteEmulationState{get;}
			/// <summary>
			/// _DriverSuiteEmulation.SuitePlay method
			/// 
			/// </summary>
			[DispId(1610743812)]
			void	SuitePlay();
			/// <summary>
			/// _DriverSuiteEmulation.SuitePause method
			/// 
			/// </summary>
			[DispId(1610743813)]
			void	SuitePause();
			/// <summary>
			/// _DriverSuiteEmulation.SuiteStop method
			/// 
			/// </summary>
			[DispId(1610743814)]
			void	SuiteStop();
	}
	
	/// <summary>
	/// _Instrument Interface definition.
	/// </summary>
	[Guid("C95C92C0-9BAA-4969-919C-D51975741D96"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	public interface _Instrument
	{
		
			/// <summary>
			/// _Instrument.IsConfigured.Get  and  _Instrument.IsConfigured.Set  method
			/// 
			/// </summary>
			[DispId(1610743812)]
			bool	IsConfigured{[return: MarshalAs(UnmanagedType.VariantBool)] get; [param: MarshalAs(UnmanagedType.VariantBool)] set;}
			/// <summary>
			/// _Instrument.ConfigureChannels method
			/// 
			/// </summary>
			[DispId(1610743814)]
			void	ConfigureChannels();
			/// <summary>
			/// _Instrument.ReCalcPathLoss method
			/// 
			/// </summary>
			[DispId(1610743815)]
			void	ReCalcPathLoss();
			/// <summary>
			/// _Instrument.CreateStateCmd method
			/// 
			/// </summary>
			[DispId(1610743816)]
			void	CreateStateCmd();
			/// <summary>
			/// _Instrument.FillChanOutputLvl method
			/// 
			/// </summary>
			[DispId(1610743817)]
			void	FillChanOutputLvl(System.Byte[]  buf, [MarshalAs(UnmanagedType.VariantBool)] ref bool  force);
			/// <summary>
			/// _Instrument.CreateCmd method
			/// 
			/// </summary>
			[DispId(1610743818)]
			void	CreateCmd(Miroria.WirelessChEmulator.Framework.ParamElement P);
			/// <summary>
			/// _Instrument.CreateRcvCmd method
			/// 
			/// </summary>
			[DispId(1610743819)]
			string	CreateRcvCmd(Miroria.WirelessChEmulator.Framework.ParamElement P);
			/// <summary>
			/// _Instrument.ConvertCmdRcvd method
			/// 
			/// </summary>
			[DispId(1610743820)]
			object	ConvertCmdRcvd(Miroria.WirelessChEmulator.Framework.ParamElement P, string str);
			/// <summary>
			/// _Instrument.FillCmdQueue method
			/// 
			/// </summary>
			[DispId(1610743821)]
			void	FillCmdQueue();
			/// <summary>
			/// _Instrument.ExposeDirtyParams method
			/// 
			/// </summary>
			[DispId(1610743822)]
			void	ExposeDirtyParams();
			/// <summary>
			/// _Instrument.ExposeAllParams method
			/// 
			/// </summary>
			[DispId(1610743823)]
			void	ExposeAllParams();
			/// <summary>
			/// _Instrument.IsExtFreqRangeAvailable.Get  and  _Instrument.IsExtFreqRangeAvailable.Set  method
			/// 
			/// </summary>
			[DispId(1610743824)]
			bool	IsExtFreqRangeAvailable{[return: MarshalAs(UnmanagedType.VariantBool)] get; [param: MarshalAs(UnmanagedType.VariantBool)] set;}
			/// <summary>
			/// _Instrument.RFFrequencyMode.Get  and  _Instrument.RFFrequencyMode.Set  method
			/// 
			/// </summary>
			[DispId(1610743826)]
			RFFrequencyModeType RFFrequencyMode{get;set;}
			/// <summary>
			/// _Instrument.ShouldConnectOnError.Get  and  _Instrument.ShouldConnectOnError.Set  method
			/// 
			/// </summary>
			[DispId(1610743828)]
			bool	ShouldConnectOnError{[return: MarshalAs(UnmanagedType.VariantBool)] get; [param: MarshalAs(UnmanagedType.VariantBool)] set;}
			/// <summary>
			/// _Instrument.DisableParamDownload method
			/// 
			/// </summary>
			[DispId(1610743830)]
			void	DisableParamDownload();
			/// <summary>
			/// _Instrument.EnableParamDownload method
			/// 
			/// </summary>
			[DispId(1610743831)]
			void	EnableParamDownload();
			/// <summary>
			/// this.Get method
			/// 
			/// </summary>
			[System.Runtime.CompilerServices.IndexerName("Channel"), DispId(1610743832)]
			Miroria.WirelessChEmulator.ChannelObj	this[int index]{get;}
			/// <summary>
			/// _Instrument.AddChannel method
			/// 
			/// </summary>
			[DispId(1610743833)]
			void	AddChannel(ChanInputSourceType inputSource, ChanOutputSinkType outputSink, int numPaths);
			/// <summary>
			/// _Instrument.ClearChannels method
			/// 
			/// </summary>
			[DispId(1610743834)]
			void	ClearChannels();
			/// <summary>
			/// _Instrument.NumChannels.Get method
			/// 
			/// </summary>
			[DispId(1610743835)]
			int	NumChannels{get;}
			/// <summary>
			/// _Instrument.ResetToDefault method
			/// 
			/// </summary>
			[DispId(1610743836)]
			void	ResetToDefault();
			/// <summary>
			/// _Instrument.Comm.Get method
			/// 
			/// </summary>
			[DispId(1610743837)]
			Miroria.Communication.DriverComm	Comm{get;}
			/// <summary>
			/// _Instrument.Identity.Get method
			/// 
			/// </summary>
			[DispId(1610743838)]
			Miroria.WirelessChEmulator.DriverFunction.DriverIdentity	Identity{get;}
			/// <summary>
			/// _Instrument.Operation.Get method
			/// 
			/// </summary>
			[DispId(1610743839)]
			Miroria.WirelessChEmulator.DriverFunction.DriverOperation	Operation{get;}
			/// <summary>
			/// _Instrument.Utility.Get method
			/// 
			/// </summary>
			[DispId(1610743840)]
			Miroria.WirelessChEmulator.DriverFunction.DriverUtility	Utility{get;}
			/// <summary>
			/// _Instrument.RangeChecker.Get method
			/// 
			/// </summary>
			[DispId(1610743841)]
			Miroria.WirelessChEmulator.Framework.DriverRangeChecker	RangeChecker{get;}
			/// <summary>
			/// _Instrument.RealTime.Get method
			/// 
			/// </summary>
			[DispId(1610743842)]
			Miroria.WirelessChEmulator.RealTime.DriverRealTime	RealTime{get;}
			/// <summary>
			/// _Instrument.RestartRTServer method
			/// 
			/// </summary>
			[DispId(1610743843)]
			void	RestartRTServer();
			/// <summary>
			/// _Instrument.AbortRTServer method
			/// 
			/// </summary>
			[DispId(1610743844)]
			void	AbortRTServer();
			/// <summary>
			/// _Instrument.Emulation.Get method
			/// 
			/// </summary>
			[DispId(1610743845)]
			DriverEmulation Emulation{get;}
			/// <summary>
			/// _Instrument.CancelAsyncCmd method
			/// 
			/// </summary>
			[DispId(1610743846)]
			void	CancelAsyncCmd();
			/// <summary>
			/// _Instrument.AsyncCmdTimeInterval.Get  and  _Instrument.AsyncCmdTimeInterval.Set  method
			/// 			
			/// </summary>
			[DispId(1610743847)]
			int		AsyncCmdTimeInterval { get; set; }
			/// <summary>
			/// _Instrument.AsyncCmdTimeout.Get  and  _Instrument.AsyncCmdTimeout.Set  method
			/// 
			/// </summary>
			[DispId(1610743849)]
			int	AsyncCmdTimeout{get;set;}
			/// <summary>
			/// _Instrument.AsyncCmdInfo.Get method
			/// 
			/// </summary>
			[DispId(1610743857)]
			Miroria.WirelessChEmulator.DriverFunction.DriverAsyncCmdInfo	AsyncCmdInfo{get;}
			/// <summary>
			/// _Instrument.DEE.Get method
			/// 
			/// </summary>
			[DispId(1610743921)]
			DriverDEE DEE{get;}
			/// <summary>
			/// _Instrument.Correlation.Get method
			/// 
			/// </summary>
			[DispId(1610743936)]
			DriverCorrelation Correlation{get;}
			/// <summary>
			/// _Instrument.LaunchAPIFrontPanel method
			/// 
			/// </summary>
			[DispId(1610743938)]
			void	LaunchAPIFrontPanel();
			/// <summary>
			/// _Instrument.LaunchAPIFrontPanelDebug method
			/// 
			/// </summary>
			[DispId(1610743939)]
			void	LaunchAPIFrontPanelDebug(string pword);
			/// <summary>
			/// _Instrument.RefStatus.Get method
			/// 
			/// </summary>
			[DispId(1610743942)]
			RefStatusType RefStatus{get;}
			/// <summary>
			/// _Instrument.LaunchAPIFrontPanel_2 method
			/// 
			/// </summary>
			[DispId(1610743944)]
			void	LaunchAPIFrontPanel_2(string title);
			/// <summary>
			/// _Instrument.SyncState.Get  and  _Instrument.SyncState.Set  method
			/// 
			/// </summary>
			[DispId(1610743946)]
			bool	SyncState{[return: MarshalAs(UnmanagedType.VariantBool)] get; [param: MarshalAs(UnmanagedType.VariantBool)] set;}
			/// <summary>
			/// _Instrument.IsActiveInSuite.Get  and  _Instrument.IsActiveInSuite.Set  method
			/// 
			/// </summary>
			[DispId(1610743948)]
			bool	IsActiveInSuite{[return: MarshalAs(UnmanagedType.VariantBool)] get; [param: MarshalAs(UnmanagedType.VariantBool)] set;}
			/// <summary>
			/// _Instrument.LaunchAPIFrontPanelDebug_2 method
			/// 
			/// </summary>
			[DispId(1610743950)]
			void	LaunchAPIFrontPanelDebug_2(string pword, string title);
			/// <summary>
			/// _Instrument.IsMidFreqRangeAvailable.Get method
			/// 
			/// </summary>
			[DispId(1610743952)]
			bool	IsMidFreqRangeAvailable{[return: MarshalAs(UnmanagedType.VariantBool)] get;}
	}
	
	/// <summary>
	/// _PathList Interface definition.
	/// </summary>
	[Guid("07E3462E-7475-40bc-8897-FD4AF6638B8A"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	public interface _PathList
	{
		
			/// <summary>
			/// _PathList.CopyTo method
			/// 
			/// </summary>
			[DispId(1610743812)]
			void	CopyTo(Array myArr, int index);
			/// <summary>
			/// _PathList.GetEnumerator method
			/// 
			/// </summary>
			[DispId(-4)]
			System.Collections.IEnumerator	GetEnumerator();
			/// <summary>
			/// _PathList.IsSynchronized.Get method
			/// 
			/// </summary>
			[DispId(1610743815)]
			[return: MarshalAs(UnmanagedType.VariantBool)]
			bool	get_IsSynchronized();
			/// <summary>
			/// _PathList.SyncRoot.Get method
			/// 
			/// </summary>
			[DispId(1610743814)]
			object	SyncRoot{get;}
			/// <summary>
			/// _PathList.get_Count method
			/// 
			/// </summary>
			[DispId(1610743813)]
			int	get_Count();
	}
	
	/// <summary>
	/// _PathObj Interface definition.
	/// </summary>
	[Guid("D79780AA-6B9D-45e5-BF5B-BC7E7C8BD978"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	public interface _PathObj
	{
		
			/// <summary>
			/// _PathObj.CreateCmd method
			/// 
			/// </summary>
			[DispId(1610743812)]
			void	CreateCmd(Miroria.WirelessChEmulator.Framework.ParamElement P);
			/// <summary>
			/// _PathObj.CreateRcvCmd method
			/// 
			/// </summary>
			[DispId(1610743813)]
			string	CreateRcvCmd(Miroria.WirelessChEmulator.Framework.ParamElement P);
			/// <summary>
			/// _PathObj.ConvertCmdRcvd method
			/// 
			/// </summary>
			[DispId(1610743814)]
			object	ConvertCmdRcvd(Miroria.WirelessChEmulator.Framework.ParamElement P, string str);
			/// <summary>
			/// _PathObj.FillStateConfCmd method
			/// 
			/// </summary>
			[DispId(1610743815)]
			void	FillStateConfCmd();
			/// <summary>
			/// _PathObj.FillCmdQueue method
			/// 
			/// </summary>
			[DispId(1610743816)]
			void	FillCmdQueue();
			/// <summary>
			/// _PathObj.ExposeDirtyParams method
			/// 
			/// </summary>
			[DispId(1610743817)]
			void	ExposeDirtyParams();
			/// <summary>
			/// _PathObj.ExposeAllParams method
			/// 
			/// </summary>
			[DispId(1610743818)]
			void	ExposeAllParams();
			/// <summary>
			/// _PathObj.ResetToDefault method
			/// 
			/// </summary>
			[DispId(1610743819)]
			void	ResetToDefault();
			/// <summary>
			/// _PathObj.IsEnabled.Get  and  _PathObj.IsEnabled.Set  method
			/// 
			/// </summary>
			[DispId(1610743820)]
			bool	IsEnabled{[return: MarshalAs(UnmanagedType.VariantBool)] get; [param: MarshalAs(UnmanagedType.VariantBool)] set;}
			/// <summary>
			/// _PathObj.ModType.Get  and  _PathObj.ModType.Set  method
			/// 
			/// </summary>
			[DispId(1610743822)]
			ModulationType ModType{get;set;}
			/// <summary>
			/// _PathObj.RelPathLoss.Get  and  _PathObj.RelPathLoss.Set  method
			/// 
			/// </summary>
			[DispId(1610743824)]
			double	RelPathLoss{get;set;}
			/// <summary>
			/// _PathObj.FadingDoppFrequency.Get method
			/// 
			/// </summary>
			[DispId(1610743826)]
			double	FadingDoppFrequency{get;}
			/// <summary>
			/// _PathObj.GetFadingDoppFrequency method
			/// 
			/// </summary>
			[DispId(1610743827)]
			double	GetFadingDoppFrequency();
			/// <summary>
			/// _PathObj.FadingDoppVelocity.Get  and  _PathObj.FadingDoppVelocity.Set  method
			/// 
			/// </summary>
			[DispId(1610743828)]
			double	FadingDoppVelocity{get;set;}
			/// <summary>
			/// _PathObj.FadingLOSAOA.Get  and  _PathObj.FadingLOSAOA.Set  method
			/// 
			/// </summary>
			[DispId(1610743830)]
			double	FadingLOSAOA{get;set;}
			/// <summary>
			/// _PathObj.FadingRicianK.Get  and  _PathObj.FadingRicianK.Set  method
			/// 
			/// </summary>
			[DispId(1610743832)]
			double	FadingRicianK{get;set;}
			/// <summary>
			/// _PathObj.Delay.Get  and  _PathObj.Delay.Set  method
			/// 
			/// </summary>
			[DispId(1610743834)]
			double	Delay{get;set;}
			/// <summary>
			/// _PathObj.PathIndex.Get method
			/// 
			/// </summary>
			[DispId(1610743836)]
			int	PathIndex{get;}
			/// <summary>
			/// _PathObj.FadingFreqShift.Get  and  _PathObj.FadingFreqShift.Set  method
			/// 
			/// </summary>
			[DispId(1610743837)]
			double	FadingFreqShift{get;set;}
			/// <summary>
			/// _PathObj.FadingPhaseShift.Get  and  _PathObj.FadingPhaseShift.Set  method
			/// 
			/// </summary>
			[DispId(1610743839)]
			double	FadingPhaseShift{get;set;}
			/// <summary>
			/// _PathObj.FadingSpectrumShape.Get  and  _PathObj.FadingSpectrumShape.Set  method
			/// 
			/// </summary>
			[DispId(1610743841)]
			FadingSpectrumShapeType FadingSpectrumShape{get;set;}
			/// <summary>
			/// _PathObj.FadingNakagamiM.Get  and  _PathObj.FadingNakagamiM.Set  method
			/// 
			/// </summary>
			[DispId(1610743843)]
			NakagamiMType FadingNakagamiM{get;set;}
			/// <summary>
			/// _PathObj.DelayMode.Get  and  _PathObj.DelayMode.Set  method
			/// 
			/// </summary>
			[DispId(1610743845)]
			DelayModeType DelayMode{get;set;}
			/// <summary>
			/// _PathObj.DelayOscAmpl.Get  and  _PathObj.DelayOscAmpl.Set  method
			/// 
			/// </summary>
			[DispId(1610743847)]
			double	DelayOscAmpl{get;set;}
			/// <summary>
			/// _PathObj.DelayOscFreq.Get  and  _PathObj.DelayOscFreq.Set  method
			/// 
			/// </summary>
			[DispId(1610743849)]
			double	DelayOscFreq{get;set;}
			/// <summary>
			/// _PathObj.IsLNEnabled.Get  and  _PathObj.IsLNEnabled.Set  method
			/// 
			/// </summary>
			[DispId(1610743851)]
			bool	IsLNEnabled{[return: MarshalAs(UnmanagedType.VariantBool)] get; [param: MarshalAs(UnmanagedType.VariantBool)] set;}
			/// <summary>
			/// _PathObj.LNRate.Get  and  _PathObj.LNRate.Set  method
			/// 
			/// </summary>
			[DispId(1610743853)]
			double	LNRate{get;set;}
			/// <summary>
			/// _PathObj.LNStdDev.Get  and  _PathObj.LNStdDev.Set  method
			/// 
			/// </summary>
			[DispId(1610743855)]
			double	LNStdDev{get;set;}
			/// <summary>
			/// _PathObj.RangeChecker.Get method
			/// 
			/// </summary>
			[DispId(1610743857)]
			Miroria.WirelessChEmulator.Framework.DriverRangeChecker	RangeChecker{get;}
	}
}
