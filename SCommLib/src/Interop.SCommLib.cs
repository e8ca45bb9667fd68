/*
 * Wraps a COM component for managed callers. SCommClass sends each property getter and setter
 * straight to the COM object by dispatch identifier, and the enums give typed values for several
 * of its properties. Event subscription goes through __SComm_EventProvider. On the first add it
 * looks up one connection point on the component's container. For each handler it then creates a
 * __SComm_SinkHelper, advises it and keeps it in a list with its cookie. The component calls
 * OnComm on each advised sink, and removing the last handler releases the connection point so the
 * next add looks it up again.
 */
namespace SCommLib
{
    using System;
    using System.Runtime.InteropServices;
    using ComTypes = System.Runtime.InteropServices.ComTypes;
    using System.Runtime.CompilerServices;
    
    
    /// <summary>
    /// Event sink handed to the connection point. With ClassInterfaceType.None no class interface
    /// is generated, so COM reaches this object only through the __SComm interface it implements.
    /// FHidden keeps it out of type-library browsers.
    /// </summary>
    [ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class __SComm_SinkHelper : __SComm
    {
        /// <summary>
        /// Stays null until add_OnComm sets it, which happens only after Advise has already
        /// returned.
        /// </summary>
        public __SComm_OnCommEventHandler m_OnCommDelegate;
        /// <summary>
        /// Cookie returned by Advise, which remove_OnComm passes to Unadvise. It is 0 from
        /// construction until Advise fills it in.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Called by the component when the event fires. The null check matters because the sink is
        /// advised before its delegate is assigned, so an event in that gap is dropped instead of
        /// throwing NullReferenceException.
        /// </summary>
        public void OnComm()
        {
            if ((m_OnCommDelegate != null))
            {
                m_OnCommDelegate();
            }
        }
        
        /// <summary>
        /// Internal, so outside this assembly only the provider creates sinks. Both fields start
        /// empty and are filled in by add_OnComm.
        /// </summary>
        internal __SComm_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnCommDelegate = null;
        }
    }
    
    internal sealed partial class __SComm_EventProvider : __SComm_Event, System.IDisposable
    {
        /// <summary>
        /// Supplied by the constructor and read only by Init to find the connection point.
        /// </summary>
        private ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One entry per successful add, in insertion order. It is null before the first add and
        /// again after the last handler is removed, which remove_OnComm tests for.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// A null value here means not yet initialised or torn down. add_OnComm uses that to decide
        /// whether Init must run.
        /// </summary>
        private ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Each call creates and advises a separate sink, even for a delegate that is already
        /// subscribed, so adding the same handler twice gives two sinks and two callbacks per
        /// event. The lock on this instance keeps the list and the connection point consistent
        /// between concurrent adds and removes.
        /// </summary>
        public void add_OnComm(__SComm_OnCommEventHandler eventHandler)
        {
            lock(this)
            {
                if ((m_ConnectionPoint == null))
                {
                    // Lazy setup runs on the first add and again after the last handler is
                    // removed, because removal nulls the connection point.
                    this.Init();
                }
                __SComm_SinkHelper sinkHelper = new __SComm_SinkHelper();
                int cookie = 0;
                // If Advise throws, the sink is never put in the list, so there is nothing to
                // clean up.
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // The delegate is assigned after Advise, so OnComm's null check covers an event
                // that arrives in between.
                sinkHelper.m_OnCommDelegate = eventHandler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
        }
        
        /// <summary>
        /// Removes only the first sink whose delegate equals the handler. A handler added twice
        /// needs two calls. An unknown handler, or a call made before any add, changes nothing.
        /// </summary>
        public void remove_OnComm(__SComm_OnCommEventHandler eventHandler)
        {
            lock(this)
            {
                // This is null before the first add and after teardown, so the call is then a
                // no-op.
                if ((m_aEventSinkHelpers != null))
                {
                    int index = 0;
                    // The count is taken before any removal. After RemoveAt it still tells whether
                    // the removed sink was the only one.
                    int count = m_aEventSinkHelpers.Count;
                    if ((0 < count))
                    {
                        do 
                        {
                            __SComm_SinkHelper sinkHelper = ((__SComm_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Delegate equality compares target and method, so a new delegate
                            // built from the same method on the same object matches.
                            if (((sinkHelper.m_OnCommDelegate != null) 
                                        && sinkHelper.m_OnCommDelegate.Equals(eventHandler)))
                            {
                                // The list entry is dropped before Unadvise. Every path breaks
                                // straight after, so the index shift caused by RemoveAt never
                                // affects the loop.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // Example: with 3 sinks, removing one breaks here and leaves 2
                                // still advised. With 1 sink, the loop falls through and tears
                                // everything down.
                                if ((1 < count))
                                {
                                    break;
                                }
                                // The last sink is gone, so the connection point's
                                // runtime-callable wrapper is released rather than left for the
                                // garbage collector.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                // Nulling both fields returns the provider to its initial state,
                                // so the next add_OnComm calls Init again.
                                m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                        while ((count > ++index));
                    }
                }
            }
        }
        
        /// <summary>
        /// Assumes m_ConnectionPointContainer was set by the constructor. It fills both fields that
        /// add_OnComm relies on.
        /// </summary>
        private void Init()
        {
            ComTypes.IConnectionPoint connectionPoint = null;
            // This GUID names the outgoing interface whose connection point is requested. It must
            // match the component's event interface.
            System.Guid revarGUID = new System.Guid(new byte[] { 85, 37, 12, 41, 132, 105, 113, 79, 175, 213, 43, 41, 18, 205, 227, 25 });
            // A failing HRESULT from FindConnectionPoint surfaces as an exception. Both fields
            // then stay null, and the next add tries again.
            m_ConnectionPointContainer.FindConnectionPoint(ref revarGUID, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// The cast throws InvalidCastException if the object is not a connection point container.
        /// No COM call is made until the first handler is added.
        /// </summary>
        public __SComm_EventProvider(object container)
        {
            m_ConnectionPointContainer = ((ComTypes.IConnectionPointContainer)(container));
        }
        
        public void Dispose()
        {
            this.Finalize();
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// These GUID attributes tie each enum to its type-library definition. The numeric values must
    /// match the component's, because they cross the COM boundary as plain integers.
    /// </summary>
    [Guid("06F2D163-0F12-42CC-A055-7D98F9E18D2B")]
    public enum EVENTTYPES
    {
        /// <summary>
        /// The values fall into two ranges, 0 to 8 and 1001 upward. The upper range has gaps, with
        /// no member for 1005 or for 1012 to 1014.
        /// </summary>
        comMyEvents = 0,
        comEvSend = 1,
        comEvReceive = 2,
        comEvCTS = 3,
        comEvDSR = 4,
        comEvCD = 5,
        comEvRing = 6,
        comEvEOF = 7,
        comEvEvtChar = 8,
        /// <summary>
        /// Unlike most of the values above, this name reads comEvent instead of comEv, and the same
        /// holds from here down.
        /// </summary>
        comEventBreak = 1001,
        comEventCTSTO = 1002,
        comEventDSRTO = 1003,
        comEventFrame = 1004,
        comEventOverrun = 1006,
        comEventCDTO = 1007,
        comEventRxOver = 1008,
        comEventRxParity = 1009,
        comEventTxFull = 1010,
        comEventDCB = 1011,
        comEventTxTimeout = 1015,
    }
    
    /// <summary>
    /// Values 0 to 3. Numerically comRTSXOnXOff is comXOnXoff plus comRTS, though the enum has no
    /// Flags attribute.
    /// </summary>
    [Guid("8FA92C29-088C-4963-98F1-6C63881F4785")]
    public enum FLOWTYPES
    {
        comNone = 0,
        comXOnXoff = 1,
        comRTS = 2,
        comRTSXOnXOff = 3,
    }
    
    /// <summary>
    /// Typed values for the InputMode property.
    /// </summary>
    [Guid("D8BF4F97-BF23-424F-AFF0-82FE1FD0DA39")]
    public enum INPUTMODES
    {
        comInputModeText = 0,
        comInputModeBinary = 1,
    }
    
    /// <summary>
    /// Typed values for the OutputMode property.
    /// </summary>
    [Guid("90890F42-FA2C-4FB3-B869-66AED0EE8E7F")]
    public enum OUTPUTMODES
    {
        comOutputModeText = 0,
        comOutputModeBinary = 1,
    }
    
    /// <summary>
    /// ComImport makes this a managed proxy. Constructing it activates the COM class with this
    /// GUID, and every extern member below is dispatched to that object. The ComSourceInterfaces
    /// string lists event interfaces separated by null characters and ends with a double null.
    /// </summary>
    [ComImport()]
    [Guid("06F15699-BE3F-4486-A676-AC25857131BD")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("SCommLib.__SComm\0\0")]
    public class SCommClass : _SComm, SComm, __SComm_Event
    {
        
        /// <summary>
        /// -552 is the standard OLE dispatch identifier for showing an about box. FHidden keeps
        /// this method out of browsers.
        /// </summary>
        [DispId(-552)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ShowAboutBox();
        
        /// <summary>
        /// Each getter and setter pair shares one dispatch identifier. FNonBrowsable hides the pair
        /// from property browsers but still leaves it callable.
        /// </summary>
        [DispId(1745027106)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_PortOpen();
        
        /// <summary>
        /// Setters take their value by ref, marked In and Out, to match the interface signature. A
        /// variable must be passed, and the component may write back to it.
        /// </summary>
        [DispId(1745027106)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_PortOpen([In(), Out()] ref bool p0);
        
        /// <summary>
        /// The string travels as a BSTR in both directions.
        /// </summary>
        [DispId(1745027105)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_Version();
        
        [DispId(1745027105)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_Version([In(), Out()] [MarshalAs(UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// Like most properties here, this one has no TypeLibFunc flag, so it stays visible in
        /// browsers.
        /// </summary>
        [DispId(1745027104)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_OverlappedIO();
        
        [DispId(1745027104)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_OverlappedIO([In(), Out()] ref bool p0);
        
        [DispId(1745027103)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern byte get_EOFChar();
        
        [DispId(1745027103)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_EOFChar([In(), Out()] ref byte p0);
        
        [DispId(1745027102)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern byte get_EvtChar();
        
        [DispId(1745027102)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_EvtChar([In(), Out()] ref byte p0);
        
        [DispId(1745027100)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_CDHolding();
        
        [DispId(1745027100)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_CDHolding([In(), Out()] ref bool p0);
        
        [DispId(1745027099)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_CTSHolding();
        
        [DispId(1745027099)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_CTSHolding([In(), Out()] ref bool p0);
        
        [DispId(1745027098)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_DSRHolding();
        
        [DispId(1745027098)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_DSRHolding([In(), Out()] ref bool p0);
        
        /// <summary>
        /// The three timeout properties are marked FHidden rather than just non-browsable, so they
        /// are also absent from type-library listings.
        /// </summary>
        [DispId(1745027097)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short get_CTSTimeout();
        
        [DispId(1745027097)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_CTSTimeout([In(), Out()] ref short p0);
        
        [DispId(1745027096)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short get_DSRTimeout();
        
        [DispId(1745027096)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_DSRTimeout([In(), Out()] ref short p0);
        
        [DispId(1745027095)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short get_CDTimeout();
        
        [DispId(1745027095)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_CDTimeout([In(), Out()] ref short p0);
        
        /// <summary>
        /// The port number is a 16-bit short, like the buffer sizes and thresholds below.
        /// </summary>
        [DispId(1745027094)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short get_CommPort();
        
        [DispId(1745027094)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_CommPort([In(), Out()] ref short p0);
        
        [DispId(1745027093)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_CommName();
        
        [DispId(1745027093)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_CommName([In(), Out()] [MarshalAs(UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// The integer from the component is cast straight to EVENTTYPES, so a value with no named
        /// member comes through unchanged.
        /// </summary>
        [DispId(1745027092)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern EVENTTYPES get_CommEvent();
        
        [DispId(1745027092)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_CommEvent([In(), Out()] ref EVENTTYPES p0);
        
        [DispId(1745027091)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int get_CommID();
        
        [DispId(1745027091)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_CommID([In(), Out()] ref int p0);
        
        [DispId(1745027090)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_DTREnable();
        
        [DispId(1745027090)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_DTREnable([In(), Out()] ref bool p0);
        
        [DispId(1745027089)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_EOFEnable();
        
        [DispId(1745027089)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_EOFEnable([In(), Out()] ref bool p0);
        
        [DispId(1745027088)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_EvtCharEnable();
        
        [DispId(1745027088)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_EvtCharEnable([In(), Out()] ref bool p0);
        
        /// <summary>
        /// Returns one of the FLOWTYPES values defined above.
        /// </summary>
        [DispId(1745027087)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern FLOWTYPES get_Handshaking();
        
        [DispId(1745027087)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_Handshaking([In(), Out()] ref FLOWTYPES p0);
        
        /// <summary>
        /// This property and OutBufferCount are non-browsable, while their Size counterparts are
        /// visible.
        /// </summary>
        [DispId(1745027086)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short get_InBufferCount();
        
        [DispId(1745027086)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_InBufferCount([In(), Out()] ref short p0);
        
        [DispId(1745027085)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short get_InBufferSize();
        
        [DispId(1745027085)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_InBufferSize([In(), Out()] ref short p0);
        
        [DispId(1745027084)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short get_InputLen();
        
        [DispId(1745027084)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_InputLen([In(), Out()] ref short p0);
        
        /// <summary>
        /// Returns one of the INPUTMODES values.
        /// </summary>
        [DispId(1745027083)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern INPUTMODES get_InputMode();
        
        [DispId(1745027083)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_InputMode([In(), Out()] ref INPUTMODES p0);
        
        [DispId(1745027082)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_NullDiscard();
        
        [DispId(1745027082)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_NullDiscard([In(), Out()] ref bool p0);
        
        [DispId(1745027081)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short get_OutBufferCount();
        
        [DispId(1745027081)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_OutBufferCount([In(), Out()] ref short p0);
        
        [DispId(1745027080)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short get_OutBufferSize();
        
        [DispId(1745027080)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_OutBufferSize([In(), Out()] ref short p0);
        
        [DispId(1745027079)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_ParityReplace();
        
        [DispId(1745027079)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_ParityReplace([In(), Out()] [MarshalAs(UnmanagedType.BStr)] ref string p0);
        
        [DispId(1745027078)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short get_RThreshold();
        
        [DispId(1745027078)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_RThreshold([In(), Out()] ref short p0);
        
        [DispId(1745027077)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_RTSEnable();
        
        [DispId(1745027077)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_RTSEnable([In(), Out()] ref bool p0);
        
        /// <summary>
        /// The settings string is passed as a BSTR both ways.
        /// </summary>
        [DispId(1745027076)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_Settings();
        
        [DispId(1745027076)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_Settings([In(), Out()] [MarshalAs(UnmanagedType.BStr)] ref string p0);
        
        [DispId(1745027075)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short get_SThreshold();
        
        [DispId(1745027075)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_SThreshold([In(), Out()] ref short p0);
        
        /// <summary>
        /// UnmanagedType.Struct marshals the object as a VARIANT, so the managed type returned
        /// depends on what the component puts in it.
        /// </summary>
        [DispId(1745027074)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_Input();
        
        [DispId(1745027074)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_Input([In(), Out(), MarshalAs(UnmanagedType.Struct)] ref object p0);
        
        /// <summary>
        /// This is also a VARIANT. Its dispatch identifier is two below Input's, and no member here
        /// uses the one in between.
        /// </summary>
        [DispId(1745027072)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_Output();
        
        /// <summary>
        /// The value is passed as a VARIANT by ref, so the component may replace the caller's
        /// object.
        /// </summary>
        [DispId(1745027072)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_Output([In(), Out(), MarshalAs(UnmanagedType.Struct)] ref object p0);

        // Events
        public virtual extern event __SComm_OnCommEventHandler OnComm;
    }
}
