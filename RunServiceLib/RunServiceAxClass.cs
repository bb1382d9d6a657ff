/*
 * Declares a managed class for a COM component whose members have no managed bodies. Every
 * property, method and event is extern, so the runtime creates the object through COM and forwards
 * each call to the component by the DispId shown on it. The class implements IRunServiceAx with
 * the same DispIds and signatures, so a call through the class and the same call through the
 * interface reach one component member. Events are delivered through the _IRunServiceAxEvents
 * interface, which the sink helper in this library implements by forwarding each call to its
 * delegate.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace RunServiceLib
{
    /// <summary>
    /// Coclass wrapper; creation goes through the component's class factory by this Guid. FLicensed
    /// marks the class as needing a license at creation. ComSourceInterfaces names the event
    /// interface the runtime hooks up when handlers are added.
    /// </summary>
    [Guid("A6B78A5C-2A64-4E8F-9174-863EB2547ADA")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed)]
    [ComSourceInterfaces("RunServiceLib._IRunServiceAxEvents\0\0")]
    [ComImport]
    public class RunServiceAxClass : IRunServiceAx, RunServiceAx, _IRunServiceAxEvents_Event

    {
        /// <summary>
        /// String properties are marshaled as BSTR in both directions, and the setter's value is
        /// In-only, so nothing the component does to it is copied back.
        /// </summary>
        [DispId(1)]
        public virtual extern string ServiceName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr), In] set; }

        [DispId(2)]
        public virtual extern string DisplayName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr), In] set; }

        [DispId(3)]
        public virtual extern string Description { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr), In] set; }

        [DispId(4)]
        public virtual extern string LoadOrderGroup { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr), In] set; }

        [DispId(5)]
        public virtual extern string Dependencies { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr), In] set; }

        [DispId(6)]
        public virtual extern string ServiceStartName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr), In] set; }

        [DispId(7)]
        public virtual extern string Password { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr), In] set; }

        /// <summary>
        /// Int properties pass the raw value with no range check in this class, so any code
        /// StartType holds is interpreted only by the component.
        /// </summary>
        [DispId(8)]
        public virtual extern int StartType { get; [param: In] set; }

        [DispId(9)]
        public virtual extern int AcceptedCommands { get; [param: In] set; }

        [DispId(10)]
        public virtual extern int ErrorControl { get; [param: In] set; }

        [DispId(11)]
        public virtual extern int ServiceCode { get; [param: In] set; }

        /// <summary>
        /// The bool uses default COM interop marshaling, as on the interface, so adding a MarshalAs
        /// here alone would make the two declarations disagree.
        /// </summary>
        [DispId(12)]
        public virtual extern bool InteractWithDesktop { get; [param: In] set; }

        /// <summary>
        /// IsCreate and CurrentState have no setter, matching their getter-only declarations at
        /// DispIds 22 and 23 on the interface.
        /// </summary>
        [DispId(22)]
        public virtual extern bool IsCreate { get; }

        [DispId(23)]
        public virtual extern int CurrentState { get; }

        /// <summary>
        /// Adding or removing a handler is handled by the runtime's event support for the source
        /// interface, not by managed code in this class.
        /// </summary>
        public virtual extern event _IRunServiceAxEvents_OnServiceStartEventHandler OnServiceStart;

        public virtual extern event _IRunServiceAxEvents_OnServiceStopEventHandler OnServiceStop;

        public virtual extern event _IRunServiceAxEvents_OnParamChangeEventHandler OnParamChange;

        /// <summary>
        /// The OnUserEvent handler receives the EventCode and SubCode pair, while the other four
        /// events carry no arguments, as the sink helper's methods show.
        /// </summary>
        public virtual extern event _IRunServiceAxEvents_OnUserEventEventHandler OnUserEvent;

        public virtual extern event _IRunServiceAxEvents_OnServicePauseEventHandler OnServicePause;

        /// <summary>
        /// DispIds repeat those of IRunServiceAx; a mismatch would route late-bound calls to a
        /// different method.
        /// </summary>
        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void AcceptControls([In] int Flags, [In] bool Accept);

        [DispId(14)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool CreateService();

        /// <summary>
        /// Parameter order and marshaling must stay identical to the interface declaration, since
        /// both describe one vtable slot.
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool ChangeServiceConfig([In] [MarshalAs(UnmanagedType.BStr)] string DisplayName, [In] [MarshalAs(UnmanagedType.BStr)] string Description, [In] [MarshalAs(UnmanagedType.BStr)] string BinaryPathName, [In] [MarshalAs(UnmanagedType.BStr)] string LoadOrderGroup, [In] [MarshalAs(UnmanagedType.BStr)] string Dependencies, [In] [MarshalAs(UnmanagedType.BStr)] string ServiceStartName, [In] [MarshalAs(UnmanagedType.BStr)] string Password, [In] bool InteractWithDesktop, [In] int StartType);

        /// <summary>
        /// StartService, StopService and PauseService take no arguments and return the component's
        /// bool, exactly as declared on the interface.
        /// </summary>
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool StartService();

        /// <summary>
        /// Attribute order does not matter; only the DispId value has to match.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(17)]
        public virtual extern bool StopService();

        [DispId(18)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool PauseService();

        /// <summary>
        /// Service and NewThreadService keep distinct DispIds 19 and 21, so swapping them would
        /// change which entry runs the loop on the calling thread.
        /// </summary>
        [DispId(19)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool Service();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(20)]
        public virtual extern bool DeleteService();

        /// <summary>
        /// NewThreadService returns nothing, so unlike Service there is no bool result to check.
        /// </summary>
        [DispId(21)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void NewThreadService();
    }
}
