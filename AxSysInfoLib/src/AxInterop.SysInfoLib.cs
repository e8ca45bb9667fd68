/*
 * Receives event callbacks through the SysInfoLib DSysInfoEvents interface and turns them into
 * calls on an AxSysInfo parent. Each interface method copies its arguments into a small holder
 * object, or uses a new EventArgs when there are none. It then calls the matching RaiseOn method
 * on the parent, passing the parent as the sender. The holder classes and delegates declared first
 * give each event a typed payload and handler signature. For the three events that take a ref
 * cancel flag, the flag goes into the holder and is written back after the handlers run, so the
 * caller sees their decision.
 */
namespace AxSysInfoLib {
    using System;
    using System.Windows.Forms;
    using System.Runtime.InteropServices;
    /// <summary>
    /// Argument holder for a device arrival; the multicaster copies the four interface arguments
    /// into these public fields unchanged, and nothing here validates them or checks deviceName for
    /// null.
    /// </summary>
    public class DSysInfoEvents_DeviceArrivalEvent {
        public int deviceType;
        public int deviceID;
        public string deviceName;
        public int deviceData;
        public DSysInfoEvents_DeviceArrivalEvent(int deviceType, int deviceID, string deviceName, int deviceData) {
            this.deviceType = deviceType;
            this.deviceID = deviceID;
            this.deviceName = deviceName;
            this.deviceData = deviceData;
        }

    }

    /// <summary>
    /// Holds the arguments of an otherwise unclassified device event; dataPointer is carried as a
    /// plain int and is never dereferenced here, so its use is left to handlers.
    /// </summary>
    public class DSysInfoEvents_DeviceOtherEventEvent {
        public int deviceType;
        public string eventName;
        public int dataPointer;
        public DSysInfoEvents_DeviceOtherEventEvent(int deviceType, string eventName, int dataPointer) {
            this.deviceType = deviceType;
            this.eventName = eventName;
            this.dataPointer = dataPointer;
        }

    }

    /// <summary>
    /// Unlike the other device holders, this one adds a mutable cancel field, and that field is the
    /// only part the multicaster reads back after handlers run.
    /// </summary>
    public class DSysInfoEvents_DeviceQueryRemoveEvent {
        public int deviceType;
        public int deviceID;
        public string deviceName;
        public int deviceData;
        /// <summary>
        /// Starts as the caller's incoming value, so a handler that leaves it alone passes that
        /// same value straight back.
        /// </summary>
        public bool cancel;
        public DSysInfoEvents_DeviceQueryRemoveEvent(int deviceType, int deviceID, string deviceName, int deviceData, bool cancel) {
            this.deviceType = deviceType;
            this.deviceID = deviceID;
            this.deviceName = deviceName;
            this.deviceData = deviceData;
            this.cancel = cancel;
        }

    }

    /// <summary>
    /// Same four fields as the arrival holder, but nothing reads them back, so changes made by a
    /// handler never reach the caller.
    /// </summary>
    public class DSysInfoEvents_DeviceQueryRemoveFailedEvent {
        public int deviceType;
        public int deviceID;
        public string deviceName;
        public int deviceData;
        public DSysInfoEvents_DeviceQueryRemoveFailedEvent(int deviceType, int deviceID, string deviceName, int deviceData) {
            this.deviceType = deviceType;
            this.deviceID = deviceID;
            this.deviceName = deviceName;
            this.deviceData = deviceData;
        }

    }

    public class DSysInfoEvents_DeviceRemoveCompleteEvent {
        public int deviceType;
        public int deviceID;
        public string deviceName;
        public int deviceData;
        public DSysInfoEvents_DeviceRemoveCompleteEvent(int deviceType, int deviceID, string deviceName, int deviceData) {
            this.deviceType = deviceType;
            this.deviceID = deviceID;
            this.deviceName = deviceName;
            this.deviceData = deviceData;
        }

    }

    public class DSysInfoEvents_DeviceRemovePendingEvent {
        public int deviceType;
        public int deviceID;
        public string deviceName;
        public int deviceData;
        public DSysInfoEvents_DeviceRemovePendingEvent(int deviceType, int deviceID, string deviceName, int deviceData) {
            this.deviceType = deviceType;
            this.deviceID = deviceID;
            this.deviceName = deviceName;
            this.deviceData = deviceData;
        }

    }

    /// <summary>
    /// The only field is cancel, which the multicaster fills from its ref argument and later copies
    /// back into it.
    /// </summary>
    public class DSysInfoEvents_PowerQuerySuspendEvent {
        public bool cancel;
        public DSysInfoEvents_PowerQuerySuspendEvent(bool cancel) {
            this.cancel = cancel;
        }

    }

    public class DSysInfoEvents_QueryChangeConfigEvent {
        public bool cancel;
        public DSysInfoEvents_QueryChangeConfigEvent(bool cancel) {
            this.cancel = cancel;
        }

    }

    /// <summary>
    /// Keeps the short width of the interface argument, with no conversion or range check.
    /// </summary>
    public class DSysInfoEvents_SettingChangedEvent {
        public short item;
        public DSysInfoEvents_SettingChangedEvent(short item) {
            this.item = item;
        }

    }

    /// <summary>
    /// Each delegate pairs a sender with one holder type; the multicaster always passes the parent
    /// control as the sender, never itself.
    /// </summary>
    public delegate void DSysInfoEvents_ConfigChangedEventHandler(object sender, DSysInfoEvents_ConfigChangedEvent e);

    public delegate void DSysInfoEvents_DeviceArrivalEventHandler(object sender, DSysInfoEvents_DeviceArrivalEvent e);

    public delegate void DSysInfoEvents_DeviceOtherEventEventHandler(object sender, DSysInfoEvents_DeviceOtherEventEvent e);

    public delegate void DSysInfoEvents_DeviceQueryRemoveEventHandler(object sender, DSysInfoEvents_DeviceQueryRemoveEvent e);

    public delegate void DSysInfoEvents_DeviceQueryRemoveFailedEventHandler(object sender, DSysInfoEvents_DeviceQueryRemoveFailedEvent e);

    public delegate void DSysInfoEvents_DeviceRemoveCompleteEventHandler(object sender, DSysInfoEvents_DeviceRemoveCompleteEvent e);

    public delegate void DSysInfoEvents_DeviceRemovePendingEventHandler(object sender, DSysInfoEvents_DeviceRemovePendingEvent e);

    public delegate void DSysInfoEvents_PowerQuerySuspendEventHandler(object sender, DSysInfoEvents_PowerQuerySuspendEvent e);

    public delegate void DSysInfoEvents_QueryChangeConfigEventHandler(object sender, DSysInfoEvents_QueryChangeConfigEvent e);

    public delegate void DSysInfoEvents_SettingChangedEventHandler(object sender, DSysInfoEvents_SettingChangedEvent e);

    /// <summary>
    /// With ClassInterfaceType.None no class interface is generated, so COM clients reach this
    /// object only through the DSysInfoEvents interface it implements.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxSysInfoEventMulticaster : SysInfoLib.DSysInfoEvents {
        /// <summary>
        /// Set once in the constructor and used by every callback; a null parent makes the first
        /// forwarded event throw NullReferenceException.
        /// </summary>
        private AxSysInfo parent;

        public AxSysInfoEventMulticaster(AxSysInfo parent) {
            this.parent = parent;
        }


        /// <summary>
        /// Callbacks without arguments create a new EventArgs on each call instead of a data
        /// holder.
        /// </summary>
        public virtual void ConfigChangeCancelled() {
            EventArgs e = new EventArgs();
            parent.RaiseOnConfigChangeCancelled(parent, e);
        }


        public virtual void ConfigChanged(int oldConfigNum, int newConfigNum) {
            DSysInfoEvents_ConfigChangedEvent e = new DSysInfoEvents_ConfigChangedEvent(oldConfigNum, newConfigNum);
            parent.RaiseOnConfigChanged(parent, e);
        }


        public virtual void DeviceArrival(int deviceType, int deviceID, string deviceName, int deviceData) {
            DSysInfoEvents_DeviceArrivalEvent e = new DSysInfoEvents_DeviceArrivalEvent(deviceType, deviceID, deviceName, deviceData);
            parent.RaiseOnDeviceArrival(parent, e);
        }


        public virtual void DeviceOtherEvent(int deviceType, string eventName, int dataPointer) {
            DSysInfoEvents_DeviceOtherEventEvent e = new DSysInfoEvents_DeviceOtherEventEvent(deviceType, eventName, dataPointer);
            parent.RaiseOnDeviceOtherEvent(parent, e);
        }


        /// <summary>
        /// The ref cancel flag is read into the holder before raising. For example, if it arrives
        /// false and a handler sets e.cancel to true, the caller gets true back.
        /// </summary>
        public virtual void DeviceQueryRemove(int deviceType, int deviceID, string deviceName, int deviceData, ref bool cancel) {
            DSysInfoEvents_DeviceQueryRemoveEvent e = new DSysInfoEvents_DeviceQueryRemoveEvent(deviceType, deviceID, deviceName, deviceData, cancel);
            parent.RaiseOnDeviceQueryRemove(parent, e);
            // Needed because the holder is a separate object; without this copy, a handler's
            // change to e.cancel would be lost and the caller would keep its original value.
            cancel = e.cancel;
        }


        public virtual void DeviceQueryRemoveFailed(int deviceType, int deviceID, string deviceName, int deviceData) {
            DSysInfoEvents_DeviceQueryRemoveFailedEvent e = new DSysInfoEvents_DeviceQueryRemoveFailedEvent(deviceType, deviceID, deviceName, deviceData);
            parent.RaiseOnDeviceQueryRemoveFailed(parent, e);
        }


        public virtual void DeviceRemoveComplete(int deviceType, int deviceID, string deviceName, int deviceData) {
            DSysInfoEvents_DeviceRemoveCompleteEvent e = new DSysInfoEvents_DeviceRemoveCompleteEvent(deviceType, deviceID, deviceName, deviceData);
            parent.RaiseOnDeviceRemoveComplete(parent, e);
        }


        public virtual void DeviceRemovePending(int deviceType, int deviceID, string deviceName, int deviceData) {
            DSysInfoEvents_DeviceRemovePendingEvent e = new DSysInfoEvents_DeviceRemovePendingEvent(deviceType, deviceID, deviceName, deviceData);
            parent.RaiseOnDeviceRemovePending(parent, e);
        }


        public virtual void DevModeChanged() {
            EventArgs e = new EventArgs();
            parent.RaiseOnDevModeChanged(parent, e);
        }


        public virtual void DisplayChanged() {
            EventArgs e = new EventArgs();
            parent.RaiseOnDisplayChanged(parent, e);
        }


        /// <summary>
        /// Same copy-in, raise, copy-back sequence as the device query, applied to a suspend
        /// request.
        /// </summary>
        public virtual void PowerQuerySuspend(ref bool cancel) {
            DSysInfoEvents_PowerQuerySuspendEvent e = new DSysInfoEvents_PowerQuerySuspendEvent(cancel);
            parent.RaiseOnPowerQuerySuspend(parent, e);
            cancel = e.cancel;
        }


        public virtual void PowerResume() {
            EventArgs e = new EventArgs();
            parent.RaiseOnPowerResume(parent, e);
        }


        public virtual void PowerStatusChanged() {
            EventArgs e = new EventArgs();
            parent.RaiseOnPowerStatusChanged(parent, e);
        }


        public virtual void PowerSuspend() {
            EventArgs e = new EventArgs();
            parent.RaiseOnPowerSuspend(parent, e);
        }


        /// <summary>
        /// Same cancel round trip: the incoming flag seeds the holder and the handlers' final value
        /// replaces it.
        /// </summary>
        public virtual void QueryChangeConfig(ref bool cancel) {
            DSysInfoEvents_QueryChangeConfigEvent e = new DSysInfoEvents_QueryChangeConfigEvent(cancel);
            parent.RaiseOnQueryChangeConfig(parent, e);
            cancel = e.cancel;
        }


        /// <summary>
        /// item is forwarded as received, so any meaning of its value is left to the handlers.
        /// </summary>
        public virtual void SettingChanged(short item) {
            DSysInfoEvents_SettingChangedEvent e = new DSysInfoEvents_SettingChangedEvent(item);
            parent.RaiseOnSettingChanged(parent, e);
        }


        public virtual void SysColorsChanged() {
            EventArgs e = new EventArgs();
            parent.RaiseOnSysColorsChanged(parent, e);
        }


        /// <summary>
        /// Like the other argument-free callbacks, this allocates a fresh EventArgs and does
        /// nothing besides forwarding to the parent's raise method.
        /// </summary>
        public virtual void TimeChanged() {
            EventArgs e = new EventArgs();
            parent.RaiseOnTimeChanged(parent, e);
        }
    }
}
