/*
 * Extends WinForms mouse event data with what the pointer hit: the hit type, the object, and
 * either a series and point pair or a value decoded by ReadExtra from an extra argument. Handlers
 * set Handled for the raiser to read.
 */
namespace SysaVo.ChartFX
{
	using System;
	using System.Windows.Forms;
	using System.Drawing;

	using SysaVo.ChartFX.Base;

	public sealed class MouseEventArgsX : MouseEventArgs
	{
		internal bool isHandled;
		private int _series;
		private int _point;
		private HitType _hitType;
		private object _object;
		private double _value;

		/// <summary>
		/// Button, clicks, position and wheel delta are copied from the original args. With a null
		/// hit object ReadExtra is skipped, leaving series, point and value at 0.
		/// </summary>
		internal MouseEventArgsX( MouseEventArgs args, IUIObject obj, object objExtra ) :
			base( args.Button, args.Clicks, args.X, args.Y, args.Delta )
		{
			if ( obj != null )
			{
				_hitType = obj.HitType;
				ReadExtra( objExtra );
			}
			else
				_hitType = HitType.None;
			_object = obj;
			isHandled = false;
		}

		internal MouseEventArgsX( MouseEventArgs args, object obj, object objExtra, HitType hitType ) :
			base( args.Button, args.Clicks, args.X, args.Y, args.Delta )
		{
			_hitType = hitType;
			_object = obj;
			isHandled = false;
			ReadExtra( objExtra );
		}

		/// <summary>
		/// A Point packs the series in X and the point in Y and leaves value untouched. Anything
		/// else sets both to -1 and takes value from a double, or 1.0e+108 otherwise.
		/// </summary>
		private void ReadExtra( object objExtra )
		{
			if ( objExtra is Point )
			{
				Point ptExtra = (Point)objExtra;
				_series = ptExtra.X;
				_point = ptExtra.Y;
				return;
			}
			_series = _point = -1;
			if ( objExtra is double )
				_value = (double)objExtra;
			else
				_value = 1.0e+108;
		}

		public bool Handled
		{
			get { return isHandled; }
			set { isHandled = value; }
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

		public double Value
		{
			get { return _value; }
		}
	}
}
