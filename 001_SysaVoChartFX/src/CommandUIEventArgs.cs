/*
 * Describes a command by numeric ID, together with the hit type and the object it was invoked on.
 * Handlers set Handled, and the raising code reads it back through the internal isHandled field.
 */
namespace SysaVo.ChartFX
{
	using System;

	using SysaVo.ChartFX.Base;

	public sealed class CommandUIEventArgs : EventArgs
	{
		private int m_id;
		internal bool isHandled;
		private object m_objHit;
		private HitType m_hitType;

		internal CommandUIEventArgs( int nID, HitType hitType, object objHit )
		{
			m_id = nID;
			isHandled = false;
			m_hitType = hitType;
			m_objHit = objHit;
		}

		public bool Handled
		{
			get { return isHandled; }
			set { isHandled = value; }
		}

		public int ID
		{
			get { return m_id; }
		}

		public HitType HitType
		{
			get { return m_hitType; }
		}

		public object Object
		{
			get { return m_objHit; }
		}
	}
}
