using System.Runtime.InteropServices;

namespace RunServiceLib
{
    /// <summary>
    /// The .NET events of _IRunServiceAxEvents. ComEventInterface names the provider that the
    /// runtime creates, with the component as its connection point container, when a handler is
    /// added.
    /// </summary>
    [ComEventInterface(typeof(_IRunServiceAxEvents), typeof(_IRunServiceAxEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface _IRunServiceAxEvents_Event
    {
        event _IRunServiceAxEvents_OnServiceStartEventHandler OnServiceStart;

        event _IRunServiceAxEvents_OnServiceStopEventHandler OnServiceStop;

        event _IRunServiceAxEvents_OnParamChangeEventHandler OnParamChange;

        event _IRunServiceAxEvents_OnUserEventEventHandler OnUserEvent;

        event _IRunServiceAxEvents_OnServicePauseEventHandler OnServicePause;
    }
}
