/*
 * Adapts the COM connection-point protocol to .NET event add and remove accessors for the
 * debugMonUpdate and portReset callbacks. On the first add, the provider finds one connection
 * point in the container by interface ID. It then registers a separate sink helper per handler
 * through Advise and keeps the returned cookie. After the last helper is removed, it clears the
 * point and the list, so the next add repeats the lookup. The sink helpers receive the COM calls
 * and forward each one to the delegate they carry.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Collections;
namespace Miroria.TASCommunications
{
	internal sealed class __TASInterface_EventProvider : __TASInterface_Event, IDisposable
	{

		// Private fields
		private UCOMIConnectionPointContainer m_ConnectionPointContainer;
		private ArrayList m_aEventSinkHelpers;
		private UCOMIConnectionPoint m_ConnectionPoint;

		// Initialize container
		private void Init()
		{
			UCOMIConnectionPoint tmp = null;
			Guid g = new Guid(0x0FCC30A1,0xF875,0x4757,0x8B,0xCB,0xCA,0x0E,0x55,0x91,0xE4,0x17);
			// Init must run before any Advise. It looks up the connection point by this interface
			// ID and starts a fresh helper list.
			m_ConnectionPointContainer.FindConnectionPoint(ref g, out tmp);
			m_ConnectionPoint = (UCOMIConnectionPoint)tmp;
			m_aEventSinkHelpers = new ArrayList();
		}// Init()


		// Event adding methods which add a callback to the invocation list.
		public void add_debugMonUpdate(__TASInterface_debugMonUpdateEventHandler handler)
		{
			lock(this)
			{
				if (null == m_ConnectionPoint)
					Init();
				// There is one helper per handler, so each handler gets its own cookie and can be
				// unadvised alone. Adding the same handler twice creates two helpers, and each
				// remove call takes away one of them.
				__TASInterface_SinkHelper helper = new __TASInterface_SinkHelper();
				int cookie = 0;
					m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_debugMonUpdateDelegate = handler;			
				m_aEventSinkHelpers.Add(helper);
			}
		}
		public void add_portReset(__TASInterface_portResetEventHandler handler)
		{
			lock(this)
			{
				if (null == m_ConnectionPoint)
					Init();
				__TASInterface_SinkHelper helper = new __TASInterface_SinkHelper();
				int cookie = 0;
					m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_portResetDelegate = handler;			
				m_aEventSinkHelpers.Add(helper);
			}
		}
		
		// Event removing methods which remove a callback from the invocation list
		public void remove_debugMonUpdate(__TASInterface_debugMonUpdateEventHandler handler)
		{
			lock(this)
			{
				// A null list means nothing is registered, so count is 0 and the loop does
				// nothing.
				int count = (null == m_aEventSinkHelpers) ? 0 : m_aEventSinkHelpers.Count;
				for (int i = 0; i < count; i++)
				{
					__TASInterface_SinkHelper helper = (__TASInterface_SinkHelper) m_aEventSinkHelpers[i];
					if (null != helper.m_debugMonUpdateDelegate && helper.m_debugMonUpdateDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						// count was read before RemoveAt, so a value of 1 means the list is now
						// empty. For example, with one handler, count is 1, it is removed, and
						// both fields reset so the next add calls Init.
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
		public void remove_portReset(__TASInterface_portResetEventHandler handler)
		{
			lock(this)
			{
				int count = (null == m_aEventSinkHelpers) ? 0 : m_aEventSinkHelpers.Count;
				for (int i = 0; i < count; i++)
				{
					__TASInterface_SinkHelper helper = (__TASInterface_SinkHelper) m_aEventSinkHelpers[i];
					if (null != helper.m_portResetDelegate && helper.m_portResetDelegate.Equals(handler))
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
		public __TASInterface_EventProvider(object container) 
		{ 
			m_ConnectionPointContainer = (UCOMIConnectionPointContainer)container; 
		}

		public void Dispose()
		{
			GC.SuppressFinalize(this);
		}
	}

	/// <summary>
	/// The source calls an event method on every advised sink. A helper whose delegate for that
	/// event is null therefore ignores the call.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	internal sealed class __TASInterface_SinkHelper: __TASInterface
	{
		
		public int m_dwCookie;
		public __TASInterface_debugMonUpdateEventHandler m_debugMonUpdateDelegate;		
		public void debugMonUpdate()
		{
			if(null != m_debugMonUpdateDelegate)
				m_debugMonUpdateDelegate();
		}	
		public __TASInterface_portResetEventHandler m_portResetDelegate;		
		public void portReset()
		{
			if(null != m_portResetDelegate)
				m_portResetDelegate();
		}	
		internal __TASInterface_SinkHelper()
		{
			m_dwCookie = 0;
			m_debugMonUpdateDelegate = null;
			m_portResetDelegate = null;
		}	
	}
}
