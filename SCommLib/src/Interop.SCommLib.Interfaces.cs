/*
 * Declares COM interop contracts that let managed code drive a component implemented outside .NET.
 * There is a dispatch-only interface with one notification, a dual interface made almost entirely
 * of paired property accessors plus one method, and a delegate shaped like that notification. No
 * member has a managed body: the runtime forwards each call to the COM object, either by vtable
 * slot or through IDispatch by DispId. Every get_/set_ pair shares one DispId, so COM sees each
 * pair as a single property, and every setter takes its value by reference.
 */
namespace SCommLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dispatch-only means calls reach the implementation through IDispatch::Invoke, keyed by
    /// DispId, so member order here has no effect but the DispId must match the one the component
    /// raises. The TypeLibType flags only describe the interface in type information and do not
    /// change how C# calls it.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("290C2555-6984-4F71-AFD5-2B2912CDE319"), ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden)]
    public interface __SComm
    {
        /// <summary>
        /// PreserveSig keeps the declared signature instead of rewriting it into an
        /// HRESULT-returning form. The method takes no arguments and returns nothing, the same
        /// shape as the delegate at the end of the namespace.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void OnComm();
    }

    /// <summary>
    /// With no InterfaceType attribute, a ComImport interface defaults to dual, which FDual also
    /// states. The CLR therefore binds each call to a vtable slot by declaration order, so
    /// inserting, removing or reordering members here would send every later call to the wrong
    /// native method.
    /// </summary>
    [Guid("D1465126-2607-4BF5-975F-A1C82D132018"), ComImport, ComConversionLoss, TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FHidden)]
    public interface _SComm
    {
        /// <summary>
        /// TypeLibFunc flags here and below, FHidden and FNonBrowsable, only mark type information
        /// for browsers and designers. They place no restriction on calls from C#.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(-552)]
        void ShowAboutBox();
        /// <summary>
        /// The getter returns the value directly. The setter passes it by ref with In and Out, so
        /// the value goes to the callee and any change the callee makes is visible in the caller's
        /// variable after the call.
        /// </summary>
        [DispId(0x68030022), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        bool get_PortOpen();
        [DispId(0x68030022), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        void set_PortOpen([In, Out] ref bool p0);
        /// <summary>
        /// Strings cross as BSTRs: the marshaler converts a returned BSTR to a managed string and
        /// frees it, and a null managed string is passed to the setter as a null BSTR.
        /// </summary>
        [DispId(0x68030021), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_Version();
        [DispId(0x68030021), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_Version([MarshalAs(UnmanagedType.BStr), In, Out] ref string p0);
        /// <summary>
        /// In COM interfaces a bool marshals as VARIANT_BOOL by default, so true crosses as -1 and
        /// false as 0 for every bool property in this interface.
        /// </summary>
        [DispId(0x68030020), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_OverlappedIO();
        [DispId(0x68030020), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_OverlappedIO([In, Out] ref bool p0);
        /// <summary>
        /// A single unsigned byte, so only values 0 through 255 can be read or written, here and
        /// for the byte property that follows.
        /// </summary>
        [DispId(0x6803001f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        byte get_EOFChar();
        [DispId(0x6803001f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_EOFChar([In, Out] ref byte p0);
        [DispId(0x6803001e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        byte get_EvtChar();
        [DispId(0x6803001e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_EvtChar([In, Out] ref byte p0);
        [DispId(0x6803001c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        bool get_CDHolding();
        [DispId(0x6803001c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        void set_CDHolding([In, Out] ref bool p0);
        [DispId(0x6803001b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        bool get_CTSHolding();
        [DispId(0x6803001b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        void set_CTSHolding([In, Out] ref bool p0);
        [DispId(0x6803001a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        bool get_DSRHolding();
        [DispId(0x6803001a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        void set_DSRHolding([In, Out] ref bool p0);
        /// <summary>
        /// short maps to a 16-bit signed value, which limits this and every other short property to
        /// -32768 through 32767. A caller holding an int must check the range before casting,
        /// because an unchecked cast wraps: 40000 becomes 40000 - 65536 = -25536.
        /// </summary>
        [DispId(0x68030019), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        short get_CTSTimeout();
        [DispId(0x68030019), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void set_CTSTimeout([In, Out] ref short p0);
        [DispId(0x68030018), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        short get_DSRTimeout();
        [DispId(0x68030018), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void set_DSRTimeout([In, Out] ref short p0);
        [DispId(0x68030017), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        short get_CDTimeout();
        [DispId(0x68030017), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void set_CDTimeout([In, Out] ref short p0);
        /// <summary>
        /// Also 16-bit, so the same range check applies before a value is set.
        /// </summary>
        [DispId(0x68030016), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short get_CommPort();
        [DispId(0x68030016), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_CommPort([In, Out] ref short p0);
        [DispId(0x68030015), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_CommName();
        [DispId(0x68030015), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_CommName([MarshalAs(UnmanagedType.BStr), In, Out] ref string p0);
        /// <summary>
        /// Enum-typed properties cross as their underlying integral value. The callee can return a
        /// number that has no named member, so a switch over the result should keep a default
        /// branch.
        /// </summary>
        [DispId(0x68030014), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        SCommLib.EVENTTYPES get_CommEvent();
        [DispId(0x68030014), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        void set_CommEvent([In, Out] ref SCommLib.EVENTTYPES p0);
        /// <summary>
        /// This is the only 32-bit integer property in the interface, so it is not bound by the
        /// 16-bit limit of the short properties.
        /// </summary>
        [DispId(0x68030013), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        int get_CommID();
        [DispId(0x68030013), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        void set_CommID([In, Out] ref int p0);
        [DispId(0x68030012), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_DTREnable();
        [DispId(0x68030012), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_DTREnable([In, Out] ref bool p0);
        [DispId(0x68030011), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_EOFEnable();
        [DispId(0x68030011), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_EOFEnable([In, Out] ref bool p0);
        [DispId(0x68030010), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_EvtCharEnable();
        [DispId(0x68030010), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_EvtCharEnable([In, Out] ref bool p0);
        [DispId(0x6803000f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        SCommLib.FLOWTYPES get_Handshaking();
        [DispId(0x6803000f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_Handshaking([In, Out] ref SCommLib.FLOWTYPES p0);
        /// <summary>
        /// Although marked non-browsable, this count has a setter, and writing it is an ordinary
        /// property put into the component.
        /// </summary>
        [DispId(0x6803000e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        short get_InBufferCount();
        [DispId(0x6803000e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        void set_InBufferCount([In, Out] ref short p0);
        [DispId(0x6803000d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short get_InBufferSize();
        [DispId(0x6803000d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_InBufferSize([In, Out] ref short p0);
        [DispId(0x6803000c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short get_InputLen();
        [DispId(0x6803000c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_InputLen([In, Out] ref short p0);
        [DispId(0x6803000b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        SCommLib.INPUTMODES get_InputMode();
        [DispId(0x6803000b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_InputMode([In, Out] ref SCommLib.INPUTMODES p0);
        [DispId(0x6803000a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_NullDiscard();
        [DispId(0x6803000a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_NullDiscard([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable), DispId(0x68030009)]
        short get_OutBufferCount();
        [DispId(0x68030009), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        void set_OutBufferCount([In, Out] ref short p0);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030008)]
        short get_OutBufferSize();
        [DispId(0x68030008), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_OutBufferSize([In, Out] ref short p0);
        /// <summary>
        /// Same BSTR rules as the other string properties; the setter's Out and In marking is
        /// equivalent to In and Out elsewhere.
        /// </summary>
        [DispId(0x68030007), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_ParityReplace();
        [DispId(0x68030007), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_ParityReplace([MarshalAs(UnmanagedType.BStr), Out, In] ref string p0);
        [DispId(0x68030006), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short get_RThreshold();
        [DispId(0x68030006), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_RThreshold([In, Out] ref short p0);
        [DispId(0x68030005), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_RTSEnable();
        [DispId(0x68030005), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_RTSEnable([In, Out] ref bool p0);
        [DispId(0x68030004), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_Settings();
        [DispId(0x68030004), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_Settings([Out, MarshalAs(UnmanagedType.BStr), In] ref string p0);
        [DispId(0x68030003), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short get_SThreshold();
        [DispId(0x68030003), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_SThreshold([In, Out] ref short p0);
        /// <summary>
        /// object with UnmanagedType.Struct marshals as a VARIANT, so the getter yields whatever
        /// the VARIANT holds. That can be a string, a managed array converted from a SAFEARRAY, or
        /// null for an empty VARIANT, so callers should test the runtime type before casting.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable), DispId(0x68030002), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        object get_Input();
        /// <summary>
        /// The setter wraps the managed object in a VARIANT chosen from its runtime type. For
        /// example, a string becomes a BSTR VARIANT and a byte[] becomes a SAFEARRAY of bytes. In
        /// and Out let the callee hand back a changed VARIANT into the caller's variable.
        /// </summary>
        [DispId(0x68030002), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        void set_Input([MarshalAs(UnmanagedType.Struct), In, Out] ref object p0);
        /// <summary>
        /// Same VARIANT rules as Input. It is reached by vtable slot, so this pair must stay last,
        /// after set_Input, for the slots to line up.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable), DispId(0x68030000), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        object get_Output();
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable), DispId(0x68030000), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_Output([In, Out, MarshalAs(UnmanagedType.Struct)] ref object p0);
    }

    /// <summary>
    /// ComVisible(false) keeps this delegate out of any type library exported from the assembly.
    /// Its empty parameter list and void return match OnComm, so any method with that shape fits as
    /// a handler for the notification.
    /// </summary>
    [ComVisible(false)]
    public delegate void __SComm_OnCommEventHandler();
}
