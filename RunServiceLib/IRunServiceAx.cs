/*
 * Declares the managed view of a dual COM interface, so .NET code can set a service's names,
 * account, start options and flags as properties and then call the object's create, start, stop,
 * pause, delete and threading operations. Nothing is implemented here: the runtime routes every
 * call to the COM object that backs the interface. String values cross as BSTRs in both
 * directions, and the int and bool properties pass as plain values.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace RunServiceLib
{
    /// <summary>
    /// The GUID is the interface identity the runtime asks the COM object for, so it must match the
    /// object's interface exactly. FDual means callers may bind either through the vtable or
    /// through IDispatch.
    /// </summary>
    [Guid("12E0F996-ADF9-4F2A-8881-4C858A20215A")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface IRunServiceAx
    {
        /// <summary>
        /// Dispatch IDs serve late-bound callers, while early-bound calls use vtable slots in
        /// declaration order. Members must therefore not be reordered, even where the IDs jump, as
        /// with 22 and 23 below.
        /// </summary>
        [DispId(1)]
        string ServiceName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr), In] set; }

        [DispId(2)]
        string DisplayName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr), In] set; }

        [DispId(3)]
        string Description { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr), In] set; }

        [DispId(4)]
        string LoadOrderGroup { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr), In] set; }

        [DispId(5)]
        string Dependencies { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr), In] set; }

        [DispId(6)]
        string ServiceStartName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr), In] set; }

        [DispId(7)]
        string Password { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr), In] set; }

        [DispId(8)]
        int StartType { get; [param: In] set; }

        [DispId(9)]
        int AcceptedCommands { get; [param: In] set; }

        [DispId(10)]
        int ErrorControl { get; [param: In] set; }

        [DispId(11)]
        int ServiceCode { get; [param: In] set; }

        [DispId(12)]
        bool InteractWithDesktop { get; [param: In] set; }

        /// <summary>
        /// IsCreate and CurrentState have getters only, so they can be read but not assigned
        /// through this interface.
        /// </summary>
        [DispId(22)]
        bool IsCreate { get; }

        [DispId(23)]
        int CurrentState { get; }

        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void AcceptControls([In] int Flags, [In] bool Accept);

        [DispId(14)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool CreateService();

        /// <summary>
        /// Takes each setting as its own argument: the seven strings are passed as BSTRs, and the
        /// trailing bool and int as plain values.
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool ChangeServiceConfig([MarshalAs(UnmanagedType.BStr), In] string DisplayName, [MarshalAs(UnmanagedType.BStr), In] string Description, [MarshalAs(UnmanagedType.BStr), In] string BinaryPathName, [MarshalAs(UnmanagedType.BStr), In] string LoadOrderGroup, [MarshalAs(UnmanagedType.BStr), In] string Dependencies, [MarshalAs(UnmanagedType.BStr), In] string ServiceStartName, [MarshalAs(UnmanagedType.BStr), In] string Password, [In] bool InteractWithDesktop, [In] int StartType);

        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool StartService();

        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool StopService();

        [DispId(18)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool PauseService();

        [DispId(19)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool Service();

        [DispId(20)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool DeleteService();

        [DispId(21)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void NewThreadService();
    }
}
