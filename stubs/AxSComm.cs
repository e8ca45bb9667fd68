// STAND-IN for the SComm serial-port ActiveX control, which cannot be hosted here: there is no
// COM, and Mono's AxHost cannot create its window (AxSCommLib/src keeps the real wrapper for COM
// hosts). This plain control keeps the wrapper's name and the members the program calls, and
// hands the serial work on to the device file of the port: COM<n> in the ports folder named by
// PROCAP_PORTS (default: <temp>/procap_ports). Mono's SerialPort cannot open a pseudo-terminal,
// so the file itself is read (by a thread of its own) and written, in raw mode set by stty.
// Characters are bytes 0-255 (Latin-1). OnComm is raised on the form's thread with CommEvent =
// comEvReceive when characters arrive, and at each tick of its own, while at least RThreshold
// characters wait.
namespace AxSCommLib
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.IO;
    using System.Text;
    using System.Threading;
    using System.Windows.Forms;
    using SCommLib;

    [DefaultEvent("OnComm")]
    public class AxSComm : Control, ISupportInitialize
    {
        private static readonly Encoding latin1 = Encoding.GetEncoding(28591);
        private readonly System.Windows.Forms.Timer scrutation = new System.Windows.Forms.Timer();
        private readonly List<byte> tampon = new List<byte>();
        private FileStream flux, sortie;
        private Thread lecteur;
        private volatile bool fermeture;
        private bool dansOnComm;

        public event EventHandler OnComm;

        public AxSComm()
        {
            scrutation.Interval = 10;
            scrutation.Tick += (s, e) => Scruter();
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxHost.State OcxState { get; set; }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short CommPort { get; set; }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string Settings { get; set; }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short InputLen { get; set; }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short RThreshold { get; set; }

        [Browsable(false)]
        public virtual EVENTTYPES CommEvent { get; private set; }

        /// <summary>The device file of the port, as a program such as avrdude opens it.</summary>
        [Browsable(false)]
        public virtual string CommName
        {
            get { return Path.Combine(Environment.GetEnvironmentVariable("PROCAP_PORTS") ?? Path.Combine(Path.GetTempPath(), "procap_ports"), "COM" + CommPort); }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool PortOpen
        {
            get { return flux != null; }
            set
            {
                if (value == PortOpen) return;
                if (value)
                {
                    string nom = CommName;
                    if (!File.Exists(nom)) throw new IOException("Port COM" + CommPort + " introuvable");
                    // raw, no echo, and a read that gives up after a tenth of a second.
                    Process stty = Process.Start(new ProcessStartInfo("stty", "-F \"" + nom + "\" raw -echo min 0 time 1") { UseShellExecute = false });
                    stty.WaitForExit();
                    flux = new FileStream(nom, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1);
                    sortie = new FileStream(nom, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1);
                    lock (tampon) tampon.Clear();
                    fermeture = false;
                    lecteur = new Thread(Lire) { IsBackground = true };
                    lecteur.Start();
                    scrutation.Start();
                }
                else
                {
                    scrutation.Stop();
                    fermeture = true;
                    lecteur.Join();
                    flux.Dispose();
                    sortie.Dispose();
                    flux = null;
                    lock (tampon) tampon.Clear();
                }
            }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short InBufferCount
        {
            get { lock (tampon) return (short)Math.Min(tampon.Count, short.MaxValue); }
            set { if (value == 0) lock (tampon) tampon.Clear(); }
        }

        /// <summary>Takes InputLen characters (all of them when InputLen is 0) from the buffer.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual object Input
        {
            get
            {
                lock (tampon)
                {
                    int n = InputLen == 0 ? tampon.Count : Math.Min((int)InputLen, tampon.Count);
                    string s = latin1.GetString(tampon.ToArray(), 0, n);
                    tampon.RemoveRange(0, n);
                    return s;
                }
            }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual object Output
        {
            get { return ""; }
            set
            {
                if (flux == null) throw new InvalidOperationException("Port fermé");
                byte[] octets = latin1.GetBytes(Convert.ToString(value));
                sortie.Write(octets, 0, octets.Length);
                sortie.Flush();
            }
        }

        /// <summary>The reading thread: what arrives goes to the buffer, and OnComm is asked for.</summary>
        private void Lire()
        {
            byte[] lu = new byte[4096];
            while (!fermeture)
            {
                int n;
                try { n = flux.Read(lu, 0, lu.Length); }
                catch (IOException) { return; }
                if (n == 0) continue;
                lock (tampon) for (int i = 0; i < n; i++) tampon.Add(lu[i]);
                if (IsHandleCreated) BeginInvoke(new Action(Scruter));
            }
        }

        private void Scruter()
        {
            if (dansOnComm || flux == null) return;
            dansOnComm = true;
            try
            {
                if (RThreshold > 0 && InBufferCount >= RThreshold)
                {
                    CommEvent = EVENTTYPES.comEvReceive;
                    if (OnComm != null) OnComm(this, EventArgs.Empty);
                }
            }
            finally
            {
                dansOnComm = false;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                scrutation.Dispose();
                if (flux != null) PortOpen = false;
            }
            base.Dispose(disposing);
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
