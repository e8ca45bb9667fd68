/*
 * Exposes a set of .NET events that all share one COM connection point. Each subscription advises
 * its own sink helper with the source, and each unsubscription revokes that helper. The
 * constructor keeps the source container. The first add on any event calls Init, which looks up
 * the connection point for a fixed interface identifier and starts an empty helper list. Every add
 * and remove locks the instance and works on those two shared fields. Removing the last remaining
 * helper releases the connection point and clears both fields, so a later add runs Init again.
 * Dispose calls Cleanup and then suppresses finalization.
 */
namespace SysInfoLib
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    internal sealed partial class DSysInfoEvents_EventProvider : DSysInfoEvents_Event, IDisposable
    {
        /// <summary>
        /// Source object cast from the constructor argument; Init reads it to look up the
        /// connection point.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Sink helpers currently advised, in add order, one per subscription across all events of
        /// this class. It is null before the first add and null again after the last helper is
        /// removed.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Connection point shared by every event. It is null until the first add and again after
        /// the last remove, and the add accessors test it to decide whether Init must run.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the connection point for the interface named by riid and replaces the helper
        /// list with a new empty one. The add accessors call it while holding the lock, and only
        /// when the connection point is null.
        /// </summary>
        private void Init()
        {
            IConnectionPoint ppCP = null;
            // Guid(byte[]) throws ArgumentException unless the array holds exactly 16 bytes, which
            // this one does.
            Guid riid = new Guid(new byte[] { 0x4d, 0x47, 0xba, 0x6f, 0xac, 0x43, 0xce, 0x11, 0x9a, 14, 0, 0xaa, 0, 0x62, 0xbb, 0x4c });
            // FindConnectionPoint on the ComTypes interface reports a failing HRESULT as an
            // exception. If the source has no such connection point, the add that called Init
            // throws and no helper is created.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out ppCP);
            this.m_ConnectionPoint = ppCP;
            // The list is replaced rather than cleared, so any earlier list object is dropped.
            this.m_aEventSinkHelpers = new ArrayList();
        }

        public event DSysInfoEvents_ConfigChangeCancelledEventHandler ConfigChangeCancelled
        {
            add
            {
                // Locking the instance serialises all add and remove accessors of this class,
                // which share the connection point and the helper list.
                lock (this)
                {
                    // A null connection point means no helper is advised yet: either this is the
                    // first subscription or the last one was removed. Init therefore sets up the
                    // connection point and list first.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    // Each subscription gets its own helper and its own Advise call, even when the
                    // same delegate is added again. One delegate added twice therefore holds two
                    // cookies.
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Advise runs before the helper is stored. If it throws, nothing is added to
                    // the list and the connection point set up by Init stays in place.
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    // The cookie is what remove hands to Unadvise to revoke this one connection,
                    // so it is kept on the helper.
                    helper1.m_dwCookie = pdwCookie;
                    // Only this event's field is set here. The remove accessors of other events
                    // skip this helper as long as their own fields on it are null.
                    helper1.m_ConfigChangeCancelledDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    // A null list means nothing is subscribed, either because no add has run or
                    // because the last helper was removed. Removing is then a no-op.
                    if (this.m_aEventSinkHelpers != null)
                    {
                        // count is read before RemoveAt, so it includes the matched helper. The
                        // break right after the removal keeps the loop from running on with that
                        // stale bound.
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Delegate Equals compares target and method, and for multicast
                            // delegates the invocation lists. A freshly built delegate for the
                            // same handler therefore still matches. The first match in add order
                            // is removed; with no match, everything is left unchanged.
                            if ((helper1.m_ConfigChangeCancelledDelegate != null) && helper1.m_ConfigChangeCancelledDelegate.Equals(value))
                            {
                                // The helper leaves the list before Unadvise runs. If Unadvise
                                // throws, the exception propagates out of remove and the helper is
                                // already gone from the list.
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                // count <= 1 means the list held only this helper, counted across
                                // all events, so the list is now empty. Example: with two
                                // subscriptions count is 2 and the connection point is kept;
                                // removing the remaining one sees count 1 and releases it.
                                if (count <= 1)
                                {
                                    // Releases this wrapper's reference on the COM connection
                                    // point. Both fields are then nulled, so the next add sees a
                                    // null connection point and calls Init again.
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_ConfigChangedEventHandler ConfigChanged
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    // The same delegate added twice here makes two helpers with two cookies. A
                    // single removal drops only the first of them, so the second stays advised.
                    helper1.m_ConfigChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Only helpers whose ConfigChanged field is set are candidates.
                            // Helpers created by other events' add accessors fail the null check
                            // and are passed over.
                            if ((helper1.m_ConfigChangedDelegate != null) && helper1.m_ConfigChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                // The last-helper test counts the whole shared list, not just
                                // ConfigChanged subscribers. With one ConfigChanged and one
                                // DeviceArrival helper, removing the ConfigChanged one sees count
                                // 2 and leaves the connection point open.
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_DeviceArrivalEventHandler DeviceArrival
        {
            add
            {
                lock (this)
                {
                    // Init runs here only when the connection point is null. A later add reuses
                    // the connection point and list opened by earlier subscriptions to any event.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Each Advise hands the source a separate sink object, so the source holds one
                    // connection per subscription rather than one per event.
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    helper1.m_DeviceArrivalDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // The search stops at the first helper whose DeviceArrival field
                            // equals value. Later duplicates stay in the list and stay advised.
                            if ((helper1.m_DeviceArrivalDelegate != null) && helper1.m_DeviceArrivalDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_DeviceOtherEventEventHandler DeviceOtherEvent
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    // If Advise throws, the new helper is discarded. When Init ran just before,
                    // the connection point and an empty list remain set, so the next add skips
                    // Init and a remove finds nothing to match.
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    helper1.m_DeviceOtherEventDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // A null value never matches: the field must be non-null, and Equals
                            // against null returns false.
                            if ((helper1.m_DeviceOtherEventDelegate != null) && helper1.m_DeviceOtherEventDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_DeviceQueryRemoveEventHandler DeviceQueryRemove
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    helper1.m_DeviceQueryRemoveDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Matching is by delegate rather than by helper. Unsubscribing with a
                            // different delegate instance that wraps the same method on the same
                            // target still finds the helper.
                            if ((helper1.m_DeviceQueryRemoveDelegate != null) && helper1.m_DeviceQueryRemoveDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                // The cookie recorded at add time identifies this connection to
                                // the source. Unadvise is called while the lock is still held.
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                // Example: three subscriptions give count 3. The matched one is
                                // removed, two remain, and the connection point stays open for
                                // them.
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_DeviceQueryRemoveFailedEventHandler DeviceQueryRemoveFailed
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    // value may be null here; the helper is still advised and listed. Every remove
                    // accessor skips helpers whose field is null, so none of them will match this
                    // helper.
                    helper1.m_DeviceQueryRemoveFailedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Index i walks the list in add order, so among equal delegates the
                            // oldest subscription is revoked first.
                            if ((helper1.m_DeviceQueryRemoveFailedDelegate != null) && helper1.m_DeviceQueryRemoveFailedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_DeviceRemoveCompleteEventHandler DeviceRemoveComplete
        {
            add
            {
                // The lock covers Init, Advise and the list update together. Two threads adding at
                // once therefore cannot both see a null connection point and both run Init.
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    helper1.m_DeviceRemoveCompleteDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper1.m_DeviceRemoveCompleteDelegate != null) && helper1.m_DeviceRemoveCompleteDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                // Unadvise gets the cookie of the helper just taken out of the
                                // list. The source drops that one connection while the other
                                // helpers stay advised.
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_DeviceRemovePendingEventHandler DeviceRemovePending
        {
            add
            {
                lock (this)
                {
                    // After the last subscription on any event is removed, the connection point is
                    // null again. This add then looks it up afresh through Init instead of reusing
                    // the released one.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    helper1.m_DeviceRemovePendingDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper1.m_DeviceRemovePendingDelegate != null) && helper1.m_DeviceRemovePendingDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                // Only a removal that found a match reaches this test. A remove
                                // call with an unknown delegate never releases the connection
                                // point, even when the list has one entry.
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_DevModeChangedEventHandler DevModeChanged
        {
            add
            {
                // The lock object is this provider instance, so any other code that locks the same
                // instance also waits on, and blocks, these accessors.
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    helper1.m_DevModeChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // A handler also subscribed to another event lives in a separate
                            // helper under that event's field. Removing it here leaves the other
                            // subscription in place.
                            if ((helper1.m_DevModeChangedDelegate != null) && helper1.m_DevModeChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_DisplayChangedEventHandler DisplayChanged
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Advise receives the helper before its cookie and delegate are stored; both
                    // are filled in while the lock is still held.
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    helper1.m_DisplayChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper1.m_DisplayChangedDelegate != null) && helper1.m_DisplayChangedDelegate.Equals(value))
                            {
                                // RemoveAt shifts later helpers down by one. The loop breaks
                                // immediately afterwards, so no index is reused on the shifted
                                // list.
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_PowerQuerySuspendEventHandler PowerQuerySuspend
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    // This is the field that PowerQuerySuspend's remove accessor compares against,
                    // and it is the only delegate this accessor sets on the helper.
                    helper1.m_PowerQuerySuspendDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    // Removing before any add, or after everything was removed, finds a null list
                    // and returns without touching the connection point.
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper1.m_PowerQuerySuspendDelegate != null) && helper1.m_PowerQuerySuspendDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_PowerResumeEventHandler PowerResume
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Every add costs one Advise call to the source and one list entry.
                    // Subscriptions share nothing but the connection point.
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    helper1.m_PowerResumeDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper1.m_PowerResumeDelegate != null) && helper1.m_PowerResumeDelegate.Equals(value))
                            {
                                // The removal takes this helper out of both places that track it:
                                // the list, and the source's connection via Unadvise just below.
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_PowerStatusChangedEventHandler PowerStatusChanged
        {
            add
            {
                lock (this)
                {
                    // Testing only the connection point is enough because Init and the
                    // last-removal branch set and clear it together with the list.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    helper1.m_PowerStatusChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // A multicast delegate matches only a delegate with the same
                            // invocation list in the same order. Removing a combined handler
                            // therefore needs the same combination.
                            if ((helper1.m_PowerStatusChangedDelegate != null) && helper1.m_PowerStatusChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_PowerSuspendEventHandler PowerSuspend
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    // The list holds the helper and the helper holds the handler, so the handler's
                    // target stays reachable while this provider is reachable and the subscription
                    // is still in place.
                    helper1.m_PowerSuspendDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper1.m_PowerSuspendDelegate != null) && helper1.m_PowerSuspendDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                if (count <= 1)
                                {
                                    // Release happens under the lock, so a concurrent add waits,
                                    // then sees the null connection point and runs Init.
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_QueryChangeConfigEventHandler QueryChangeConfig
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    helper1.m_QueryChangeConfigDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper1.m_QueryChangeConfigDelegate != null) && helper1.m_QueryChangeConfigDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                // Example: one QueryChangeConfig and one TimeChanged subscription.
                                // Removing TimeChanged first sees count 2 and keeps the connection
                                // point; removing QueryChangeConfig next sees count 1 and releases
                                // it.
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_SettingChangedEventHandler SettingChanged
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    helper1.m_SettingChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            // The cast relies on every list entry being a sink helper; each add
                            // accessor puts exactly one such helper into the list.
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper1.m_SettingChangedDelegate != null) && helper1.m_SettingChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_SysColorsChangedEventHandler SysColorsChanged
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    // A fresh helper per add means that handlers for this event and for other
                    // events never share a helper or a cookie.
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    helper1.m_SysColorsChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper1.m_SysColorsChangedDelegate != null) && helper1.m_SysColorsChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                // count is the list size before removal, across all events. Only
                                // when it was 1 does this removal leave the list empty.
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event DSysInfoEvents_TimeChangedEventHandler TimeChanged
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    DSysInfoEvents_SinkHelper helper1 = new DSysInfoEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
                    helper1.m_dwCookie = pdwCookie;
                    helper1.m_TimeChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper1);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            DSysInfoEvents_SinkHelper helper1 = (DSysInfoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Matches only helpers created by the TimeChanged add accessor with an
                            // equal delegate. With no match the loop ends and nothing is
                            // unadvised.
                            if ((helper1.m_TimeChangedDelegate != null) && helper1.m_TimeChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                                if (count <= 1)
                                {
                                    // After the release both fields are null. A further remove on
                                    // any event is then a no-op, and a further add on any event
                                    // starts over with Init.
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Keeps the source for later lookups. The cast throws InvalidCastException if the argument
        /// does not implement IConnectionPointContainer, while a null argument is stored as null
        /// and only fails when Init first uses it. No connection point is requested until the first
        /// add.
        /// </summary>
        public DSysInfoEvents_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer) container;
        }

        /// <summary>
        /// Calls Cleanup and then GC.SuppressFinalize, so the runtime will not run a finalizer for
        /// this instance afterwards.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
