/*
 * Connects .NET event handlers to a COM object's connection point. Each handler added for one of
 * the event kinds gets its own sink helper, which is registered through Advise. The helper is
 * kept, with the cookie Advise returns, in one list shared by every event kind. The first add
 * looks up the connection point through Init, using the container passed to the constructor. The
 * connection point is released when the last helper of any kind is removed or when Dispose runs,
 * and a later add looks it up again. Each add, remove and Dispose holds the instance's monitor for
 * its whole body, so they run one at a time.
 */
namespace SC_MVCAM1Lib
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Threading;

    /// <summary>
    /// Implements the add and remove methods of the _DSC_MVCam1Events_Event interface as seventeen
    /// pairs. The pairs differ only in which delegate field of the sink helper they set or compare,
    /// and all of them share one list and one connection point.
    /// </summary>
    internal sealed class _DSC_MVCam1Events_EventProvider : _DSC_MVCam1Events_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor and never replaced. Init asks it for the connection point
        /// each time that field is null, so it is used again after every release.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// One entry per successful add, across all event kinds, each entry holding its advise
        /// cookie. It is null until Init runs and null again after the connection point is
        /// released. Its count decides, in a remove, whether the connection point is still needed.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Null means no connection is open. Every add tests this and calls Init first; the last
        /// remove and Dispose set it back to null after releasing it.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Looks up the connection point for the event interface and starts a fresh, empty helper
        /// list. Callers hold the monitor and call it only when the connection point is null. If
        /// FindConnectionPoint throws, neither field is assigned, so the next add simply tries
        /// again.
        /// </summary>
        private void Init()
        {
            IConnectionPoint point = null;
            // Interface ID that FindConnectionPoint uses to pick the outgoing event interface,
            // built from sixteen bytes with the Guid byte-array constructor.
            Guid guid = new Guid(new byte[] {
                0xd4, 0x52, 0xa4, 0x41, 12, 0x2d, 0x1c, 0x4a, 0xa3, 0xda, 50, 0x61, 0x39, 0xf7, 0x74, 0xfd
             });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref guid, out point);
            this.m_ConnectionPoint = point;
            // The list is created here rather than in the constructor because the last remove and
            // Dispose set it to null. This line gives the next round of adds an empty list again.
            this.m_aEventSinkHelpers = new ArrayList();
        }
        /// <summary>
        /// Subscribes one Initialized handler by registering a new sink helper. Adding the same
        /// handler twice makes two helpers, two cookies and two list entries, and each needs its
        /// own remove.
        /// </summary>
        public void add_Initialized(_DSC_MVCam1Events_InitializedEventHandler A_1)
        {
            // Locks on the instance itself. Every add, remove and Dispose here takes the same
            // lock, which keeps the list and the connection point consistent with each other.
            Monitor.Enter(this);
            try
            {
                // The first add, or the first add after the last remove or after Dispose, looks up
                // the connection point and creates the list.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                // Advise registers the helper as a sink and returns the cookie for this one
                // registration. If it throws, the helper never reaches the list, the exception
                // leaves the method, and the finally block still releases the lock.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                // The cookie is kept on the helper because Unadvise, in remove and in Dispose,
                // needs it to end exactly this registration.
                helper.m_dwCookie = pdwCookie;
                // Only this one delegate field is set, so the helper belongs to the Initialized
                // event and only remove_Initialized will match it.
                helper.m_InitializedDelegate = A_1;
                // Added only after Advise succeeded, so every list entry stands for a live
                // registration.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Ends the registration of the first helper whose Initialized delegate equals the handler.
        /// With no match, or no list, nothing happens and no exception is raised. Delegate equality
        /// compares target and method, so another delegate instance wrapping the same method on the
        /// same object still matches.
        /// </summary>
        public void remove_Initialized(_DSC_MVCam1Events_InitializedEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                // Null when nothing was added yet or after the connection point was released; then
                // there is nothing to remove.
                if (this.m_aEventSinkHelpers != null)
                {
                    // Taken before any removal, and counts helpers of every event kind, not just
                    // Initialized ones.
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            // Helpers of other event kinds leave this field null and are skipped
                            // by the null test.
                            if ((helper.m_InitializedDelegate != null) && helper.m_InitializedDelegate.Equals(A_1))
                            {
                                // The loop breaks right after RemoveAt, so the later entries
                                // shifting down never makes it skip or misread one.
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                // Unadvise must come before the ReleaseComObject below, since the
                                // connection point cannot be called once released.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: with helpers [A, B, C] and B matching, count is 3, so B
                                // is removed and unadvised and the connection point stays for A
                                // and C. With one helper, count is 1 and the code falls through to
                                // tear the connection down.
                                if (count > 1)
                                {
                                    break;
                                }
                                // Releasing here and nulling both fields puts the provider back in
                                // its starting state, so the next add calls Init again.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Same sequence as add_Initialized, using the CamError delegate field: lock, lazy Init,
        /// new helper, Advise, then store the cookie, the delegate and the list entry.
        /// </summary>
        public void add_CamError(_DSC_MVCam1Events_CamErrorEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                // One registration is made per handler, not per event kind, so two CamError
                // handlers give two cookies from the same connection point.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_CamErrorDelegate = A_1;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Searches the shared list for the first helper whose CamError delegate equals the
        /// handler. Removing a handler that was never added leaves everything unchanged.
        /// </summary>
        public void remove_CamError(_DSC_MVCam1Events_CamErrorEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_CamErrorDelegate != null) && helper.m_CamErrorDelegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // The count covers all event kinds, so removing the last CamError
                                // handler keeps the connection point open while handlers of any
                                // other event remain.
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes a LiveStreamOn handler. If the lookup in Init throws, the finally block
        /// releases the lock and the exception reaches the caller with no helper created.
        /// </summary>
        public void add_LiveStreamOn(_DSC_MVCam1Events_LiveStreamOnEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // A fresh helper per call keeps one delegate per helper, which is what lets a
                // remove pick out a single registration by its cookie.
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_LiveStreamOnDelegate = A_1;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes one LiveStreamOn registration. The do-while is entered only when count is
        /// above zero, so an empty list, which remains after a first Advise that threw, is skipped.
        /// </summary>
        public void remove_LiveStreamOn(_DSC_MVCam1Events_LiveStreamOnEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_LiveStreamOnDelegate != null) && helper.m_LiveStreamOnDelegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // Reached only when the removed helper was the sole entry.
                                // Clearing both fields means a later Dispose finds a null
                                // connection point and does nothing.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes a LiveStreamOff handler with the same steps. The lock is taken on this, so
        /// any other code that locks the provider instance also waits on these calls.
        /// </summary>
        public void add_LiveStreamOff(_DSC_MVCam1Events_LiveStreamOffEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                // The initial 0 is overwritten by the out parameter. The cookie is the only link
                // between this handler and its registration.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_LiveStreamOffDelegate = A_1;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes the first matching LiveStreamOff registration. Later duplicates of the same
        /// handler stay registered until further calls remove them.
        /// </summary>
        public void remove_LiveStreamOff(_DSC_MVCam1Events_LiveStreamOffEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_LiveStreamOffDelegate != null) && helper.m_LiveStreamOffDelegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: with helpers [X for LiveStreamOff, Y for CamOpen] and X
                                // removed, count is 2, X is unadvised and dropped, and the break
                                // keeps the connection point for Y.
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes a CamClosed handler. The handler itself is not checked for null before it is
        /// stored on the helper.
        /// </summary>
        public void add_CamClosed(_DSC_MVCam1Events_CamClosedEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                // Every helper shares the one connection point, whichever event it carries.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_CamClosedDelegate = A_1;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes the first matching CamClosed registration. A null handler matches nothing,
        /// because a helper with a null CamClosed field is skipped before Equals is called.
        /// </summary>
        public void remove_CamClosed(_DSC_MVCam1Events_CamClosedEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_CamClosedDelegate != null) && helper.m_CamClosedDelegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // The release happens inside the lock, so no add can be between
                                // its null check and Advise while the connection point goes away.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes a CamOpen handler. Only the m_CamOpenDelegate field marks what the helper is
        /// for, and remove_CamOpen matches on nothing else.
        /// </summary>
        public void add_CamOpen(_DSC_MVCam1Events_CamOpenEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_CamOpenDelegate = A_1;
                // The list keeps the helper referenced for as long as it is registered. Remove and
                // Dispose reach its cookie only through this entry.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes one CamOpen registration. The loop checks at most count entries and stops
        /// at the first match.
        /// </summary>
        public void remove_CamOpen(_DSC_MVCam1Events_CamOpenEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_CamOpenDelegate != null) && helper.m_CamOpenDelegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                // After Unadvise the cookie is no longer used; the helper is
                                // already out of the list, so its cookie cannot be unadvised a
                                // second time by Dispose.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes a MouseDown handler through the same lazy-connect, advise and record steps.
        /// </summary>
        public void add_MouseDown(_DSC_MVCam1Events_MouseDownEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                // Each add issues its own Advise on the shared connection point. Ten handlers of
                // any kinds mean ten registrations and ten list entries.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_MouseDownDelegate = A_1;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes the first MouseDown registration whose delegate equals the handler. When
        /// the handler is the only entry left in the list, the connection point is released as
        /// well.
        /// </summary>
        public void remove_MouseDown(_DSC_MVCam1Events_MouseDownEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_MouseDownDelegate != null) && helper.m_MouseDownDelegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: one MouseDown helper only, so count is 1. The helper is
                                // removed and unadvised, the test fails, and the code goes on to
                                // release the connection point.
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes a MouseUp handler. Because the lock is held across Init, two threads adding
        /// at once cannot both see a null connection point and look it up twice.
        /// </summary>
        public void add_MouseUp(_DSC_MVCam1Events_MouseUpEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                // Advise is called only after Init, so the connection point is never null here
                // unless the lookup itself returned null.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_MouseUpDelegate = A_1;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes one MouseUp registration. Removing the same handler again after its last
        /// registration finds no match and does nothing.
        /// </summary>
        public void remove_MouseUp(_DSC_MVCam1Events_MouseUpEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_MouseUpDelegate != null) && helper.m_MouseUpDelegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // ReleaseComObject is called once per lookup, since each Init
                                // obtains the connection point once and only this path or Dispose
                                // releases it.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes a NotifyImageReady handler with the shared steps. The helper is the object
        /// passed to Advise, so it is what the connection point calls back through.
        /// </summary>
        public void add_NotifyImageReady(_DSC_MVCam1Events_NotifyImageReadyEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_NotifyImageReadyDelegate = A_1;
                // Only a registration that succeeded is recorded, so Dispose never unadvises a
                // cookie that was never issued.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes the first NotifyImageReady registration matching the handler, by equality
        /// of the stored delegate rather than by reference to the helper.
        /// </summary>
        public void remove_NotifyImageReady(_DSC_MVCam1Events_NotifyImageReadyEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_NotifyImageReadyDelegate != null) && helper.m_NotifyImageReadyDelegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Cleanup is decided by the total number of entries before
                                // removal, so a single leftover helper of another kind keeps the
                                // connection point open.
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes a DblClick handler. Any exception from Init or Advise leaves the list exactly
        /// as it was before the call.
        /// </summary>
        public void add_DblClick(_DSC_MVCam1Events_DblClickEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                // Each call to Advise registers one new sink, separate from any earlier helpers.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_DblClickDelegate = A_1;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes one DblClick registration. Only that registration is ended; the other
        /// helpers in the list keep theirs.
        /// </summary>
        public void remove_DblClick(_DSC_MVCam1Events_DblClickEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_DblClickDelegate != null) && helper.m_DblClickDelegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                // Setting the field to null is what makes the next add call Init,
                                // since that null test is the only signal that a lookup is needed.
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes a ConnectionStatusChanged handler through the same lock, lazy Init, Advise
        /// and record sequence.
        /// </summary>
        public void add_ConnectionStatusChanged(_DSC_MVCam1Events_ConnectionStatusChangedEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // The delegate is stored after Advise has returned the cookie, and the list entry
                // is added last.
                helper.m_ConnectionStatusChangedDelegate = A_1;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes the first ConnectionStatusChanged registration matching the handler.
        /// Helpers for other events in the list are passed over by the null test on this field.
        /// </summary>
        public void remove_ConnectionStatusChanged(_DSC_MVCam1Events_ConnectionStatusChangedEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_ConnectionStatusChangedDelegate != null) && helper.m_ConnectionStatusChangedDelegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Other helpers in the list still rely on the connection point, so
                                // it is kept whenever more than one entry existed before this
                                // removal.
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes a ReRegisterUserLicence handler with the same steps as every other add here.
        /// </summary>
        public void add_ReRegisterUserLicence(_DSC_MVCam1Events_ReRegisterUserLicenceEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                // If the connection point fails to register the sink, the exception propagates and
                // nothing of this call remains in the list.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ReRegisterUserLicenceDelegate = A_1;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes the first ReRegisterUserLicence registration whose delegate equals the
        /// handler. Without a match the list and the connection point are left untouched.
        /// </summary>
        public void remove_ReRegisterUserLicence(_DSC_MVCam1Events_ReRegisterUserLicenceEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_ReRegisterUserLicenceDelegate != null) && helper.m_ReRegisterUserLicenceDelegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // The release uses the same connection point that every remaining
                                // cookie was issued by, so it happens only once the list is empty.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes a NewObjectDetected handler. The call needs no earlier setup, since the
        /// lookup is done on demand.
        /// </summary>
        public void add_NewObjectDetected(_DSC_MVCam1Events_NewObjectDetectedEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                // The cookie identifies this registration on this connection point only. After a
                // release and a new Init, new cookies come from the newly found one.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_NewObjectDetectedDelegate = A_1;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes one NewObjectDetected registration. The search runs under the same lock as
        /// the adds, so the list cannot change while the loop walks it.
        /// </summary>
        public void remove_NewObjectDetected(_DSC_MVCam1Events_NewObjectDetectedEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_NewObjectDetectedDelegate != null) && helper.m_NewObjectDetectedDelegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // Example: after the last helper is removed the fields are null. A
                                // following add_NewObjectDetected calls Init, gets a fresh list,
                                // and advises again.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes a NotifyImageReadyOnMemory handler, keeping it separate from the
        /// NotifyImageReady and NotifyImageReadyOnMemory2 fields on the helper.
        /// </summary>
        public void add_NotifyImageReadyOnMemory(_DSC_MVCam1Events_NotifyImageReadyOnMemoryEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_NotifyImageReadyOnMemoryDelegate = A_1;
                // The entry joins the one list that Dispose later walks to unadvise every
                // remaining registration.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes the first NotifyImageReadyOnMemory registration matching the handler. A
        /// handler added only for NotifyImageReady is not found here, because each event has its
        /// own field.
        /// </summary>
        public void remove_NotifyImageReadyOnMemory(_DSC_MVCam1Events_NotifyImageReadyOnMemoryEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_NotifyImageReadyOnMemoryDelegate != null) && helper.m_NotifyImageReadyOnMemoryDelegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // Release and reset happen only on this branch; with other entries
                                // left, the earlier break leaves the connection point alive.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes a SinglePageReady handler using the shared helper list and the lazily found
        /// connection point.
        /// </summary>
        public void add_SinglePageReady(_DSC_MVCam1Events_SinglePageReadyEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                // Advise runs while the lock is held, so its call to the COM object completes
                // before any other add, remove or Dispose can begin.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_SinglePageReadyDelegate = A_1;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes one SinglePageReady registration. The matching entry is dropped from the
        /// list before it is unadvised, and the loop then stops.
        /// </summary>
        public void remove_SinglePageReady(_DSC_MVCam1Events_SinglePageReadyEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_SinglePageReadyDelegate != null) && helper.m_SinglePageReadyDelegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // After this the list field is null, so a further remove of any
                                // kind is skipped at the null test until an add calls Init.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes a CaptureProgress handler with the same sequence of lock, lazy Init, Advise
        /// and record.
        /// </summary>
        public void add_CaptureProgress(_DSC_MVCam1Events_CaptureProgressEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // Only the CaptureProgress field is set, so remove_CaptureProgress is the only
                // remove that can end this registration.
                helper.m_CaptureProgressDelegate = A_1;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes the first CaptureProgress registration whose delegate equals the handler.
        /// Each call ends at most one registration.
        /// </summary>
        public void remove_CaptureProgress(_DSC_MVCam1Events_CaptureProgressEventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_CaptureProgressDelegate != null) && helper.m_CaptureProgressDelegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // The connection point is released only when this removal empties
                                // a list that held one entry.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes a NotifyImageReadyOnMemory2 handler. This is the last of the seventeen add
        /// methods, and its steps match the others.
        /// </summary>
        public void add_NotifyImageReadyOnMemory2(_DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DSC_MVCam1Events_SinkHelper helper = new _DSC_MVCam1Events_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // This field is separate from the NotifyImageReadyOnMemory field, so handlers for
                // the two events are matched and removed independently.
                helper.m_NotifyImageReadyOnMemory2Delegate = A_1;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes the first NotifyImageReadyOnMemory2 registration matching the handler. With
        /// no list, an empty list or no match, the method returns without changes.
        /// </summary>
        public void remove_NotifyImageReadyOnMemory2(_DSC_MVCam1Events_NotifyImageReadyOnMemory2EventHandler A_1)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DSC_MVCam1Events_SinkHelper helper = (_DSC_MVCam1Events_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_NotifyImageReadyOnMemory2Delegate != null) && helper.m_NotifyImageReadyOnMemory2Delegate.Equals(A_1))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // As in every other remove, clearing both fields here is what lets
                                // a later add connect again from scratch.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        } while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Stores the source object as its connection point container without connecting; nothing
        /// is looked up until the first add. The cast throws InvalidCastException if the object
        /// does not implement IConnectionPointContainer. A null argument passes the cast and fails
        /// only when Init calls FindConnectionPoint.
        /// </summary>
        public _DSC_MVCam1Events_EventProvider(object A_1)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer)A_1;
        }

        /// <summary>
        /// Ends every connection that the add methods made and still stand, releases the connection
        /// point as the last remove does, and suppresses finalization.
        /// </summary>
        public void Dispose()
        {
            Monitor.Enter(this);
            try
            {
                // With no connection point held, no lookup has succeeded since the last release,
                // so the body is skipped. A second Dispose therefore does nothing.
                if (this.m_ConnectionPoint != null)
                {
                    // Every helper, of every event kind, is unadvised with its own cookie before
                    // the shared connection point is released. The list is only read here, so the
                    // foreach is not disturbed.
                    foreach (_DSC_MVCam1Events_SinkHelper helper in this.m_aEventSinkHelpers)
                    {
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    // The provider is back in its initial state, so an add after Dispose calls
                    // Init and connects again through the same container.
                    this.m_aEventSinkHelpers = null;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            // Runs outside the lock and on every path, including when no connection point was
            // held.
            GC.SuppressFinalize(this);
        }
    }
}
