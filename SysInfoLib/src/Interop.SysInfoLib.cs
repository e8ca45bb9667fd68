/*
 * Declares managed views of a COM system-information control so .NET code can create it, call its
 * about box and subscribe to its notifications. Two creatable coclasses, differing in CLSID and in
 * being hidden, each implement the dual ISysInfo interface and raise events through the
 * dispatch-only DSysInfoEvents source interface. The runtime supplies every method and event body.
 * When the control calls a DSysInfoEvents member by dispatch ID, the call reaches handlers of the
 * matching delegate type declared at the end of the file. The runtime binds by GUID and dispatch
 * ID rather than by this source, so the declarations here have to match the registered type
 * library.
 */
namespace SysInfoLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ComImport means this describes an existing COM interface identified by its IID, so its GUID
    /// and member layout must agree with the registered one. FNonExtensible tells late-bound
    /// callers the member set is fixed, and FHidden keeps it out of object browsers.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("6FBA474C-43AC-11CE-9A0E-00AA0062BB4C")]
    [ComImport()]
    public interface ISysInfo
    {
        /// <summary>
        /// Dispatch ID -552 is the standard about-box ID that containers invoke to show a control's
        /// about dialog. PreserveSig makes the runtime call the signature as written instead of
        /// turning a returned HRESULT into an exception, and InternalCall means there is no managed
        /// body.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-552)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void AboutBox();
    }
    
    /// <summary>
    /// Constructing this class with new asks COM to create the object registered under this CLSID.
    /// FLicensed means creation can depend on a license, and FControl marks an ActiveX control.
    /// FHidden, absent from SysInfoClass, is the only type-library flag that differs between the
    /// two. ComSourceInterfaces names DSysInfoEvents as the event source, ending the name list with
    /// the two null characters that the attribute's format requires.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("SysInfoLib.DSysInfoEvents\0\0")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FControl)]
    [Guid("D88A442E-9C85-48E3-A6F8-EF61C93989A0")]
    [ComImport()]
    public class SysInfo2Class : ISysInfo, SysInfo2, DSysInfoEvents_Event
    {
        
        // Methods
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(-552)]
        public virtual extern void AboutBox();

        // Events
        public virtual extern event DSysInfoEvents_DisplayChangedEventHandler DisplayChanged;
        /// <summary>
        /// Like every event in this block, SettingChanged has no managed add or remove body. The
        /// runtime supplies both for the imported class, so adding a handler subscribes to the
        /// control's notification of the same name.
        /// </summary>
        public virtual extern event DSysInfoEvents_SettingChangedEventHandler SettingChanged;
        public virtual extern event DSysInfoEvents_TimeChangedEventHandler TimeChanged;
        public virtual extern event DSysInfoEvents_SysColorsChangedEventHandler SysColorsChanged;
        public virtual extern event DSysInfoEvents_PowerSuspendEventHandler PowerSuspend;
        public virtual extern event DSysInfoEvents_PowerResumeEventHandler PowerResume;
        /// <summary>
        /// Handlers for this event get Cancel by reference, so a value they assign is what the
        /// control sees after they return.
        /// </summary>
        public virtual extern event DSysInfoEvents_PowerQuerySuspendEventHandler PowerQuerySuspend;
        public virtual extern event DSysInfoEvents_PowerStatusChangedEventHandler PowerStatusChanged;
        public virtual extern event DSysInfoEvents_DevModeChangedEventHandler DevModeChanged;
        public virtual extern event DSysInfoEvents_DeviceArrivalEventHandler DeviceArrival;
        public virtual extern event DSysInfoEvents_DeviceQueryRemoveFailedEventHandler DeviceQueryRemoveFailed;
        public virtual extern event DSysInfoEvents_DeviceRemovePendingEventHandler DeviceRemovePending;
        public virtual extern event DSysInfoEvents_DeviceQueryRemoveEventHandler DeviceQueryRemove;
        public virtual extern event DSysInfoEvents_DeviceOtherEventEventHandler DeviceOtherEvent;
        public virtual extern event DSysInfoEvents_DeviceRemoveCompleteEventHandler DeviceRemoveComplete;
        public virtual extern event DSysInfoEvents_QueryChangeConfigEventHandler QueryChangeConfig;
        public virtual extern event DSysInfoEvents_ConfigChangedEventHandler ConfigChanged;
        public virtual extern event DSysInfoEvents_ConfigChangeCancelledEventHandler ConfigChangeCancelled;
    }
    
    /// <summary>
    /// This class has the same members as SysInfo2Class under a different CLSID, without FHidden,
    /// and implements SysInfo rather than SysInfo2. Code written against ISysInfo or the shared
    /// events works with either class.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("SysInfoLib.DSysInfoEvents\0\0")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FControl)]
    [Guid("6FBA474B-43AC-11CE-9A0E-00AA0062BB4C")]
    [ComImport()]
    public class SysInfoClass : ISysInfo, SysInfo, DSysInfoEvents_Event
    {
        
        // Methods
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(-552)]
        public virtual extern void AboutBox();

        // Events
        public virtual extern event DSysInfoEvents_DisplayChangedEventHandler DisplayChanged;
        /// <summary>
        /// This event list repeats SysInfo2Class's one for one. Keeping the two lists identical
        /// keeps the classes interchangeable for subscribers.
        /// </summary>
        public virtual extern event DSysInfoEvents_SettingChangedEventHandler SettingChanged;
        public virtual extern event DSysInfoEvents_TimeChangedEventHandler TimeChanged;
        public virtual extern event DSysInfoEvents_SysColorsChangedEventHandler SysColorsChanged;
        public virtual extern event DSysInfoEvents_PowerSuspendEventHandler PowerSuspend;
        public virtual extern event DSysInfoEvents_PowerResumeEventHandler PowerResume;
        public virtual extern event DSysInfoEvents_PowerQuerySuspendEventHandler PowerQuerySuspend;
        public virtual extern event DSysInfoEvents_PowerStatusChangedEventHandler PowerStatusChanged;
        public virtual extern event DSysInfoEvents_DevModeChangedEventHandler DevModeChanged;
        public virtual extern event DSysInfoEvents_DeviceArrivalEventHandler DeviceArrival;
        public virtual extern event DSysInfoEvents_DeviceQueryRemoveFailedEventHandler DeviceQueryRemoveFailed;
        public virtual extern event DSysInfoEvents_DeviceRemovePendingEventHandler DeviceRemovePending;
        public virtual extern event DSysInfoEvents_DeviceQueryRemoveEventHandler DeviceQueryRemove;
        public virtual extern event DSysInfoEvents_DeviceOtherEventEventHandler DeviceOtherEvent;
        public virtual extern event DSysInfoEvents_DeviceRemoveCompleteEventHandler DeviceRemoveComplete;
        public virtual extern event DSysInfoEvents_QueryChangeConfigEventHandler QueryChangeConfig;
        public virtual extern event DSysInfoEvents_ConfigChangedEventHandler ConfigChanged;
        public virtual extern event DSysInfoEvents_ConfigChangeCancelledEventHandler ConfigChangeCancelled;
    }
    
    /// <summary>
    /// InterfaceIsIDispatch means the control calls these methods through IDispatch::Invoke and
    /// matches them by DispId, not by name or vtable order. Each DispId must therefore equal the
    /// control's, and renumbering one would route a notification to the wrong method.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("6FBA474D-43AC-11CE-9A0E-00AA0062BB4C")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface DSysInfoEvents
    {
        
        // Methods
        [DispId(1)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DisplayChanged();
        
        /// <summary>
        /// Item is a 16-bit short, the same as in the matching delegate. Its values come from the
        /// control and are not interpreted here.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SettingChanged(short Item);
        
        [DispId(3)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void TimeChanged();
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SysColorsChanged();
        
        [DispId(5)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void PowerSuspend();
        
        [DispId(6)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void PowerResume();
        
        /// <summary>
        /// Cancel is passed by reference, so a sink that sets it changes the value the control
        /// reads back after the call. DeviceQueryRemove and QueryChangeConfig work the same way.
        /// </summary>
        [DispId(7)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void PowerQuerySuspend(ref bool Cancel);
        
        [DispId(8)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void PowerStatusChanged();
        
        [DispId(9)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DevModeChanged();
        
        /// <summary>
        /// DeviceName is marshaled as a BSTR and arrives as a managed string. The three ints are
        /// 32-bit, as in the matching delegate.
        /// </summary>
        [DispId(10)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DeviceArrival(int DeviceType, int DeviceID, [MarshalAs(UnmanagedType.BStr)] string DeviceName, int DeviceData);
        
        [DispId(11)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DeviceQueryRemoveFailed(int DeviceType, int DeviceID, [MarshalAs(UnmanagedType.BStr)] string DeviceName, int DeviceData);
        
        [DispId(12)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DeviceRemovePending(int DeviceType, int DeviceID, [MarshalAs(UnmanagedType.BStr)] string DeviceName, int DeviceData);
        
        [DispId(13)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DeviceQueryRemove(int DeviceType, int DeviceID, [MarshalAs(UnmanagedType.BStr)] string DeviceName, int DeviceData, ref bool Cancel);
        
        /// <summary>
        /// This callback differs from the other device callbacks: it carries an event name and
        /// DataPointer instead of DeviceID, DeviceName and DeviceData. DataPointer is declared as a
        /// plain int.
        /// </summary>
        [DispId(14)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DeviceOtherEvent(int DeviceType, [MarshalAs(UnmanagedType.BStr)] string EventName, int DataPointer);
        
        [DispId(15)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DeviceRemoveComplete(int DeviceType, int DeviceID, [MarshalAs(UnmanagedType.BStr)] string DeviceName, int DeviceData);
        
        [DispId(16)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void QueryChangeConfig(ref bool Cancel);
        
        /// <summary>
        /// The previous configuration number comes first and the new one second.
        /// </summary>
        [DispId(17)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ConfigChanged(int OldConfigNum, int NewConfigNum);
        
        [DispId(18)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ConfigChangeCancelled();
    }
    
    /// <summary>
    /// Each delegate mirrors the parameter list of the DSysInfoEvents method with the same name, so
    /// the runtime can pass callback arguments straight to handlers. ComVisible(false) keeps the
    /// delegates out of anything exported to COM.
    /// </summary>
    [ComVisible(false)]
    public delegate void DSysInfoEvents_DisplayChangedEventHandler();
    
    [ComVisible(false)]
    public delegate void DSysInfoEvents_SettingChangedEventHandler(short Item);
    
    [ComVisible(false)]
    public delegate void DSysInfoEvents_TimeChangedEventHandler();
    
    [ComVisible(false)]
    public delegate void DSysInfoEvents_SysColorsChangedEventHandler();
    
    [ComVisible(false)]
    public delegate void DSysInfoEvents_PowerSuspendEventHandler();
    
    [ComVisible(false)]
    public delegate void DSysInfoEvents_PowerResumeEventHandler();
    
    /// <summary>
    /// The ref parameter is kept so that a handler's write to Cancel flows back to the control.
    /// </summary>
    [ComVisible(false)]
    public delegate void DSysInfoEvents_PowerQuerySuspendEventHandler(ref bool Cancel);
    
    [ComVisible(false)]
    public delegate void DSysInfoEvents_PowerStatusChangedEventHandler();
    
    [ComVisible(false)]
    public delegate void DSysInfoEvents_DevModeChangedEventHandler();
    
    [ComVisible(false)]
    public delegate void DSysInfoEvents_DeviceArrivalEventHandler(int DeviceType, int DeviceID, [MarshalAs(UnmanagedType.BStr)] string DeviceName, int DeviceData);
    
    [ComVisible(false)]
    public delegate void DSysInfoEvents_DeviceQueryRemoveFailedEventHandler(int DeviceType, int DeviceID, [MarshalAs(UnmanagedType.BStr)] string DeviceName, int DeviceData);
    
    [ComVisible(false)]
    public delegate void DSysInfoEvents_DeviceRemovePendingEventHandler(int DeviceType, int DeviceID, [MarshalAs(UnmanagedType.BStr)] string DeviceName, int DeviceData);
    
    /// <summary>
    /// This is the only device delegate with a trailing ref Cancel, matching DispId 13.
    /// </summary>
    [ComVisible(false)]
    public delegate void DSysInfoEvents_DeviceQueryRemoveEventHandler(int DeviceType, int DeviceID, [MarshalAs(UnmanagedType.BStr)] string DeviceName, int DeviceData, ref bool Cancel);
    
    /// <summary>
    /// The parameter list matches DeviceOtherEvent in DSysInfoEvents: type, event name and an int,
    /// with no device ID or name.
    /// </summary>
    [ComVisible(false)]
    public delegate void DSysInfoEvents_DeviceOtherEventEventHandler(int DeviceType, [MarshalAs(UnmanagedType.BStr)] string EventName, int DataPointer);
    
    [ComVisible(false)]
    public delegate void DSysInfoEvents_DeviceRemoveCompleteEventHandler(int DeviceType, int DeviceID, [MarshalAs(UnmanagedType.BStr)] string DeviceName, int DeviceData);
    
    [ComVisible(false)]
    public delegate void DSysInfoEvents_QueryChangeConfigEventHandler(ref bool Cancel);
    
    /// <summary>
    /// The argument order is old configuration number, then new, the same as DispId 17.
    /// </summary>
    [ComVisible(false)]
    public delegate void DSysInfoEvents_ConfigChangedEventHandler(int OldConfigNum, int NewConfigNum);
    
    [ComVisible(false)]
    public delegate void DSysInfoEvents_ConfigChangeCancelledEventHandler();
}
