/*
 * Connects .NET code to a COM mail message control. The interfaces reach the control's properties
 * and methods through IDispatch by dispatch id, and expose its single LastError event as a .NET
 * event. When a handler subscribes, the event provider looks up the control's connection point on
 * first use. It then advises one sink helper per handler and keeps the returned cookie. When the
 * control raises LastError, the sink helper passes the three by-reference arguments to its
 * delegate, so values the handler writes go back to the control. Removing the last handler, or
 * calling Dispose, unadvises the sinks and releases the connection point, with every change to
 * that shared state made under a lock on the provider instance.
 */
namespace MailMessageCtrl
{
	using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    internal sealed partial class _DMailMessageEvents_EventProvider : _DMailMessageEvents_Event, IDisposable
    {

        // the ConnectionPointContainer object from external source
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;

        // the sink helpers advised on the connection point
        private System.Collections.ArrayList m_aEventSinkHelpers;

        // the ConnectionPoint object that we're wrapping
        private UCOMIConnectionPoint m_ConnectionPoint;

        // This Function finds the connection point.
        private void Init()
        {
            // Runs only while the lock is held and m_ConnectionPoint is null, so it looks up the
            // connection point and creates a fresh sink list together.
            UCOMIConnectionPoint pCP = null;
            // The sixteen bytes build the interface identifier passed to FindConnectionPoint,
            // which selects the outgoing interface whose connection point is returned.
            System.Guid tmpGuid = new System.Guid(new byte[] { 162, 68, 40, 185, 139, 154, 208, 17, 149, 134, 0, 0, 232, 192, 220, 127 });
            m_ConnectionPointContainer.FindConnectionPoint(ref tmpGuid, out pCP);
            m_ConnectionPoint = (UCOMIConnectionPoint)pCP;
            // A new empty list replaces any earlier one, matching the connection point that was
            // just looked up.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        public void add_LastError(_DMailMessageEvents_LastErrorEventHandler handler)
        {
            // Add and remove lock the same object so the list and connection point change
            // together.
            System.Threading.Monitor.Enter(this);
            try
            {
                // Looked up on the first add, and again after the last remove released it.
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                // A separate helper per subscription lets each one be unadvised on its own through
                // its cookie.
                _DMailMessageEvents_SinkHelper sinkHelper = new _DMailMessageEvents_SinkHelper();
                int cookie = 0;
                // Every add advises its own sink, even for a repeated handler; the cookie is kept
                // for Unadvise.
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                // The cookie is stored and the helper listed only after Advise returns, so if
                // Advise throws, nothing is added and the finally block still releases the lock.
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_LastErrorDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }

        }

        /// <summary>
        /// Takes the same lock as add_LastError and Finalize, so a scan never sees a list that is
        /// being changed.
        /// </summary>
        public void remove_LastError(_DMailMessageEvents_LastErrorEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // No list before the first add or after the last remove: nothing to remove.
                int eventItemCount = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                // The index starts at the oldest helper, so when the same handler was added more
                // than once, the earliest subscription is removed first.
                int i = 0;
                if (eventItemCount > 0)
                {
                    do
                    {
                        _DMailMessageEvents_SinkHelper contenderForRemoval = ((_DMailMessageEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        // Delegate equality compares target and method, so a new delegate built
                        // from the same method and instance still matches; helpers with a null
                        // delegate are skipped.
                        if ((contenderForRemoval.m_LastErrorDelegate != null) && contenderForRemoval.m_LastErrorDelegate.Equals(handler))
                        {
                            // The helper is taken out of the list before Unadvise, so if Unadvise
                            // throws, the list no longer holds it.
                            m_aEventSinkHelpers.RemoveAt(i);
                            // Unadvise uses the cookie that Advise returned for this helper, which
                            // disconnects only this sink from the connection point.
                            m_ConnectionPoint.Unadvise(contenderForRemoval.m_dwCookie);
                            // eventItemCount was read before RemoveAt, so 1 means the list is now
                            // empty; the connection point is released and the next add runs Init
                            // again.
                            if (eventItemCount <= 1)
                            {
                                // No other helpers, release everything
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                // Nulling the field is what makes the next add_LastError call Init
                                // again.
                                m_ConnectionPoint = null;
                                // A null list is treated as empty by the count check at the start
                                // of this method.
                                m_aEventSinkHelpers = null;
                            }
                            // Only the first matching sink is removed, so a handler added twice
                            // needs two removes; stopping here also keeps i within the shortened
                            // list.
                            break;
                        }
                        // Only reached when the current helper did not match; if no helper
                        // matches, the loop ends and the call changes nothing.
                        i = (i + 1);
                    }
                    while (i < eventItemCount);
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Constuctor
        public _DMailMessageEvents_EventProvider(object pParent)
        {
            // The cast throws unless pParent is a connection point container.
            m_ConnectionPointContainer = ((UCOMIConnectionPointContainer)(pParent));
        }

        /// <summary>
        /// Finalize here is an ordinary public method that does the cleanup, and suppressing
        /// finalization afterwards stops the runtime from queuing this object for finalization.
        /// </summary>
        public void Dispose()
        {
            Finalize();
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// The control's dispatch interface. Part 0 is the message itself; its sub-parts follow in
    /// walk order. Methods return 0 on success.
    /// </summary>
    [ComImport, Guid("B92844A1-9A8B-11D0-9586-0000E8C0DC7F"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _DMailMessage
    {
        /// <summary>
        /// Each property carries one dispatch id on the property and on both accessors, and calls
        /// reach the control by that id, so the ids must match the control's own.
        /// </summary>
        [DispId(1)]
        short Action { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)] set; }
        /// <summary>
        /// String properties cross to the control as BSTR values in both directions.
        /// </summary>
        [DispId(2)]
        string Attachment { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)] set; }
        [DispId(3)]
        string FileName { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)] set; }
        [DispId(4)]
        short LastError { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)] set; }
        [DispId(5)]
        bool Localize { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)] set; }
        [DispId(6)]
        string Boundary { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)] set; }
        [DispId(7)]
        string Cc { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)] set; }
        [DispId(8)]
        string ContentID { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)] set; }
        [DispId(9)]
        int ContentLength { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)] set; }
        [DispId(10)]
        string ContentType { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)] set; }
        [DispId(11)]
        string Date { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)] set; }
        [DispId(12)]
        string Encoding { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)] set; }
        [DispId(13)]
        string From { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13)] set; }
        [DispId(14)]
        string HeaderField { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(14)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(14)] set; }
        [DispId(15)]
        string HeaderValue { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)] set; }
        [DispId(16)]
        string Mailer { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(16)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(16)] set; }
        [DispId(17)]
        string MessageID { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(17)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(17)] set; }
        [DispId(18)]
        string MimeVersion { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(18)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(18)] set; }
        [DispId(19)]
        string Organization { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(19)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(19)] set; }
        [DispId(20)]
        string Parse { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(20)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(20)] set; }
        /// <summary>
        /// Short-typed like the other numeric results here, this property is writable as well as
        /// readable, so a part number can be set.
        /// </summary>
        [DispId(21)]
        short Part { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(21)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(21)] set; }
        /// <summary>
        /// PartCount has a setter as well as a getter in this declaration.
        /// </summary>
        [DispId(22)]
        short PartCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(22)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(22)] set; }
        [DispId(23)]
        string Priority { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(23)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(23)] set; }
        [DispId(24)]
        string ReplyTo { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(24)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(24)] set; }
        [DispId(25)]
        string Sender { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(25)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(25)] set; }
        /// <summary>
        /// SelLength and SelStart are 32-bit integers, unlike the short-typed part and error
        /// properties.
        /// </summary>
        [DispId(26)]
        int SelLength { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(26)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(26)] set; }
        [DispId(27)]
        int SelStart { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(27)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(27)] set; }
        [DispId(28)]
        string SelText { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(28)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(28)] set; }
        [DispId(29)]
        string Subject { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(29)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(29)] set; }
        [DispId(30)]
        string To { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(30)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(30)] set; }
        [DispId(41)]
        string FirstHeader { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(41)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(41)] set; }
        [DispId(42)]
        string NextHeader { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(42)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(42)] set; }
        [DispId(-517)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(-517)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(-517)] set; }
        /// <summary>
        /// The one method here that returns nothing, so it has no status code to check.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(-552)]
        void AboutBox();
        /// <summary>
        /// Takes the file name and an integer of options, and returns a short status.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(31)]
        short AttachFileEx([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In] int Options);
        /// <summary>
        /// Both arguments are in/out BSTRs, so the strings passed in are replaced by the values the
        /// control writes back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(32)]
        short GetNextHeader([In, Out, MarshalAs(UnmanagedType.BStr)] ref string HeaderField, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string HeaderValue);
        /// <summary>
        /// Has the same in/out signature as GetNextHeader: the header name and value come back
        /// through the ref arguments, and the short return carries the status.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(33)]
        short GetFirstHeader([In, Out, MarshalAs(UnmanagedType.BStr)] ref string HeaderField, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string HeaderValue);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(34)]
        short Reset();
        /// <summary>
        /// Both field and value go in by value, so nothing comes back except the status.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(35)]
        short SetHeader([In, MarshalAs(UnmanagedType.BStr)] string HeaderField, [In, MarshalAs(UnmanagedType.BStr)] string HeaderValue);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(36)]
        short ImportFile([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        /// <summary>
        /// The field name goes in by value, and only the value is returned through the ref
        /// argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(37)]
        short GetHeader([In, MarshalAs(UnmanagedType.BStr)] string HeaderField, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string HeaderValue);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(38)]
        short ExtractFile([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(39)]
        short ExportFile([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(40)]
        short DeletePart();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(43)]
        short CreatePart();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(44)]
        short Clear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(45)]
        short AttachFile([In, MarshalAs(UnmanagedType.BStr)] string FileName);
    }

    /// <summary>
    /// Shares its identifier with the dispatch interface and also inherits the event interface, so
    /// one cast gives both the property calls and the LastError event.
    /// </summary>
    [ComImport, Guid("B92844A1-9A8B-11D0-9586-0000E8C0DC7F")]
    public interface MailMessage : _DMailMessage, _DMailMessageEvents_Event
    {
    }

    /// <summary>
    /// The outgoing interface the control calls; the sink helper implements it so that the
    /// connection point can call into managed code.
    /// </summary>
    [ComImport, Guid("B92844A2-9A8B-11D0-9586-0000E8C0DC7F"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _DMailMessageEvents
    {
        /// <summary>
        /// All three arguments are by reference, so the sink can both read what the control reports
        /// and return changed values.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void LastError([In, Out] ref short ErrorCode, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string ErrorString, [In, Out] ref short Response);
    }

    /// <summary>
    /// ComEventInterface pairs the source interface with the provider type, and the runtime uses
    /// that provider to carry out add and remove for this event on the COM object.
    /// </summary>
    [ComEventInterface(typeof(_DMailMessageEvents), typeof(_DMailMessageEvents_EventProvider)), ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _DMailMessageEvents_Event
    {
        /// <summary>
        /// The only event, so the provider keeps one kind of sink and one list.
        /// </summary>
        event _DMailMessageEvents_LastErrorEventHandler LastError;
    }

    /// <summary>
    /// The signature mirrors the sink's LastError method exactly, so the arguments pass through
    /// without any conversion.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DMailMessageEvents_LastErrorEventHandler([In, Out] ref short ErrorCode, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string ErrorString, [In, Out] ref short Response);

    /// <summary>
    /// With no class interface, COM sees this object only through its _DMailMessageEvents
    /// implementation.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _DMailMessageEvents_SinkHelper : _DMailMessageEvents
    {
        /// <summary>
        /// Set once by add_LastError after Advise returns; remove_LastError compares against it to
        /// find the subscription.
        /// </summary>
        public _DMailMessageEvents_LastErrorEventHandler m_LastErrorDelegate;
        /// <summary>
        /// Holds the Advise cookie, which is the only handle Unadvise accepts for this sink.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Called by the control through the connection point each time it raises the event.
        /// </summary>
        public void LastError(ref short ErrorCode, ref string ErrorString, ref short Response)
        {
            // A helper that has no delegate yet ignores the call, leaving the three arguments
            // unchanged.
            if (this.m_LastErrorDelegate != null)
            {
                // The arguments are passed by ref, so changes the handler makes to code, text or
                // response reach the control's own variables.
                this.m_LastErrorDelegate(ref ErrorCode, ref ErrorString, ref Response);
            }
        }

        /// <summary>
        /// The constructor is internal, so only this assembly creates helpers; it starts with no
        /// cookie and no delegate.
        /// </summary>
        internal _DMailMessageEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_LastErrorDelegate = null;
        }
    }

    internal sealed partial class _DMailMessageEvents_EventProvider
    {
        /// <summary>
        /// The explicit implementation sends subscribe and unsubscribe on the event interface to
        /// the locked add and remove methods.
        /// </summary>
        event _DMailMessageEvents_LastErrorEventHandler _DMailMessageEvents_Event.LastError
        {
            add { add_LastError(value); }
            remove { remove_LastError(value); }
        }

        // Unadvises every sink still connected and releases the connection point (Dispose).
#pragma warning disable CS0465
        public void Finalize()
#pragma warning restore CS0465
        {
            // The same lock as add and remove, so cleanup cannot run between a list change and the
            // matching connection point change.
            System.Threading.Monitor.Enter(this);
            try
            {
                // Null before the first add and after the last remove; in those cases there is
                // nothing to unadvise, so a repeated call does nothing.
                if (m_ConnectionPoint != null)
                {
                    // Each listed helper is still advised, so each cookie is passed to Unadvise
                    // once.
                    foreach (_DMailMessageEvents_SinkHelper sinkHelper in m_aEventSinkHelpers)
                    {
                        m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                    }
                    // The connection point is released after all sinks are unadvised; nulling the
                    // field then makes a later add look it up again through Init.
                    Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }
}
