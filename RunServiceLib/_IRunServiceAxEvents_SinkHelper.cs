/*
 * Receives the COM object's event callbacks and passes each one to the managed delegate stored for
 * it, so one sink object can serve all five events.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace RunServiceLib
{
    /// <summary>
    /// ClassInterfaceType.None exposes only _IRunServiceAxEvents to COM, not an automatic class
    /// interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    internal sealed class _IRunServiceAxEvents_SinkHelper : _IRunServiceAxEvents
    {
        /// <summary>
        /// The delegate fields are public so outside code can attach handlers. A field left null
        /// means that event is received and dropped.
        /// </summary>
        public _IRunServiceAxEvents_OnServiceStartEventHandler m_OnServiceStartDelegate = null;
        public _IRunServiceAxEvents_OnServiceStopEventHandler m_OnServiceStopDelegate = null;
        public _IRunServiceAxEvents_OnParamChangeEventHandler m_OnParamChangeDelegate = null;
        public _IRunServiceAxEvents_OnUserEventEventHandler m_OnUserEventDelegate = null;
        public _IRunServiceAxEvents_OnServicePauseEventHandler m_OnServicePauseDelegate = null;
        /// <summary>
        /// m_dwCookie starts at 0 and is neither read nor set inside this class.
        /// </summary>
        public int m_dwCookie = 0;

        internal _IRunServiceAxEvents_SinkHelper()
        {
        }

        public void OnServiceStart()
        {
            if (m_OnServiceStartDelegate != null)
                m_OnServiceStartDelegate();
        }

        public void OnServiceStop()
        {
            if (m_OnServiceStopDelegate != null)
                m_OnServiceStopDelegate();
        }

        public void OnParamChange()
        {
            if (m_OnParamChangeDelegate != null)
                m_OnParamChangeDelegate();
        }

        public void OnUserEvent(int EventCode, int SubCode)
        {
            if (m_OnUserEventDelegate != null)
                m_OnUserEventDelegate(EventCode, SubCode);
        }

        public void OnServicePause()
        {
            if (m_OnServicePauseDelegate != null)
                m_OnServicePauseDelegate();
        }
    }
}
