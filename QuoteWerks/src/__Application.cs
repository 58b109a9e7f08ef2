/*
 * Declares the COM source interface of the application events, one parameterless delegate type per
 * event, the event interface whose add_ and remove_ methods subscribe a handler, and the sink
 * class that implements the source interface. ComEventInterface ties the event interface to the
 * source interface and to the provider type, which is how Program and the tests find the provider
 * by reflection. A call into a sink method invokes that sink's delegate field for the same event.
 * All of the lists follow the same event order, and each event name appears once in every one of
 * them.
 */
using System.Runtime.InteropServices;

namespace QuoteWerks
{
    /// <summary>
    /// The source interface of the QuoteWerks application events: one method an event, called on
    /// each sink advised on its connection point.
    /// </summary>
    [Guid("275257B8-7C43-11D9-862D-0002B387F5BC")]
    public interface __Application
    {
        /// <summary>
        /// COM sees these methods in declaration order, so adding, removing or reordering one
        /// changes the interface that the Guid above identifies; the delegate types, the event
        /// interface and the sink fields and methods must then change with it, event by event.
        /// </summary>
        void BeforeSaveDocument();
        void AfterSaveDocument();
        void BeforePrint();
        void BeforePrintDocument();
        void BeforePreviewAction();
        void AfterOpenDocument();
        void BeforeConvertDocument();
        void AfterConvertDocument();
        void AfterNewDocument();
        void BeforeRenameDocument();
        void AfterRenameDocument();
        void BeforeDeleteDocument();
        void AfterDeleteDocument();
        void AfterAppExit();
        void BeforeContactSelection();
        void AfterContactSelection();
        void BeforeShippingSelection();
        void AfterShippingSelection();
    }

    /// <summary>
    /// Each delegate takes nothing and returns nothing, matching its source method, so a handler
    /// learns only that the event happened, never which document or what changed.
    /// </summary>
    public delegate void __Application_BeforeSaveDocumentEventHandler();
    public delegate void __Application_AfterSaveDocumentEventHandler();
    public delegate void __Application_BeforePrintEventHandler();
    public delegate void __Application_BeforePrintDocumentEventHandler();
    public delegate void __Application_BeforePreviewActionEventHandler();
    public delegate void __Application_AfterOpenDocumentEventHandler();
    public delegate void __Application_BeforeConvertDocumentEventHandler();
    public delegate void __Application_AfterConvertDocumentEventHandler();
    public delegate void __Application_AfterNewDocumentEventHandler();
    public delegate void __Application_BeforeRenameDocumentEventHandler();
    public delegate void __Application_AfterRenameDocumentEventHandler();
    public delegate void __Application_BeforeDeleteDocumentEventHandler();
    public delegate void __Application_AfterDeleteDocumentEventHandler();
    public delegate void __Application_AfterAppExitEventHandler();
    public delegate void __Application_BeforeContactSelectionEventHandler();
    public delegate void __Application_AfterContactSelectionEventHandler();
    public delegate void __Application_BeforeShippingSelectionEventHandler();
    public delegate void __Application_AfterShippingSelectionEventHandler();

    /// <summary>
    /// The application events as the runtime exposes them: the add_ and remove_ pair of each event,
    /// carried out by the provider that the attribute names.
    /// </summary>
    [ComEventInterface(typeof(__Application), typeof(__Application_EventProvider))]
    public interface __Application_Event
    {
        /// <summary>
        /// Program and the tests call these methods directly rather than through event syntax; each
        /// takes the delegate type named after the same event, so a handler built for one event
        /// cannot be passed to another event's pair.
        /// </summary>
        void add_BeforeSaveDocument(__Application_BeforeSaveDocumentEventHandler handler);
        void remove_BeforeSaveDocument(__Application_BeforeSaveDocumentEventHandler handler);
        void add_AfterSaveDocument(__Application_AfterSaveDocumentEventHandler handler);
        void remove_AfterSaveDocument(__Application_AfterSaveDocumentEventHandler handler);
        void add_BeforePrint(__Application_BeforePrintEventHandler handler);
        void remove_BeforePrint(__Application_BeforePrintEventHandler handler);
        void add_BeforePrintDocument(__Application_BeforePrintDocumentEventHandler handler);
        void remove_BeforePrintDocument(__Application_BeforePrintDocumentEventHandler handler);
        void add_BeforePreviewAction(__Application_BeforePreviewActionEventHandler handler);
        void remove_BeforePreviewAction(__Application_BeforePreviewActionEventHandler handler);
        /// <summary>
        /// This is the pair the tests exercise: they expect removal to match a handler by its
        /// target and method rather than by delegate instance, and they expect removal of a handler
        /// that was never added to leave the other handlers running.
        /// </summary>
        void add_AfterOpenDocument(__Application_AfterOpenDocumentEventHandler handler);
        void remove_AfterOpenDocument(__Application_AfterOpenDocumentEventHandler handler);
        void add_BeforeConvertDocument(__Application_BeforeConvertDocumentEventHandler handler);
        void remove_BeforeConvertDocument(__Application_BeforeConvertDocumentEventHandler handler);
        void add_AfterConvertDocument(__Application_AfterConvertDocumentEventHandler handler);
        void remove_AfterConvertDocument(__Application_AfterConvertDocumentEventHandler handler);
        void add_AfterNewDocument(__Application_AfterNewDocumentEventHandler handler);
        void remove_AfterNewDocument(__Application_AfterNewDocumentEventHandler handler);
        void add_BeforeRenameDocument(__Application_BeforeRenameDocumentEventHandler handler);
        void remove_BeforeRenameDocument(__Application_BeforeRenameDocumentEventHandler handler);
        void add_AfterRenameDocument(__Application_AfterRenameDocumentEventHandler handler);
        void remove_AfterRenameDocument(__Application_AfterRenameDocumentEventHandler handler);
        void add_BeforeDeleteDocument(__Application_BeforeDeleteDocumentEventHandler handler);
        void remove_BeforeDeleteDocument(__Application_BeforeDeleteDocumentEventHandler handler);
        void add_AfterDeleteDocument(__Application_AfterDeleteDocumentEventHandler handler);
        void remove_AfterDeleteDocument(__Application_AfterDeleteDocumentEventHandler handler);
        void add_AfterAppExit(__Application_AfterAppExitEventHandler handler);
        void remove_AfterAppExit(__Application_AfterAppExitEventHandler handler);
        void add_BeforeContactSelection(__Application_BeforeContactSelectionEventHandler handler);
        void remove_BeforeContactSelection(__Application_BeforeContactSelectionEventHandler handler);
        void add_AfterContactSelection(__Application_AfterContactSelectionEventHandler handler);
        void remove_AfterContactSelection(__Application_AfterContactSelectionEventHandler handler);
        void add_BeforeShippingSelection(__Application_BeforeShippingSelectionEventHandler handler);
        void remove_BeforeShippingSelection(__Application_BeforeShippingSelectionEventHandler handler);
        void add_AfterShippingSelection(__Application_AfterShippingSelectionEventHandler handler);
        void remove_AfterShippingSelection(__Application_AfterShippingSelectionEventHandler handler);
    }

    /// <summary>
    /// One advised sink: its Advise cookie and the delegate of the one event it forwards.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    internal sealed class __Application_SinkHelper : __Application
    {
        /// <summary>
        /// Only stored here; no method of this class reads or changes it, so whatever sets it is
        /// responsible for its value.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// A null field turns the matching method below into a no-op, so one sink can take every
        /// call of the source interface while forwarding only the event whose field is set.
        /// </summary>
        public __Application_BeforeSaveDocumentEventHandler m_BeforeSaveDocumentDelegate;
        public __Application_AfterSaveDocumentEventHandler m_AfterSaveDocumentDelegate;
        public __Application_BeforePrintEventHandler m_BeforePrintDelegate;
        public __Application_BeforePrintDocumentEventHandler m_BeforePrintDocumentDelegate;
        public __Application_BeforePreviewActionEventHandler m_BeforePreviewActionDelegate;
        public __Application_AfterOpenDocumentEventHandler m_AfterOpenDocumentDelegate;
        public __Application_BeforeConvertDocumentEventHandler m_BeforeConvertDocumentDelegate;
        public __Application_AfterConvertDocumentEventHandler m_AfterConvertDocumentDelegate;
        public __Application_AfterNewDocumentEventHandler m_AfterNewDocumentDelegate;
        public __Application_BeforeRenameDocumentEventHandler m_BeforeRenameDocumentDelegate;
        public __Application_AfterRenameDocumentEventHandler m_AfterRenameDocumentDelegate;
        public __Application_BeforeDeleteDocumentEventHandler m_BeforeDeleteDocumentDelegate;
        public __Application_AfterDeleteDocumentEventHandler m_AfterDeleteDocumentDelegate;
        public __Application_AfterAppExitEventHandler m_AfterAppExitDelegate;
        public __Application_BeforeContactSelectionEventHandler m_BeforeContactSelectionDelegate;
        public __Application_AfterContactSelectionEventHandler m_AfterContactSelectionDelegate;
        public __Application_BeforeShippingSelectionEventHandler m_BeforeShippingSelectionDelegate;
        public __Application_AfterShippingSelectionEventHandler m_AfterShippingSelectionDelegate;

        /// <summary>
        /// The ?.Invoke reads the field once, so a field cleared between the null check and the
        /// call cannot throw NullReferenceException; if the field holds a combined delegate, its
        /// handlers run in the order they were combined, and an exception from one stops the rest
        /// and goes back to the caller of the sink method.
        /// </summary>
        public void BeforeSaveDocument() => m_BeforeSaveDocumentDelegate?.Invoke();
        public void AfterSaveDocument() => m_AfterSaveDocumentDelegate?.Invoke();
        public void BeforePrint() => m_BeforePrintDelegate?.Invoke();
        public void BeforePrintDocument() => m_BeforePrintDocumentDelegate?.Invoke();
        public void BeforePreviewAction() => m_BeforePreviewActionDelegate?.Invoke();
        /// <summary>
        /// With a single handler stored here, one call runs it once; the tests count this,
        /// expecting one OpenDocument call with First subscribed to leave firstRuns at 1.
        /// </summary>
        public void AfterOpenDocument() => m_AfterOpenDocumentDelegate?.Invoke();
        public void BeforeConvertDocument() => m_BeforeConvertDocumentDelegate?.Invoke();
        public void AfterConvertDocument() => m_AfterConvertDocumentDelegate?.Invoke();
        public void AfterNewDocument() => m_AfterNewDocumentDelegate?.Invoke();
        public void BeforeRenameDocument() => m_BeforeRenameDocumentDelegate?.Invoke();
        public void AfterRenameDocument() => m_AfterRenameDocumentDelegate?.Invoke();
        public void BeforeDeleteDocument() => m_BeforeDeleteDocumentDelegate?.Invoke();
        public void AfterDeleteDocument() => m_AfterDeleteDocumentDelegate?.Invoke();
        public void AfterAppExit() => m_AfterAppExitDelegate?.Invoke();
        public void BeforeContactSelection() => m_BeforeContactSelectionDelegate?.Invoke();
        public void AfterContactSelection() => m_AfterContactSelectionDelegate?.Invoke();
        public void BeforeShippingSelection() => m_BeforeShippingSelectionDelegate?.Invoke();
        public void AfterShippingSelection() => m_AfterShippingSelectionDelegate?.Invoke();
    }
}
