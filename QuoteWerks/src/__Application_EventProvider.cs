/*
 * Bridges a COM connection point to .NET-style add and remove accessors for a set of application
 * events. Each add call locks the instance and fetches the one shared IConnectionPoint through
 * Init if none is cached. It then wraps the handler in a new __Application_SinkHelper, advises
 * that sink and stores it with its cookie in a shared list. Each remove call looks through that
 * list for the first sink whose field for that event equals the handler, unadvises it by cookie,
 * and releases the connection point when that sink was the last one, so a later add fetches it
 * again.
 */
using System;
using System.Threading;
using System.Reflection;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;
using System.Runtime.InteropServices;

namespace QuoteWerks
{
    [ComVisible(false)]
    internal sealed partial class __Application_EventProvider :
        global::QuoteWerks.__Application_Event, IDisposable
    {
        #region Private Fields

        /// <summary>
        /// Set only by the constructor from the caller's object. Init reads it each time the
        /// connection point has to be fetched again, so it must stay usable for as long as handlers
        /// can be added.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink per successful add, across every event kind, in add order. Init creates
        /// it together with m_ConnectionPoint, and it is set back to null with it when the last
        /// sink is removed. A null list therefore means this provider has no sink registered.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Shared by every sink of every event kind. It is null until the first add and null again
        /// after the last removal. Add methods test this field to decide whether to run Init, while
        /// remove methods test the list instead.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        #endregion

        #region Private Methods

        /// <summary>
        /// Fetches the connection point and starts an empty sink list. Callers hold the lock and
        /// call this only while m_ConnectionPoint is null, and at that point the list is null as
        /// well.
        /// </summary>
        private void Init()
        {
            IConnectionPoint pConnectionPoint = null;
            // The interface ID is built from 16 raw bytes in the Guid(byte[]) layout and passed by
            // ref to FindConnectionPoint. The container uses it to pick which of its connection
            // points to return.
            Guid guid = new Guid(new byte[]
            {
                0xb8,
                0x57,
                0x52,
                0x27,
                0x43,
                0x7c,
                0xd9,
                0x11,
                0x86,
                0x2d,
                0x00,
                0x02,
                0xb3,
                0x87,
                0xf5,
                0xbc
            });
            // With the ComTypes declaration, a failing HRESULT surfaces as an exception. It then
            // propagates out of the calling add method, and the two assignments below are skipped.
            // Both fields keep their null values, so the next add simply tries again.
            m_ConnectionPointContainer.FindConnectionPoint(ref guid, out pConnectionPoint);
            m_ConnectionPoint = pConnectionPoint;
            // A fresh list on every Init, so no sink from an earlier cycle survives a release. It
            // is assigned last, so the list only comes into being once a connection point exists.
            m_aEventSinkHelpers = new ArrayList();
        }

        #endregion

        #region Public Methods

        #region __Application_BeforeSaveDocument

        /// <summary>
        /// Registers a handler by giving it its own sink and its own connection rather than
        /// combining handlers on one sink. Adding the same handler twice creates two sinks and two
        /// advises, and each remove call takes away only one of them.
        /// </summary>
        public void add_BeforeSaveDocument(
            global::QuoteWerks.__Application_BeforeSaveDocumentEventHandler handler)
        {
            try
            {
                // Locks on the instance so Init, Advise and the list update happen as one step
                // relative to every other add or remove on this provider. The finally block
                // releases the lock even when Init or Advise throws.
                Monitor.Enter(this);
                // True on the first add, or on the first add after the last handler of any kind
                // was removed and the connection point released.
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                // One sink per handler. Only the delegate field for this event kind is filled and
                // the other fields stay null, which is what lets remove methods tell sinks apart
                // in the shared list.
                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                // Hands the sink to the COM source and gets back the cookie that Unadvise later
                // needs. If Advise throws, the sink is never put in the list, so no remove call
                // can find it.
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                // Keeping the cookie on the sink itself lets remove unadvise the right connection
                // without a separate lookup table.
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_BeforeSaveDocumentDelegate = handler;
                // The sink is added only after a successful Advise, so each list entry carries the
                // cookie returned for it.
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Detaches one registration of the handler. Matching uses Delegate.Equals, so a newly
        /// built delegate with the same target and method matches the stored one. If the handler
        /// was never added, or the list is null, nothing happens. A sink stored with a null handler
        /// is never matched, because the null check fails first.
        /// </summary>
        public void remove_BeforeSaveDocument(
            global::QuoteWerks.__Application_BeforeSaveDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                // The list is null before any add and after the last removal, and there is nothing
                // to unadvise in either state.
                if (m_aEventSinkHelpers != null)
                {
                    // The count is read before the loop. It stays valid for indexing because the
                    // loop leaves immediately after its one RemoveAt.
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        // Sinks added for other event kinds have a null BeforeSaveDocument field,
                        // so only sinks added through add_BeforeSaveDocument can match here.
                        if (sinkHelper.m_BeforeSaveDocumentDelegate != null &&
                            sinkHelper.m_BeforeSaveDocumentDelegate.Equals(handler))
                        {
                            // The sink leaves the list before Unadvise runs. If Unadvise throws,
                            // the sink is already gone from the list and the connection point is
                            // not released.
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            // count is the size before RemoveAt, so 1 means the list is now empty.
                            // Example: one BeforeSaveDocument and one BeforePrint handler give
                            // count 2, so removing either keeps the connection point. Removing the
                            // remaining one then sees count 1 and releases it.
                            if (count == 1)
                            {
                                // Drops the wrapper's reference to the connection point. Nulling
                                // both fields afterwards returns the provider to its state before
                                // Init, so the next add calls Init again.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // Stops at the first match, so a handler added twice needs two remove
                            // calls to disconnect fully.
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_AfterSaveDocument

        /// <summary>
        /// Follows the same steps as add_BeforeSaveDocument but stores the handler in the
        /// AfterSaveDocument field. It shares the list and connection point with every other kind,
        /// so it may reuse a connection point that another add method fetched.
        /// </summary>
        public void add_AfterSaveDocument(
            global::QuoteWerks.__Application_AfterSaveDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_AfterSaveDocumentDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Finds the first sink whose AfterSaveDocument delegate equals the handler. The removal
        /// empties the list only if that sink was the last of any kind, because count covers the
        /// sinks of every event.
        /// </summary>
        public void remove_AfterSaveDocument(
            global::QuoteWerks.__Application_AfterSaveDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_AfterSaveDocumentDelegate != null &&
                            sinkHelper.m_AfterSaveDocumentDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            // This branch is reached only when no handler of any other event kind
                            // is still in the list.
                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_BeforePrint

        /// <summary>
        /// Each call advises a separate sink. Three BeforePrint handlers therefore mean three
        /// connections on the one connection point, each with its own cookie.
        /// </summary>
        public void add_BeforePrint(
            global::QuoteWerks.__Application_BeforePrintEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                // m_ConnectionPoint is non-null here: either it was already set, or Init just
                // assigned it, since Init would have thrown otherwise.
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_BeforePrintDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Scans the shared list in add order. When the same handler was added twice, the earlier
        /// of its two sinks is unadvised first.
        /// </summary>
        public void remove_BeforePrint(
            global::QuoteWerks.__Application_BeforePrintEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_BeforePrintDelegate != null &&
                            sinkHelper.m_BeforePrintDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            // The cookie saved by the add call identifies exactly this sink's
                            // connection and no other.
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_BeforePrintDocument

        /// <summary>
        /// The handler lands in the BeforePrintDocument field, which is separate from the
        /// BeforePrint field, so handlers of these two kinds never match each other's remove.
        /// </summary>
        public void add_BeforePrintDocument(
            global::QuoteWerks.__Application_BeforePrintDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_BeforePrintDocumentDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// A handler registered through add_BeforePrint is not found here, because only the
        /// BeforePrintDocument field is compared.
        /// </summary>
        public void remove_BeforePrintDocument(
            global::QuoteWerks.__Application_BeforePrintDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_BeforePrintDocumentDelegate != null &&
                            sinkHelper.m_BeforePrintDocumentDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            // After this release the container field is still set, which is what
                            // lets a later add run Init again.
                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_BeforePreviewAction

        /// <summary>
        /// Initialization is lazy, so constructing the provider makes no call on the container. The
        /// first add of any kind is what triggers FindConnectionPoint.
        /// </summary>
        public void add_BeforePreviewAction(
            global::QuoteWerks.__Application_BeforePreviewActionEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_BeforePreviewActionDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removal is keyed on delegate equality, not on the cookie, so callers must pass the
        /// handler they added or an equal delegate.
        /// </summary>
        public void remove_BeforePreviewAction(
            global::QuoteWerks.__Application_BeforePreviewActionEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_BeforePreviewActionDelegate != null &&
                            sinkHelper.m_BeforePreviewActionDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_AfterOpenDocument

        /// <summary>
        /// Runs lock, lazy Init, Advise, then records the cookie and handler. The lock covers the
        /// whole sequence, so two concurrent first adds cannot both run Init.
        /// </summary>
        public void add_AfterOpenDocument(
            global::QuoteWerks.__Application_AfterOpenDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_AfterOpenDocumentDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// When several handlers are registered, only the matching sink is unadvised and the rest
        /// stay connected.
        /// </summary>
        public void remove_AfterOpenDocument(
            global::QuoteWerks.__Application_AfterOpenDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_AfterOpenDocumentDelegate != null &&
                            sinkHelper.m_AfterOpenDocumentDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_BeforeConvertDocument

        /// <summary>
        /// Shares the Init path with every add method. If FindConnectionPoint throws during the
        /// first add, that exception reaches this caller and no handler is stored.
        /// </summary>
        public void add_BeforeConvertDocument(
            global::QuoteWerks.__Application_BeforeConvertDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_BeforeConvertDocumentDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Entries after the removed one shift down by one index, and the remaining sinks keep
        /// their order.
        /// </summary>
        public void remove_BeforeConvertDocument(
            global::QuoteWerks.__Application_BeforeConvertDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_BeforeConvertDocumentDelegate != null &&
                            sinkHelper.m_BeforeConvertDocumentDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_AfterConvertDocument

        /// <summary>
        /// A null handler is stored as is and advised like any other. The matching remove never
        /// finds that sink, because it skips null fields.
        /// </summary>
        public void add_AfterConvertDocument(
            global::QuoteWerks.__Application_AfterConvertDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_AfterConvertDocumentDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Passing a handler that was never added does nothing: the loop ends without a match, and
        /// the list and connection point stay as they were.
        /// </summary>
        public void remove_AfterConvertDocument(
            global::QuoteWerks.__Application_AfterConvertDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_AfterConvertDocumentDelegate != null &&
                            sinkHelper.m_AfterConvertDocumentDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_AfterNewDocument

        /// <summary>
        /// The cookie and handler are written under the lock after Advise returns. Remove methods
        /// take the same lock, so they never see a list entry without its cookie.
        /// </summary>
        public void add_AfterNewDocument(
            global::QuoteWerks.__Application_AfterNewDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_AfterNewDocumentDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The lock is held across Unadvise and ReleaseComObject, so no add can run Init between
        /// the release and the nulling of the fields.
        /// </summary>
        public void remove_AfterNewDocument(
            global::QuoteWerks.__Application_AfterNewDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_AfterNewDocumentDelegate != null &&
                            sinkHelper.m_AfterNewDocumentDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_BeforeRenameDocument

        /// <summary>
        /// Adding after a full release starts a new cycle: Init finds the connection point again
        /// and creates an empty list for this first sink.
        /// </summary>
        public void add_BeforeRenameDocument(
            global::QuoteWerks.__Application_BeforeRenameDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_BeforeRenameDocumentDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Compares only the BeforeRenameDocument field. AfterRenameDocument handlers are a
        /// separate kind and are left alone.
        /// </summary>
        public void remove_BeforeRenameDocument(
            global::QuoteWerks.__Application_BeforeRenameDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_BeforeRenameDocumentDelegate != null &&
                            sinkHelper.m_BeforeRenameDocumentDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            // Example: a list holding a single BeforeRenameDocument sink gives
                            // count 1, so this removal also releases the connection point and
                            // nulls the list.
                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_AfterRenameDocument

        /// <summary>
        /// Stores the handler in the AfterRenameDocument field of a new sink. The handler becomes
        /// removable only after Advise has succeeded and the sink is in the list.
        /// </summary>
        public void add_AfterRenameDocument(
            global::QuoteWerks.__Application_AfterRenameDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_AfterRenameDocumentDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Once a call here nulls the list, later remove calls of any kind return at the null check
        /// until an add runs Init again.
        /// </summary>
        public void remove_AfterRenameDocument(
            global::QuoteWerks.__Application_AfterRenameDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_AfterRenameDocumentDelegate != null &&
                            sinkHelper.m_AfterRenameDocumentDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_BeforeDeleteDocument

        /// <summary>
        /// If Advise throws, the list stays unchanged. If Init had just run, the fetched connection
        /// point stays cached for the next add.
        /// </summary>
        public void add_BeforeDeleteDocument(
            global::QuoteWerks.__Application_BeforeDeleteDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_BeforeDeleteDocumentDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The cast to __Application_SinkHelper holds because the add methods only ever put that
        /// type in the list.
        /// </summary>
        public void remove_BeforeDeleteDocument(
            global::QuoteWerks.__Application_BeforeDeleteDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_BeforeDeleteDocumentDelegate != null &&
                            sinkHelper.m_BeforeDeleteDocumentDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_AfterDeleteDocument

        /// <summary>
        /// Puts the handler in the AfterDeleteDocument field. The BeforeDeleteDocument field of the
        /// same sink stays null, so the two removes never confuse them.
        /// </summary>
        public void add_AfterDeleteDocument(
            global::QuoteWerks.__Application_AfterDeleteDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_AfterDeleteDocumentDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same scan as the other removes, keyed on the AfterDeleteDocument field. When that sink
        /// is the last in the list, its removal also releases the connection point.
        /// </summary>
        public void remove_AfterDeleteDocument(
            global::QuoteWerks.__Application_AfterDeleteDocumentEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_AfterDeleteDocumentDelegate != null &&
                            sinkHelper.m_AfterDeleteDocumentDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_AfterAppExit

        /// <summary>
        /// The handler joins the same shared list as all document events, so a registered
        /// AfterAppExit handler alone keeps the connection point alive.
        /// </summary>
        public void add_AfterAppExit(
            global::QuoteWerks.__Application_AfterAppExitEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_AfterAppExitDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// When the AfterAppExit sink is the only entry left, removing it releases the shared
        /// connection point for every event kind.
        /// </summary>
        public void remove_AfterAppExit(
            global::QuoteWerks.__Application_AfterAppExitEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_AfterAppExitDelegate != null &&
                            sinkHelper.m_AfterAppExitDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_BeforeContactSelection

        /// <summary>
        /// Creates and advises a sink for a BeforeContactSelection handler under the instance lock,
        /// running Init first if the connection point is not cached.
        /// </summary>
        public void add_BeforeContactSelection(
            global::QuoteWerks.__Application_BeforeContactSelectionEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_BeforeContactSelectionDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Only the first sink whose BeforeContactSelection delegate equals the handler is
        /// detached. Any further equal registrations remain until removed in turn.
        /// </summary>
        public void remove_BeforeContactSelection(
            global::QuoteWerks.__Application_BeforeContactSelectionEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_BeforeContactSelectionDelegate != null &&
                            sinkHelper.m_BeforeContactSelectionDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_AfterContactSelection

        /// <summary>
        /// Stores the handler in the AfterContactSelection field after Advise succeeds. The cookie
        /// kept on the sink is the only link back to this connection.
        /// </summary>
        public void add_AfterContactSelection(
            global::QuoteWerks.__Application_AfterContactSelectionEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_AfterContactSelectionDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// A match is removed and unadvised while the lock is held. No match, or a null list,
        /// leaves all state as it was.
        /// </summary>
        public void remove_AfterContactSelection(
            global::QuoteWerks.__Application_AfterContactSelectionEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_AfterContactSelectionDelegate != null &&
                            sinkHelper.m_AfterContactSelectionDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_BeforeShippingSelection

        /// <summary>
        /// Follows the same lock, Init, Advise and record sequence as every add, filling the
        /// BeforeShippingSelection field.
        /// </summary>
        public void add_BeforeShippingSelection(
            global::QuoteWerks.__Application_BeforeShippingSelectionEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_BeforeShippingSelectionDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Matches on the BeforeShippingSelection field and releases the connection point only when
        /// the list held this one sink.
        /// </summary>
        public void remove_BeforeShippingSelection(
            global::QuoteWerks.__Application_BeforeShippingSelectionEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_BeforeShippingSelectionDelegate != null &&
                            sinkHelper.m_BeforeShippingSelectionDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #region __Application_AfterShippingSelection

        /// <summary>
        /// Gives an AfterShippingSelection handler its own advised sink in the shared list.
        /// </summary>
        public void add_AfterShippingSelection(
            global::QuoteWerks.__Application_AfterShippingSelectionEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                __Application_SinkHelper sinkHelper =
                    new __Application_SinkHelper();

                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_AfterShippingSelectionDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Detaches the first equal AfterShippingSelection handler. When it was the last sink of
        /// any kind, the provider returns to its state before Init.
        /// </summary>
        public void remove_AfterShippingSelection(
            global::QuoteWerks.__Application_AfterShippingSelectionEventHandler handler)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __Application_SinkHelper sinkHelper =
                            (__Application_SinkHelper)m_aEventSinkHelpers[index];
                        if (sinkHelper.m_AfterShippingSelectionDelegate != null &&
                            sinkHelper.m_AfterShippingSelectionDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        #endregion

        #endregion

        #region Construction

        /// <summary>
        /// Only stores the container. The cast throws InvalidCastException when pUnk does not
        /// implement IConnectionPointContainer, and no connection point is looked up until the
        /// first add.
        /// </summary>
        public __Application_EventProvider(Object pUnk)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)pUnk;
        }

        #endregion

        #region IDisposable

        /// <summary>
        /// Runs finalization now instead of waiting for the GC. Finalize is looked up on object by
        /// reflection because it is protected, and MethodInfo.Invoke dispatches virtually, so the
        /// runtime type's override, if any, is the one called.
        /// </summary>
        public void Dispose()
        {
            typeof(object)
                .GetMethod("Finalize", BindingFlags.Instance | BindingFlags.NonPublic)
                .Invoke(this, null);
            // Called after the invoke so the GC does not run the same finalization a second time.
            // If the invoke throws, this step is skipped and finalization stays pending.
            System.GC.SuppressFinalize(this);
        }

        #endregion
    }
}
