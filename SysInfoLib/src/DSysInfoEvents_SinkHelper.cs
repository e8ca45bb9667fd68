/*
 * Connects the SysInfo control's COM events to .NET delegates. SysInfo and SysInfo2 join the
 * control's ISysInfo methods with DSysInfoEvents_Event, which exposes one .NET event for each
 * DSysInfoEvents method. Each DSysInfoEvents_SinkHelper is handed to the control's connection
 * point and holds a cookie along with delegate fields. The control calls the helper's
 * DSysInfoEvents methods, and each method forwards its arguments to the matching delegate when
 * that delegate is set. DSysInfoEvents_EventProvider's finalizer runs Cleanup, which unadvises
 * every helper it still lists by cookie and then releases the connection point.
 */
namespace SysInfoLib
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The coclass interfaces: the names the code uses for the two controls. Each joins the
    /// control's methods and its events, as the type library gives them.
    /// </summary>
    [ComImport()]
    [Guid("6FBA474C-43AC-11CE-9A0E-00AA0062BB4C")]
    [CoClass(typeof(SysInfoClass))]
    public interface SysInfo : ISysInfo, DSysInfoEvents_Event
    {
    }

    /// <summary>
    /// It has the same GUID and base interfaces as SysInfo, and only the CoClass differs, so new
    /// SysInfo2() creates a SysInfo2Class rather than a SysInfoClass.
    /// </summary>
    [ComImport()]
    [Guid("6FBA474C-43AC-11CE-9A0E-00AA0062BB4C")]
    [CoClass(typeof(SysInfo2Class))]
    public interface SysInfo2 : ISysInfo, DSysInfoEvents_Event
    {
    }

    /// <summary>
    /// The managed face of the DSysInfoEvents source interface: one .NET event per method, wired
    /// through DSysInfoEvents_EventProvider.
    /// </summary>
    [ComVisible(false)]
    [ComEventInterface(typeof(DSysInfoEvents), typeof(DSysInfoEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface DSysInfoEvents_Event
    {
        /// <summary>
        /// Each event here has a delegate field of the same handler type and a forwarding method of
        /// the same name in DSysInfoEvents_SinkHelper below.
        /// </summary>
        event DSysInfoEvents_DisplayChangedEventHandler DisplayChanged;
        event DSysInfoEvents_SettingChangedEventHandler SettingChanged;
        event DSysInfoEvents_TimeChangedEventHandler TimeChanged;
        event DSysInfoEvents_SysColorsChangedEventHandler SysColorsChanged;
        event DSysInfoEvents_PowerSuspendEventHandler PowerSuspend;
        event DSysInfoEvents_PowerResumeEventHandler PowerResume;
        event DSysInfoEvents_PowerQuerySuspendEventHandler PowerQuerySuspend;
        event DSysInfoEvents_PowerStatusChangedEventHandler PowerStatusChanged;
        event DSysInfoEvents_DevModeChangedEventHandler DevModeChanged;
        event DSysInfoEvents_DeviceArrivalEventHandler DeviceArrival;
        event DSysInfoEvents_DeviceQueryRemoveFailedEventHandler DeviceQueryRemoveFailed;
        event DSysInfoEvents_DeviceRemovePendingEventHandler DeviceRemovePending;
        event DSysInfoEvents_DeviceQueryRemoveEventHandler DeviceQueryRemove;
        event DSysInfoEvents_DeviceOtherEventEventHandler DeviceOtherEvent;
        event DSysInfoEvents_DeviceRemoveCompleteEventHandler DeviceRemoveComplete;
        event DSysInfoEvents_QueryChangeConfigEventHandler QueryChangeConfig;
        event DSysInfoEvents_ConfigChangedEventHandler ConfigChanged;
        event DSysInfoEvents_ConfigChangeCancelledEventHandler ConfigChangeCancelled;
    }

    /// <summary>
    /// One sink per subscribed handler: the connection point calls the DSysInfoEvents method, and
    /// the helper hands it on to the one delegate it carries.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class DSysInfoEvents_SinkHelper : DSysInfoEvents
    {
        /// <summary>
        /// Cleanup passes this cookie to Unadvise to detach the helper from the connection point.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// A field left null makes its forwarding method return without effect, so the control can
        /// call every DSysInfoEvents method on any helper.
        /// </summary>
        public DSysInfoEvents_DisplayChangedEventHandler m_DisplayChangedDelegate;
        public DSysInfoEvents_SettingChangedEventHandler m_SettingChangedDelegate;
        public DSysInfoEvents_TimeChangedEventHandler m_TimeChangedDelegate;
        public DSysInfoEvents_SysColorsChangedEventHandler m_SysColorsChangedDelegate;
        public DSysInfoEvents_PowerSuspendEventHandler m_PowerSuspendDelegate;
        public DSysInfoEvents_PowerResumeEventHandler m_PowerResumeDelegate;
        public DSysInfoEvents_PowerQuerySuspendEventHandler m_PowerQuerySuspendDelegate;
        public DSysInfoEvents_PowerStatusChangedEventHandler m_PowerStatusChangedDelegate;
        public DSysInfoEvents_DevModeChangedEventHandler m_DevModeChangedDelegate;
        public DSysInfoEvents_DeviceArrivalEventHandler m_DeviceArrivalDelegate;
        public DSysInfoEvents_DeviceQueryRemoveFailedEventHandler m_DeviceQueryRemoveFailedDelegate;
        public DSysInfoEvents_DeviceRemovePendingEventHandler m_DeviceRemovePendingDelegate;
        public DSysInfoEvents_DeviceQueryRemoveEventHandler m_DeviceQueryRemoveDelegate;
        public DSysInfoEvents_DeviceOtherEventEventHandler m_DeviceOtherEventDelegate;
        public DSysInfoEvents_DeviceRemoveCompleteEventHandler m_DeviceRemoveCompleteDelegate;
        public DSysInfoEvents_QueryChangeConfigEventHandler m_QueryChangeConfigDelegate;
        public DSysInfoEvents_ConfigChangedEventHandler m_ConfigChangedDelegate;
        public DSysInfoEvents_ConfigChangeCancelledEventHandler m_ConfigChangeCancelledDelegate;

        internal DSysInfoEvents_SinkHelper()
        {
            m_dwCookie = 0;
        }

        public void DisplayChanged()
        {
            // The null test means a call for an event this helper does not carry does nothing.
            if (m_DisplayChangedDelegate != null)
            {
                m_DisplayChangedDelegate();
            }
        }

        public void SettingChanged(short Item)
        {
            if (m_SettingChangedDelegate != null)
            {
                m_SettingChangedDelegate(Item);
            }
        }

        public void TimeChanged()
        {
            if (m_TimeChangedDelegate != null)
            {
                m_TimeChangedDelegate();
            }
        }

        public void SysColorsChanged()
        {
            if (m_SysColorsChangedDelegate != null)
            {
                m_SysColorsChangedDelegate();
            }
        }

        public void PowerSuspend()
        {
            if (m_PowerSuspendDelegate != null)
            {
                m_PowerSuspendDelegate();
            }
        }

        public void PowerResume()
        {
            if (m_PowerResumeDelegate != null)
            {
                m_PowerResumeDelegate();
            }
        }

        /// <summary>
        /// Cancel is passed by reference, so a value the handler writes into it goes back to the
        /// control as the result of this call.
        /// </summary>
        public void PowerQuerySuspend(ref bool Cancel)
        {
            if (m_PowerQuerySuspendDelegate != null)
            {
                m_PowerQuerySuspendDelegate(ref Cancel);
            }
        }

        public void PowerStatusChanged()
        {
            if (m_PowerStatusChangedDelegate != null)
            {
                m_PowerStatusChangedDelegate();
            }
        }

        public void DevModeChanged()
        {
            if (m_DevModeChangedDelegate != null)
            {
                m_DevModeChangedDelegate();
            }
        }

        /// <summary>
        /// The string arrives as a COM BSTR and is marshalled to a managed string before the
        /// delegate sees it. The three int arguments pass through unchanged.
        /// </summary>
        public void DeviceArrival(int DeviceType, int DeviceID, [MarshalAs(UnmanagedType.BStr)] string DeviceName, int DeviceData)
        {
            if (m_DeviceArrivalDelegate != null)
            {
                m_DeviceArrivalDelegate(DeviceType, DeviceID, DeviceName, DeviceData);
            }
        }

        public void DeviceQueryRemoveFailed(int DeviceType, int DeviceID, [MarshalAs(UnmanagedType.BStr)] string DeviceName, int DeviceData)
        {
            if (m_DeviceQueryRemoveFailedDelegate != null)
            {
                m_DeviceQueryRemoveFailedDelegate(DeviceType, DeviceID, DeviceName, DeviceData);
            }
        }

        public void DeviceRemovePending(int DeviceType, int DeviceID, [MarshalAs(UnmanagedType.BStr)] string DeviceName, int DeviceData)
        {
            if (m_DeviceRemovePendingDelegate != null)
            {
                m_DeviceRemovePendingDelegate(DeviceType, DeviceID, DeviceName, DeviceData);
            }
        }

        /// <summary>
        /// Like PowerQuerySuspend, this hands Cancel back by reference. The delegate receives the
        /// device details and the flag in the same order the control sends them.
        /// </summary>
        public void DeviceQueryRemove(int DeviceType, int DeviceID, [MarshalAs(UnmanagedType.BStr)] string DeviceName, int DeviceData, ref bool Cancel)
        {
            if (m_DeviceQueryRemoveDelegate != null)
            {
                m_DeviceQueryRemoveDelegate(DeviceType, DeviceID, DeviceName, DeviceData, ref Cancel);
            }
        }

        /// <summary>
        /// DataPointer is handed on as a plain int, and nothing here reads through it.
        /// </summary>
        public void DeviceOtherEvent(int DeviceType, [MarshalAs(UnmanagedType.BStr)] string EventName, int DataPointer)
        {
            if (m_DeviceOtherEventDelegate != null)
            {
                m_DeviceOtherEventDelegate(DeviceType, EventName, DataPointer);
            }
        }

        public void DeviceRemoveComplete(int DeviceType, int DeviceID, [MarshalAs(UnmanagedType.BStr)] string DeviceName, int DeviceData)
        {
            if (m_DeviceRemoveCompleteDelegate != null)
            {
                m_DeviceRemoveCompleteDelegate(DeviceType, DeviceID, DeviceName, DeviceData);
            }
        }

        /// <summary>
        /// The handler's value for Cancel returns to the control through the ref parameter.
        /// </summary>
        public void QueryChangeConfig(ref bool Cancel)
        {
            if (m_QueryChangeConfigDelegate != null)
            {
                m_QueryChangeConfigDelegate(ref Cancel);
            }
        }

        /// <summary>
        /// Both configuration numbers go to the delegate in the order old, then new, the same pair
        /// that DSysInfoEvents_ConfigChangedEvent stores.
        /// </summary>
        public void ConfigChanged(int OldConfigNum, int NewConfigNum)
        {
            if (m_ConfigChangedDelegate != null)
            {
                m_ConfigChangedDelegate(OldConfigNum, NewConfigNum);
            }
        }

        public void ConfigChangeCancelled()
        {
            if (m_ConfigChangeCancelledDelegate != null)
            {
                m_ConfigChangeCancelledDelegate();
            }
        }

    }

    internal sealed partial class DSysInfoEvents_EventProvider
    {
        /// <summary>
        /// The finalizer runs Cleanup for a provider that the garbage collector reclaims. Because
        /// finalizers run on their own thread, Cleanup takes a lock.
        /// </summary>
        ~DSysInfoEvents_EventProvider()
        {
            this.Cleanup();
        }

        /// <summary>
        /// Withdraws every sink still advised and releases the connection point, so that a
        /// provider that is dropped leaves no sink behind on the control.
        /// </summary>
        private void Cleanup()
        {
            // The lock serializes Cleanup with any other code that locks the provider, so two
            // callers cannot unadvise the same cookies.
            lock (this)
            {
                // A null connection point means Cleanup has already run or no connection exists,
                // so later calls return here and repeated cleanup is harmless.
                if (this.m_ConnectionPoint == null)
                {
                    return;
                }
                // The helpers are unadvised one at a time by their stored cookies, so the control
                // stops calling each of them.
                foreach (DSysInfoEvents_SinkHelper helper1 in this.m_aEventSinkHelpers)
                {
                    this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                }
                // ReleaseComObject drops the runtime wrapper's reference to the connection point
                // at once, without waiting for a collection. The two fields are then set to null,
                // so the test at the top ends any later call.
                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }
    }
}
