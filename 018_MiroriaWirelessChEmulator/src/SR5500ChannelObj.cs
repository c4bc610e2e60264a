/*
 * Gives the SR5500 its channel objects and the list that holds them. A channel writes its three
 * configuration bytes into the instrument's buffer, counts its enabled paths, copies out its eight
 * correlation values and manages the dirty flags of its 64 bin parameters. The list keeps channels
 * in an ArrayList and asks the owning SR5500 to reconfigure after every insert or removal. If that
 * call throws, the change is undone and the exception passed on.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.IO.Ports;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator {
	/// <summary>
	/// Base class (interface-implementing part) of SR5500ChannelObj.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public partial class SR5500ChannelObj : ChannelObj, _SR5500ChannelObj{
		// INTERNAL
		internal PathList _paths;

		[EditorBrowsable(EditorBrowsableState.Never)]
		public byte[] _dbinCmdBuf;

		[EditorBrowsable(EditorBrowsableState.Never)]
		public byte[] _finalDbinCmdBuf;

		override internal object UpPtr{
			get{
				return _upPtr as SR5500;
			}
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public override object ConvertCmdRcvd(ParamElement P, string str){
			return SR5500Params.Parse(P, str);
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public override void CreateChannelConfCmd(int chanIndex, byte[] buf){
			buf[chanIndex*3] = (byte)NumPaths;
			buf[chanIndex*3+1] = (byte)InputSource;			
			buf[chanIndex*3+2] = (byte)OutputSink;			
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public virtual void ExposeDirtyDbinParams(){
		int ctr;
		ParamElement P = null;

			// Marks only bins whose current value differs from the default and never clears a
			// flag; all 64 bins must be present and hold doubles.
			for(ctr=0; ctr<64; ctr++){
				P = _bins[ctr];
				if((double)P.CurrValue!=(double)P.DefaultValue){
					P.IsDirty = true;
					IsDirty = true;
				}
			}			
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public virtual void ExposeAllDbinParams(){
		int ctr;
		ParamElement P = null;

			// Null bins are skipped, and the channel is marked dirty even when no bin exists.
			for(ctr=0; ctr<64; ctr++){
				P = _bins[ctr];
				if(P!=null){
					P.IsDirty = true;
				}
			}
			IsDirty = true;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public virtual void ResetDbinParams(){
		ParamElement P = null;
		int ctr;

			// Restores each default and coerces it before clearing the flag, leaving the whole
			// channel clean.
			for(ctr=0; ctr<64; ctr++){
				P = _bins[ctr];
				P.CurrValue = P.DefaultValue;
				P.CoerceVal();
				P.IsDirty = false;
			}
			IsDirty = false;
		}

		/// <summary>
		/// Nothing to prepare for this model, though ConfigureChannels still calls it for every
		/// channel.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override void ConfigurePaths(){
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public override DriverRangeChecker RangeChecker{
			get{
				return _channelrangechecker;
			}
		}

		public override DriverInterferer Interferer{
			get{
				return _interferer;
			}
		}

		internal short NumLNEnabledPaths{
			get{
			int ctr;
			bool at = true;
			short numEnabled = 0;

				// Counts paths 0 to NumPaths - 1 whose IsLNEnabled is true.
				for(ctr=0; ctr<NumPaths; ctr++){
					if(get_Path(ctr).IsLNEnabled==at)
						numEnabled++;
				}
				return numEnabled;
			}
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public override double[] CorrCoeff{
			get{
			short ctr;
			double[] rC = null;
			
				// A new array on each read, so changing it leaves the channel alone; writes go
				// through SetCorrCoeff.
				rC = new double[8];
				for(ctr=0; ctr<8; ctr++)
					rC[ctr] = this[ctr];
				return rC;
			}
			set{ SetCorrCoeff(value); }
		}
		
		public override int NumLNPathsEnabled{	
		get{
			return NumLNEnabledPaths;
			}
		}

        public virtual void CreateDbinCmd()
        {
            NotImplemented("CreateDbinCmd");
        }

        public virtual void EnqueueDirtyParams()
        {
            NotImplemented("EnqueueDirtyParams");
        }

	}

	/// <summary>
	/// Base class (interface-implementing part) of SR5500ChannelList.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[EditorBrowsable(EditorBrowsableState.Never)]
public class SR5500ChannelList : ChannelList, _SR5500ChannelList
{
		internal SR5500ChannelList(){
			List = new ArrayList();
		} 

 
		////////////////////////////////////////////////////////
		// INTERNAL FUNCTIONS
		////////////////////////////////////////////////////////

		internal override void Clear(){
		Exception exc=null;
		ArrayList arrBackup=null;
		SR5500 ch = null;
		
			// The list is emptied before reconfiguring; on failure the cloned backup replaces it
			// and the exception is rethrown.
			ch = _upPtr as SR5500;
			arrBackup = List.Clone() as ArrayList;
			List.Clear();
			try{
				ch.ConfigureChannels();
			}
			catch(Exception e){
				exc = e;
				List = arrBackup;
				throw exc;					
			}
		}

		internal override void Insert(int index, ChannelObj val){
		Exception exc=null;
		SR5500 rfInst = null;

			rfInst = _upPtr as SR5500;
            List.Insert(index, val);			
			try{
				rfInst.ConfigureChannels();
			}
			catch(Exception e){
				exc = e;
				// Undoes the insert at the same index.
				List.RemoveAt(index);
				throw exc;					
			}
		}

		internal override void Remove(ChannelObj obj){
		Exception exc = null;
		SR5500 rfInst = null;

			rfInst = _upPtr as SR5500;
			List.Remove(obj);
			try{
				rfInst.ConfigureChannels();
			}
			catch(Exception e){
				exc = e;
				// On failure the channel goes back at the end of the list, not at its former
				// position.
				List.Add(obj);
				throw exc;					
			}
		}

		internal override void RemoveAt(int index){
		Exception exc=null;
		object obj = null;
		SR5500 rfInst = null;
		
			rfInst = _upPtr as SR5500;
			obj = List[index];
			List.RemoveAt(index);
			try{
				rfInst.ConfigureChannels();
			}
			catch(Exception e){
				exc = e;
				// Puts the channel back at its old index.
				List.Insert(index, obj);
				throw exc;					
			}
		}

		internal override ChannelObj this[int index]{
			// Replaces a channel without reconfiguring.
			set{List[index] = value;}
		}

		internal override object UpPtr{
			get{ return _upPtr;}
			// A value that is not an SR5500 is stored as null.
			set{ _upPtr= value as SR5500;}
		}

		public override void CopyTo(Array myArr,int index){     
		int ctr;

			// Copies in list order, starting at position index of myArr.
			for(ctr=0;ctr<List.Count; ctr++,index++)
				myArr.SetValue(List[ctr], index); 
		}  
		
		public override IEnumerator GetEnumerator(){
	     //returning an explicitly typed enumerator makes easy to enumerate.
	     
 			return new ArrayListEnumerator(List);
  		}  
  		

	[return: MarshalAs(UnmanagedType.VariantBool)]
	public override bool get_IsSynchronized(){
	// Reports the list as not synchronized; callers needing exclusive access lock SyncRoot, this
	// list, themselves.
	bool isSync = false;
	
		return isSync;
	}
       
	public override Object SyncRoot{
		get{
			return this;
		}
	}

	public override int get_Count(){ 
		return List.Count;
	}

}

}
