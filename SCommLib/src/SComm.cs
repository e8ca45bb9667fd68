namespace SCommLib
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The coclass interface: the control's methods and its OnComm event under one name.
    /// </summary>
    [ComImport()]
    [Guid("D1465126-2607-4BF5-975F-A1C82D132018")]
    [CoClass(typeof(SCommClass))]
    public interface SComm : _SComm, __SComm_Event
    {
    }

    /// <summary>
    /// The managed face of the __SComm source interface, wired through __SComm_EventProvider.
    /// </summary>
    [ComVisible(false)]
    [ComEventInterface(typeof(__SComm), typeof(__SComm_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __SComm_Event
    {
        event __SComm_OnCommEventHandler OnComm;
    }

    internal sealed partial class __SComm_EventProvider
    {
        event __SComm_OnCommEventHandler __SComm_Event.OnComm
        {
            add { this.add_OnComm(value); }
            remove { this.remove_OnComm(value); }
        }

        /// <summary>
        /// Called by Dispose: withdraws every sink still advised and releases the connection
        /// point.
        /// </summary>
        public void Finalize()
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                {
                    return;
                }
                foreach (__SComm_SinkHelper sinkHelper in m_aEventSinkHelpers)
                {
                    m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                }
                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                m_ConnectionPoint = null;
                m_aEventSinkHelpers = null;
            }
        }
    }
}
