/*
 * Declares the outgoing event interface that the COM object calls back on, plus a matching
 * delegate type for each of its five events so managed handlers can be attached. The delegates are
 * hidden from COM, and each takes the same arguments as its interface method.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace RunServiceLib
{
    /// <summary>
    /// Being a pure dispatch interface, callbacks arrive by DispId, so these IDs must match the
    /// object's events. PreserveSig stops the runtime from turning a failing HRESULT into an
    /// exception.
    /// </summary>
    [Guid("5837CF10-993A-4E9D-861C-AA25A6E4B7D2")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport]
    public interface _IRunServiceAxEvents
    {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void OnServicePause();

        [DispId(2)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void OnUserEvent([In] int EventCode, [In] int SubCode);

        [DispId(3)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void OnParamChange();

        [DispId(4)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void OnServiceStop();

        [DispId(5)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void OnServiceStart();
    }

    [ComVisible(false)]
    public delegate void _IRunServiceAxEvents_OnServiceStartEventHandler();

    [ComVisible(false)]
    public delegate void _IRunServiceAxEvents_OnServiceStopEventHandler();

    [ComVisible(false)]
    public delegate void _IRunServiceAxEvents_OnParamChangeEventHandler();

    /// <summary>
    /// Only OnUserEvent carries data: two ints passed through unchanged.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IRunServiceAxEvents_OnUserEventEventHandler([In] int EventCode, [In] int SubCode);

    [ComVisible(false)]
    public delegate void _IRunServiceAxEvents_OnServicePauseEventHandler();
}
