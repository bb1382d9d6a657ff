namespace RunServiceLib
{
	using System;
	using System.Runtime.InteropServices;
	using System.Collections;

	# pragma warning disable 618

	/// <summary>
	/// Provides the .NET events of one COM event interface. Every event shares one connection point
	/// and one list of sink helpers, with one helper per added handler.
	/// </summary>
	internal sealed class _IRunServiceAxEvents_EventProvider : RunServiceLib._IRunServiceAxEvents_Event, IDisposable
	{
		private UCOMIConnectionPointContainer m_ConnectionPointContainer;
		private ArrayList m_aEventSinkHelpers;

		private UCOMIConnectionPoint m_ConnectionPoint;

		private void Init()
		{
			Guid IID__IRunServiceAxEvents = typeof(_IRunServiceAxEvents).GUID;
			// The connection point is looked up only on the first add, or on the first add after
			// the last handler was removed.
			m_ConnectionPointContainer.FindConnectionPoint(ref IID__IRunServiceAxEvents, out m_ConnectionPoint);

			// Init runs only when there is no connection point, so a fresh list here never
			// discards live helpers.
			m_aEventSinkHelpers = new ArrayList();
		}

		public void add_OnServiceStart (_IRunServiceAxEvents_OnServiceStartEventHandler  handler)
		{
			// The lock keeps the list, the cookies and the connection point consistent while
			// handlers are added and removed from several threads.
			lock( this )
			{
				if( m_ConnectionPoint == null )
				{
					Init();
				}

				// Note : We need this helper object to keep track of cookies
				_IRunServiceAxEvents_SinkHelper helper = new _IRunServiceAxEvents_SinkHelper();

				// Each handler gets its own registration with the component. The cookie returned
				// here is the only way to cancel that registration later.
				// Removal finds the helper by its delegate and then needs this cookie for
				// Unadvise, so the cookie is stored on the helper.
				m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
				helper.m_OnServiceStartDelegate  = handler;
				m_aEventSinkHelpers.Add(helper);
			}			
		}

		public void remove_OnServiceStart (_IRunServiceAxEvents_OnServiceStartEventHandler  handler)
		{
			lock( this )
			{
				// first, find the sink associated to the specified handler
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				// The count is read before RemoveAt. The loop breaks right after a removal, so the
				// stale count is never used to index the shorter list.
				for (int index=0; index < count; index++)
				{
					_IRunServiceAxEvents_SinkHelper helper = (_IRunServiceAxEvents_SinkHelper) m_aEventSinkHelpers[index];
					// Delegate equality compares target and method. A handler added twice has two
					// helpers, and each remove drops only the first match.
					if( helper.m_OnServiceStartDelegate  != null && helper.m_OnServiceStartDelegate.Equals(handler) )
					{
						// we found the sink, so let's remove it from the event
						// and release it...
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(helper.m_dwCookie);

						// if it was the last one, Dispose of everything...
						if( count == 1 )
						{
							m_ConnectionPoint  = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			} // Lock(this)
		}

		public void add_OnServiceStop (_IRunServiceAxEvents_OnServiceStopEventHandler  handler)
		{
			lock( this )
			{
				if( m_ConnectionPoint == null )
				{
					Init();
				}

				// Note : We need this helper object to keep track of cookies
				_IRunServiceAxEvents_SinkHelper helper = new _IRunServiceAxEvents_SinkHelper();

				m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
				helper.m_OnServiceStopDelegate  = handler;
				m_aEventSinkHelpers.Add(helper);
			}			
		}

		public void remove_OnServiceStop (_IRunServiceAxEvents_OnServiceStopEventHandler  handler)
		{
			lock( this )
			{
				// first, find the sink associated to the specified handler
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index=0; index < count; index++)
				{
					_IRunServiceAxEvents_SinkHelper helper = (_IRunServiceAxEvents_SinkHelper) m_aEventSinkHelpers[index];
					if( helper.m_OnServiceStopDelegate  != null && helper.m_OnServiceStopDelegate.Equals(handler) )
					{
						// we found the sink, so let's remove it from the event
						// and release it...
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(helper.m_dwCookie);

						// if it was the last one, Dispose of everything...
						if( count == 1 )
						{
							m_ConnectionPoint  = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			} // Lock(this)
		}

		public void add_OnParamChange (_IRunServiceAxEvents_OnParamChangeEventHandler  handler)
		{
			lock( this )
			{
				if( m_ConnectionPoint == null )
				{
					Init();
				}

				// Note : We need this helper object to keep track of cookies
				_IRunServiceAxEvents_SinkHelper helper = new _IRunServiceAxEvents_SinkHelper();

				m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
				helper.m_OnParamChangeDelegate  = handler;
				m_aEventSinkHelpers.Add(helper);
			}			
		}

		public void remove_OnParamChange (_IRunServiceAxEvents_OnParamChangeEventHandler  handler)
		{
			lock( this )
			{
				// first, find the sink associated to the specified handler
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index=0; index < count; index++)
				{
					_IRunServiceAxEvents_SinkHelper helper = (_IRunServiceAxEvents_SinkHelper) m_aEventSinkHelpers[index];
					if( helper.m_OnParamChangeDelegate  != null && helper.m_OnParamChangeDelegate.Equals(handler) )
					{
						// we found the sink, so let's remove it from the event
						// and release it...
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(helper.m_dwCookie);

						// if it was the last one, Dispose of everything...
						if( count == 1 )
						{
							m_ConnectionPoint  = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			} // Lock(this)
		}

		public void add_OnUserEvent (_IRunServiceAxEvents_OnUserEventEventHandler  handler)
		{
			lock( this )
			{
				if( m_ConnectionPoint == null )
				{
					Init();
				}

				// Note : We need this helper object to keep track of cookies
				_IRunServiceAxEvents_SinkHelper helper = new _IRunServiceAxEvents_SinkHelper();

				m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
				helper.m_OnUserEventDelegate  = handler;
				m_aEventSinkHelpers.Add(helper);
			}			
		}

		public void remove_OnUserEvent (_IRunServiceAxEvents_OnUserEventEventHandler  handler)
		{
			lock( this )
			{
				// first, find the sink associated to the specified handler
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index=0; index < count; index++)
				{
					_IRunServiceAxEvents_SinkHelper helper = (_IRunServiceAxEvents_SinkHelper) m_aEventSinkHelpers[index];
					if( helper.m_OnUserEventDelegate  != null && helper.m_OnUserEventDelegate.Equals(handler) )
					{
						// we found the sink, so let's remove it from the event
						// and release it...
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(helper.m_dwCookie);

						// if it was the last one, Dispose of everything...
						if( count == 1 )
						{
							m_ConnectionPoint  = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			} // Lock(this)
		}

		public void add_OnServicePause (_IRunServiceAxEvents_OnServicePauseEventHandler  handler)
		{
			lock( this )
			{
				if( m_ConnectionPoint == null )
				{
					Init();
				}

				// Note : We need this helper object to keep track of cookies
				_IRunServiceAxEvents_SinkHelper helper = new _IRunServiceAxEvents_SinkHelper();

				m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
				helper.m_OnServicePauseDelegate  = handler;
				m_aEventSinkHelpers.Add(helper);
			}			
		}

		public void remove_OnServicePause (_IRunServiceAxEvents_OnServicePauseEventHandler  handler)
		{
			lock( this )
			{
				// first, find the sink associated to the specified handler
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index=0; index < count; index++)
				{
					_IRunServiceAxEvents_SinkHelper helper = (_IRunServiceAxEvents_SinkHelper) m_aEventSinkHelpers[index];
					if( helper.m_OnServicePauseDelegate  != null && helper.m_OnServicePauseDelegate.Equals(handler) )
					{
						// we found the sink, so let's remove it from the event
						// and release it...
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(helper.m_dwCookie);

						// if it was the last one, Dispose of everything...
						if( count == 1 )
						{
							m_ConnectionPoint  = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			} // Lock(this)
		}

		event _IRunServiceAxEvents_OnServiceStartEventHandler _IRunServiceAxEvents_Event.OnServiceStart
		{
			add { add_OnServiceStart(value); }
			remove { remove_OnServiceStart(value); }
		}

		event _IRunServiceAxEvents_OnServiceStopEventHandler _IRunServiceAxEvents_Event.OnServiceStop
		{
			add { add_OnServiceStop(value); }
			remove { remove_OnServiceStop(value); }
		}

		event _IRunServiceAxEvents_OnParamChangeEventHandler _IRunServiceAxEvents_Event.OnParamChange
		{
			add { add_OnParamChange(value); }
			remove { remove_OnParamChange(value); }
		}

		event _IRunServiceAxEvents_OnUserEventEventHandler _IRunServiceAxEvents_Event.OnUserEvent
		{
			add { add_OnUserEvent(value); }
			remove { remove_OnUserEvent(value); }
		}

		event _IRunServiceAxEvents_OnServicePauseEventHandler _IRunServiceAxEvents_Event.OnServicePause
		{
			add { add_OnServicePause(value); }
			remove { remove_OnServicePause(value); }
		}

		/// <summary>
		/// The container must implement UCOMIConnectionPointContainer, or the cast throws
		/// InvalidCastException. No connection point is looked up until a handler is added.
		/// </summary>
		public _IRunServiceAxEvents_EventProvider(Object container)
		{
			// Constructor of the _IRunServiceAxEvents_EventProvider
			m_ConnectionPointContainer = (UCOMIConnectionPointContainer) container;
		}

		~_IRunServiceAxEvents_EventProvider()
		{
			Cleanup();
		}

		/// <summary>
		/// Shared by Dispose and the finalizer: unadvises every sink helper that is still advised
		/// and drops the connection point.
		/// </summary>
		private void Cleanup()
		{
			lock( this )
			{
				if( m_ConnectionPoint != null )
				{
					foreach( _IRunServiceAxEvents_SinkHelper helper in m_aEventSinkHelpers )
						m_ConnectionPoint.Unadvise(helper.m_dwCookie);
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
				}
			}
		}

		public void Dispose()
		{
			Cleanup();
			// Cleanup has just run, so the finalizer is suppressed to keep it from running a
			// second time.
			GC.SuppressFinalize(this);
		}
	}
}
