/*
 * Bridges the HaltAck and Update callbacks of a COM source interface to .NET event accessors. The
 * first add looks up the connection point by interface ID, then each add advises a new sink helper
 * and stores its cookie. A remove unadvises the first helper holding an equal delegate. After the
 * last one is removed, the point and list are dropped so a later add starts over. Every accessor
 * locks the provider instance, so the list and the point change together.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Collections;
namespace Miroria.TASCommunications
{
	internal sealed class __TASProgress_EventProvider : __TASProgress_Event, IDisposable
	{

		// Private fields
		private UCOMIConnectionPointContainer m_ConnectionPointContainer;
		private ArrayList m_aEventSinkHelpers;
		private UCOMIConnectionPoint m_ConnectionPoint;

		// Initialize container
		private void Init()
		{
			UCOMIConnectionPoint tmp = null;
			Guid g = new Guid(0x9C58710D,0x3311,0x11D5,0xBB,0x9A,0x00,0x10,0x4B,0xD1,0x84,0xC6);
			m_ConnectionPointContainer.FindConnectionPoint(ref g, out tmp);
			m_ConnectionPoint = (UCOMIConnectionPoint)tmp;
			m_aEventSinkHelpers = new ArrayList();
		}// Init()


		// Event adding methods which add a callback to the invocation list.
		public void add_HaltAck(__TASProgress_HaltAckEventHandler handler)
		{
			lock(this)
			{
				if (null == m_ConnectionPoint)
					Init();
				__TASProgress_SinkHelper helper = new __TASProgress_SinkHelper();
				int cookie = 0;
					// Advise returns a cookie identifying this helper. It is the only key Unadvise
					// accepts later.
					m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_HaltAckDelegate = handler;			
				m_aEventSinkHelpers.Add(helper);
			}
		}
		public void add_Update(__TASProgress_UpdateEventHandler handler)
		{
			lock(this)
			{
				if (null == m_ConnectionPoint)
					Init();
				__TASProgress_SinkHelper helper = new __TASProgress_SinkHelper();
				int cookie = 0;
					m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_UpdateDelegate = handler;			
				m_aEventSinkHelpers.Add(helper);
			}
		}
		
		// Event removing methods which remove a callback from the invocation list
		public void remove_HaltAck(__TASProgress_HaltAckEventHandler handler)
		{
			lock(this)
			{
				// A null list means no handlers were added or all were removed, so there is
				// nothing to unadvise.
				if (null == m_aEventSinkHelpers)
					return;
				int count = m_aEventSinkHelpers.Count;
				for (int i = 0; i < count; i++)
				{
					__TASProgress_SinkHelper helper = (__TASProgress_SinkHelper) m_aEventSinkHelpers[i];
					// Delegate Equals compares target and method, so removal succeeds with a new
					// delegate built from the same method. Only the first match is removed per
					// call.
					if (null != helper.m_HaltAckDelegate && helper.m_HaltAckDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						// With two helpers, count is 2 and removing one leaves the point
						// connected. With one, count is 1 and the provider returns to its state
						// before Init.
						if (count == 1)
						{
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}
		public void remove_Update(__TASProgress_UpdateEventHandler handler)
		{
			lock(this)
			{
				if (null == m_aEventSinkHelpers)
					return;
				int count = m_aEventSinkHelpers.Count;
				for (int i = 0; i < count; i++)
				{
					__TASProgress_SinkHelper helper = (__TASProgress_SinkHelper) m_aEventSinkHelpers[i];
					if (null != helper.m_UpdateDelegate && helper.m_UpdateDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (count == 1)
						{
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}

		// Constructor
		public __TASProgress_EventProvider(object container) 
		{ 
			// The cast fails at construction if the object does not implement the container
			// interface, not at the first add.
			m_ConnectionPointContainer = (UCOMIConnectionPointContainer)container; 
		}

		public void Dispose()
		{
			GC.SuppressFinalize(this);
		}
	}

	[ClassInterface(ClassInterfaceType.None)]
	internal sealed class __TASProgress_SinkHelper: __TASProgress
	{
		
		public int m_dwCookie;
		public __TASProgress_HaltAckEventHandler m_HaltAckDelegate;		
		public void HaltAck()
		{
			if(null != m_HaltAckDelegate)
				m_HaltAckDelegate();
		}	
		public __TASProgress_UpdateEventHandler m_UpdateDelegate;		
		public void Update()
		{
			if(null != m_UpdateDelegate)
				m_UpdateDelegate();
		}	
		internal __TASProgress_SinkHelper()
		{
			m_dwCookie = 0;
			m_HaltAckDelegate = null;
			m_UpdateDelegate = null;
		}	
	}
}
