// STAND-IN for the SysInfo ActiveX control (system information, device removal), which cannot be
// hosted here: there is no COM, and Mono's AxHost cannot create its window. This plain control
// keeps the wrapper's name and events, and raises DeviceRemoveComplete when a device file
// (COM<n>) goes away from the ports folder named by PROCAP_PORTS (default: <temp>/procap_ports).
// It is compiled into AxSysInfoLib, whose event multicaster calls its RaiseOn... members.
namespace AxSysInfoLib {
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.IO;
    using System.Linq;
    using System.Windows.Forms;

    [DefaultEvent("DeviceRemoveComplete")]
    public class AxSysInfo : Control, ISupportInitialize {
        private readonly Timer surveillance = new Timer();
        private HashSet<string> ports = LirePorts();

        public AxSysInfo() {
            // Polls the ports folder every 250 ms on the UI thread, where the real control is told
            // of device changes by Windows device notifications, so a removal can be seen here up
            // to one interval late.
            surveillance.Interval = 250;
            surveillance.Tick += (s, e) => Surveiller();
            surveillance.Start();
        }

        /// <summary>The control's saved state: nothing to keep for the stand-in.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxHost.State OcxState { get; set; }

        public static string DossierPorts {
            get { return Environment.GetEnvironmentVariable("PROCAP_PORTS") ?? Path.Combine(Path.GetTempPath(), "procap_ports"); }
        }

        private static HashSet<string> LirePorts() {
            return Directory.Exists(DossierPorts) ? new HashSet<string>(Directory.GetFiles(DossierPorts, "COM*").Select(Path.GetFileName)) : new HashSet<string>();
        }

        private void Surveiller() {
            HashSet<string> presents = LirePorts();
            // Only a file seen at the last poll and now gone raises an event; a new COM file
            // raises no DeviceArrival, unlike the real control, and the other events below are not
            // raised from within this stub.
            foreach (string nom in ports.Where(p => !presents.Contains(p)).ToList()) {
                // 3 is the device type of a port.
                RaiseOnDeviceRemoveComplete(this, new DSysInfoEvents_DeviceRemoveCompleteEvent(3, 0, nom, 0));
            }
            ports = presents;
        }

        protected override void Dispose(bool disposing) {
            if (disposing) surveillance.Dispose();
            base.Dispose(disposing);
        }

        public void BeginInit() { }
        public void EndInit() { }

        public event System.EventHandler ConfigChangeCancelled;
        internal void RaiseOnConfigChangeCancelled(object sender, System.EventArgs e) { if (ConfigChangeCancelled != null) ConfigChangeCancelled(sender, e); }
        public event DSysInfoEvents_ConfigChangedEventHandler ConfigChanged;
        internal void RaiseOnConfigChanged(object sender, DSysInfoEvents_ConfigChangedEvent e) { if (ConfigChanged != null) ConfigChanged(sender, e); }
        public event DSysInfoEvents_DeviceArrivalEventHandler DeviceArrival;
        internal void RaiseOnDeviceArrival(object sender, DSysInfoEvents_DeviceArrivalEvent e) { if (DeviceArrival != null) DeviceArrival(sender, e); }
        public event DSysInfoEvents_DeviceOtherEventEventHandler DeviceOtherEvent;
        internal void RaiseOnDeviceOtherEvent(object sender, DSysInfoEvents_DeviceOtherEventEvent e) { if (DeviceOtherEvent != null) DeviceOtherEvent(sender, e); }
        public event DSysInfoEvents_DeviceQueryRemoveEventHandler DeviceQueryRemove;
        internal void RaiseOnDeviceQueryRemove(object sender, DSysInfoEvents_DeviceQueryRemoveEvent e) { if (DeviceQueryRemove != null) DeviceQueryRemove(sender, e); }
        public event DSysInfoEvents_DeviceQueryRemoveFailedEventHandler DeviceQueryRemoveFailed;
        internal void RaiseOnDeviceQueryRemoveFailed(object sender, DSysInfoEvents_DeviceQueryRemoveFailedEvent e) { if (DeviceQueryRemoveFailed != null) DeviceQueryRemoveFailed(sender, e); }
        public event DSysInfoEvents_DeviceRemoveCompleteEventHandler DeviceRemoveComplete;
        internal void RaiseOnDeviceRemoveComplete(object sender, DSysInfoEvents_DeviceRemoveCompleteEvent e) { if (DeviceRemoveComplete != null) DeviceRemoveComplete(sender, e); }
        public event DSysInfoEvents_DeviceRemovePendingEventHandler DeviceRemovePending;
        internal void RaiseOnDeviceRemovePending(object sender, DSysInfoEvents_DeviceRemovePendingEvent e) { if (DeviceRemovePending != null) DeviceRemovePending(sender, e); }
        public event System.EventHandler DevModeChanged;
        internal void RaiseOnDevModeChanged(object sender, System.EventArgs e) { if (DevModeChanged != null) DevModeChanged(sender, e); }
        public event System.EventHandler DisplayChanged;
        internal void RaiseOnDisplayChanged(object sender, System.EventArgs e) { if (DisplayChanged != null) DisplayChanged(sender, e); }
        public event DSysInfoEvents_PowerQuerySuspendEventHandler PowerQuerySuspend;
        internal void RaiseOnPowerQuerySuspend(object sender, DSysInfoEvents_PowerQuerySuspendEvent e) { if (PowerQuerySuspend != null) PowerQuerySuspend(sender, e); }
        public event System.EventHandler PowerResume;
        internal void RaiseOnPowerResume(object sender, System.EventArgs e) { if (PowerResume != null) PowerResume(sender, e); }
        public event System.EventHandler PowerStatusChanged;
        internal void RaiseOnPowerStatusChanged(object sender, System.EventArgs e) { if (PowerStatusChanged != null) PowerStatusChanged(sender, e); }
        public event System.EventHandler PowerSuspend;
        internal void RaiseOnPowerSuspend(object sender, System.EventArgs e) { if (PowerSuspend != null) PowerSuspend(sender, e); }
        public event DSysInfoEvents_QueryChangeConfigEventHandler QueryChangeConfig;
        internal void RaiseOnQueryChangeConfig(object sender, DSysInfoEvents_QueryChangeConfigEvent e) { if (QueryChangeConfig != null) QueryChangeConfig(sender, e); }
        public event DSysInfoEvents_SettingChangedEventHandler SettingChanged;
        internal void RaiseOnSettingChanged(object sender, DSysInfoEvents_SettingChangedEvent e) { if (SettingChanged != null) SettingChanged(sender, e); }
        public event System.EventHandler SysColorsChanged;
        internal void RaiseOnSysColorsChanged(object sender, System.EventArgs e) { if (SysColorsChanged != null) SysColorsChanged(sender, e); }
        public event System.EventHandler TimeChanged;
        internal void RaiseOnTimeChanged(object sender, System.EventArgs e) { if (TimeChanged != null) TimeChanged(sender, e); }
    }
}
