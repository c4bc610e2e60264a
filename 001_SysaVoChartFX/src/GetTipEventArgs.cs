/*
 * Passes the tooltip text for a hit object to handlers, which may replace it through Text.
 * isTextChanged records any assignment, even of the same string.
 */
namespace SysaVo.ChartFX
{
	using System;

	using SysaVo.ChartFX.Base;

	public sealed class GetTipEventArgs : EventArgs
	{
		private int _series, _point;
		private HitType _hitType;
		private object _object;
		internal string tipText;
		internal bool isTextChanged;

		internal GetTipEventArgs( IUIObject obj, string sText )
		{
			// Series and point come from a DataPointTrack hit and are -1 for any other object.
			// With a null object both stay 0 and the hit type is None.
			if ( obj != null )
			{
				_hitType = obj.HitType;
				DataPointTrack e = obj as DataPointTrack;
				if ( e != null )
				{
					_series = e.seriesIndex;
					_point = e.pointIndex;
				}
				else
					_series = _point = -1;
			}
			else
				_hitType = HitType.None;
			_object = obj;
			tipText = sText;
			isTextChanged = false;
		}

		public int Series
		{
			get { return _series; }
		}

		public int Point
		{
			get { return _point; }
		}

		public HitType HitType
		{
			get { return _hitType; }
		}

		public object Object
		{
			get { return _object; }
		}

		public string Text
		{
			get { return tipText; }
			set { tipText = value; isTextChanged = true; }
		}
	}
}
