/*
 * Defines the managed view of a COM POP client control. PopClientClass is the creatable object,
 * and its methods and properties reach the control by DispId through the _DPopClient dispatch
 * interface. _DPopClientEvents is the outgoing interface the control calls back on.
 * _DPopClientEvents_SinkHelper implements that interface and forwards each callback to one public
 * delegate field; the ref arguments pass straight through, so values a handler writes flow back to
 * the control. A handler runs only once its field is set and the sink is attached, and the
 * PopClient interface joins the dispatch interface and the .NET events onto the class, while the
 * enums type the secure-connection and certificate properties.
 */
namespace PopClientCtrl
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// With no class interface, COM sees only _DPopClientEvents on this sink. The control can
    /// therefore call back only through the event methods below.
    /// </summary>
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _DPopClientEvents_SinkHelper : PopClientCtrl._DPopClientEvents
    {
        
        /// <summary>
        /// Read by Progress on each progress callback, and null means the callback is dropped.
        /// Assigning a new delegate replaces the old one, so several handlers have to share this
        /// one field as a combined delegate (+= or Delegate.Combine).
        /// </summary>
        public PopClientCtrl._DPopClientEvents_ProgressEventHandler m_ProgressDelegate;
        
        /// <summary>
        /// Read by Cancel. The field is public, so any code holding the sink can replace or clear
        /// it. Cancel reads the field on each callback, so a change takes effect on the next one.
        /// </summary>
        public PopClientCtrl._DPopClientEvents_CancelEventHandler m_CancelDelegate;
        
        /// <summary>
        /// Read by Read. Its delegate type carries DataLength by ref, matching
        /// _DPopClientEvents.Read, so the handler sees the control's value and can overwrite it.
        /// </summary>
        public PopClientCtrl._DPopClientEvents_ReadEventHandler m_ReadDelegate;
        
        /// <summary>
        /// Read by LastError, the only callback with a string argument; ErrorString travels as a
        /// BSTR in both directions.
        /// </summary>
        public PopClientCtrl._DPopClientEvents_LastErrorEventHandler m_LastErrorDelegate;
        
        /// <summary>
        /// Read by Disconnect, which passes no arguments, so nothing flows back to the control from
        /// its handler.
        /// </summary>
        public PopClientCtrl._DPopClientEvents_DisconnectEventHandler m_DisconnectDelegate;
        
        /// <summary>
        /// Read once per Connect callback, so clearing it stops later Connect handlers from running
        /// without detaching the sink.
        /// </summary>
        public PopClientCtrl._DPopClientEvents_ConnectEventHandler m_ConnectDelegate;
        
        /// <summary>
        /// This is the cookie returned when the sink is attached to the control's connection point.
        /// It must be kept until the sink is detached, because detaching uses this value. Zero
        /// means the sink is not attached.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// The arguments are passed by reference. A handler that changes them passes the new values
        /// back to the control when the event returns.
        /// </summary>
        public void Progress(ref int BytesCopied, ref int MessageSize, ref short Percent)
        {
            // With no handler attached, the event is dropped. The ref arguments then go back to
            // the control unchanged.
            if ((this.m_ProgressDelegate != null))
            {
                // The handler receives these parameters themselves, not copies, so any write lands
                // here and the interface's In/Out marshalling carries it back. Example: the
                // control sends BytesCopied 2048, MessageSize 8192 and Percent 25. A handler that
                // sets Percent to 0 makes the control receive 0, while the untouched BytesCopied
                // and MessageSize return as 2048 and 8192.
                this.m_ProgressDelegate(ref BytesCopied, ref MessageSize, ref Percent);
            }
        }
        
        /// <summary>
        /// Forwards the control's Cancel callback. This is the event method with DispId 5 on
        /// _DPopClientEvents, not PopClientClass.Cancel at DispId 44, which .NET code calls in the
        /// other direction.
        /// </summary>
        public void Cancel()
        {
            // Invoking a null delegate throws NullReferenceException, so this check is what lets a
            // callback arrive before any handler is set.
            if ((this.m_CancelDelegate != null))
            {
                // If the field holds a combined delegate, each handler runs in turn in the order
                // it was added.
                this.m_CancelDelegate();
            }
        }
        
        /// <summary>
        /// Forwards the control's Read callback with DataLength by ref.
        /// </summary>
        public void Read(ref short DataLength)
        {
            // Without a handler, DataLength returns to the control unchanged.
            if ((this.m_ReadDelegate != null))
            {
                // Example: the control sends DataLength 512, and a handler that sets it to 256
                // makes 256 the value returned. With a combined delegate, each handler sees the
                // value left by the one before it, because all of them get the same ref.
                this.m_ReadDelegate(ref DataLength);
            }
        }
        
        /// <summary>
        /// The handler can set Response, and that value is returned to the control. Without a
        /// handler, Response keeps the value the control sent.
        /// </summary>
        public void LastError(ref short ErrorCode, ref string ErrorString, ref short Response)
        {
            // Checked first so that a LastError callback with no handler returns all three
            // arguments as they arrived.
            if ((this.m_LastErrorDelegate != null))
            {
                // Example: the control sends ErrorCode 10, ErrorString "failed" and Response 0. A
                // handler that writes Response = 1 and leaves the rest alone returns 10, "failed"
                // and 1.
                this.m_LastErrorDelegate(ref ErrorCode, ref ErrorString, ref Response);
            }
        }
        
        /// <summary>
        /// Forwards the control's Disconnect callback, which has no arguments.
        /// </summary>
        public void Disconnect()
        {
            // Same null guard as the other callbacks. Without it, a Disconnect callback arriving
            // after the field was cleared would throw.
            if ((this.m_DisconnectDelegate != null))
            {
                this.m_DisconnectDelegate();
            }
        }
        
        /// <summary>
        /// Forwards the Connect callback. The name matches PopClientClass.Connect, but this method
        /// only implements the event side, at DispId 1 of _DPopClientEvents.
        /// </summary>
        public void Connect()
        {
            if ((this.m_ConnectDelegate != null))
            {
                // An exception thrown by the handler is not caught here, so it leaves this method
                // and goes back into the control's callback.
                this.m_ConnectDelegate();
            }
        }
        
        /// <summary>
        /// The constructor is internal, so only code in this assembly creates sinks. Every delegate
        /// starts null, so no event does anything until a handler is assigned.
        /// </summary>
        internal _DPopClientEvents_SinkHelper()
        {
            // The fields already default to zero and null, and these assignments spell out that
            // starting state. A nonzero starting cookie would read as attached.
            this.m_dwCookie = 0;
            this.m_ProgressDelegate = null;
            this.m_CancelDelegate = null;
            this.m_ReadDelegate = null;
            this.m_LastErrorDelegate = null;
            this.m_DisconnectDelegate = null;
            this.m_ConnectDelegate = null;
        }
    }
    
    /// <summary>
    /// PopClientClass is the creatable class. The Guid is the control's class ID and must match the
    /// registered control, or creating the object fails.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("F070A863-7D7E-11CF-A8A0-444553540000")]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.ComSourceInterfacesAttribute("PopClientCtrl._DPopClientEvents\0\0")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute((short)(38))]
    public class PopClientClass : PopClientCtrl._DPopClient, PopClientCtrl.PopClient, PopClientCtrl._DPopClientEvents_Event
    {
        
        /// <summary>
        /// PreserveSig makes each call return the control's short status code unchanged instead of
        /// throwing an exception. Callers must check the return value themselves, because a failure
        /// does not raise an exception.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(38)]
        public virtual extern short Read([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Buffer, [global::System.Runtime.InteropServices.InAttribute()] short Length);
        
        /// <summary>
        /// Carries the same DispId, 39, as _DPopClient.Connect. Keep the two declarations identical
        /// when editing either one.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(39)]
        public virtual extern short Connect();
        
        /// <summary>
        /// Disconnect at DispId 40 takes no arguments, so its short return value is the only result
        /// it hands back.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(40)]
        public virtual extern short Disconnect();
        
        /// <summary>
        /// The parameter MessageID is a short, unlike the string property of the same name at
        /// DispId 58, so only -32768 to 32767 fit. An index such as 40000 would wrap to -25536
        /// under an unchecked conversion (40000 - 65536).
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(41)]
        public virtual extern short GetHeader([global::System.Runtime.InteropServices.InAttribute()] short MessageID);
        
        /// <summary>
        /// GetMessage takes the same short MessageID as GetHeader, with the same range.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(42)]
        public virtual extern short GetMessage([global::System.Runtime.InteropServices.InAttribute()] short MessageID);
        
        /// <summary>
        /// DeleteMessage at DispId 43 uses the same short index as GetHeader and GetMessage.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(43)]
        public virtual extern short DeleteMessage([global::System.Runtime.InteropServices.InAttribute()] short MessageID);
        
        /// <summary>
        /// This Cancel is a call from .NET into the control at DispId 44. It is separate from the
        /// Cancel event method at DispId 5 on _DPopClientEvents, which the control calls back.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(44)]
        public virtual extern short Cancel();
        
        /// <summary>
        /// FileName goes to the control as a BSTR. It is read only by the control, so the caller's
        /// string is not changed.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(48)]
        public virtual extern short StoreMessage([global::System.Runtime.InteropServices.InAttribute()] short MessageID, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);
        
        /// <summary>
        /// Buffer is In/Out by ref, so after the call the caller's variable holds whatever string
        /// the control marshals back, which may differ from the one passed. Length is a short, so
        /// it can be at most 32767.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(52)]
        public virtual extern short Write([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Buffer, [global::System.Runtime.InteropServices.InAttribute()] short Length);
        
        /// <summary>
        /// Value and Length are marshalled as VARIANTs. An omitted Length is passed as
        /// Type.Missing, so the control receives an empty optional argument.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(53)]
        public virtual extern short ReadBytes([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object Value, [global::System.Runtime.InteropServices.OptionalAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object Length);
        
        /// <summary>
        /// WriteBytes mirrors ReadBytes. Both take Value and an optional Length as VARIANTs
        /// (UnmanagedType.Struct), so the marshaller wraps whatever object is given, and the
        /// control decides which types it accepts.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(54)]
        public virtual extern short WriteBytes([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object Value, [global::System.Runtime.InteropServices.OptionalAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object Length);
        
        /// <summary>
        /// Reset at DispId 60 takes no arguments and returns the short status.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(60)]
        public virtual extern short Reset();
        
        /// <summary>
        /// Both passwords are sent as BSTR strings. The short return code is the only sign of
        /// whether the change succeeded.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(61)]
        public virtual extern short ChangePassword([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string OldPassword, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string NewPassword);
        
        /// <summary>
        /// SendMessage passes only a file name string at DispId 64; no message text crosses this
        /// call.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(64)]
        public virtual extern short SendMessage([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);
        
        /// <summary>
        /// -552 is the standard DispId for a control's About box. This method returns nothing,
        /// unlike the others, so it reports no status.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(-552)]
        public virtual extern void AboutBox();

        /// <summary>
        /// Each property is an extern getter and setter that the runtime routes to the control by
        /// DispId. Property ids 1–37 interleave with method ids 38–64 and go on to 77, so no two
        /// members of _DPopClient share an id, and these class copies must keep the same numbers.
        /// </summary>
        [DispId(1)] public virtual extern short Action { get; set; }
        /// <summary>
        /// Connected is a bool with a declared setter, like every property here; whether a put is
        /// accepted is decided by the control that receives it.
        /// </summary>
        [DispId(18)] public virtual extern bool Connected { get; set; }
        [DispId(2)] public virtual extern bool Debug { get; set; }
        [DispId(19)] public virtual extern short Handle { get; set; }
        [DispId(3)] public virtual extern string HostAddress { get; set; }
        [DispId(4)] public virtual extern string HostName { get; set; }
        [DispId(20)] public virtual extern bool IsBlocked { get; set; }
        [DispId(21)] public virtual extern bool IsClosed { get; set; }
        [DispId(22)] public virtual extern bool IsReadable { get; set; }
        /// <summary>
        /// LastError is a short, the same type as the ErrorCode argument of the LastError callback.
        /// </summary>
        [DispId(5)] public virtual extern short LastError { get; set; }
        [DispId(6)] public virtual extern bool LineBreak { get; set; }
        [DispId(23)] public virtual extern string LocalAddress { get; set; }
        [DispId(24)] public virtual extern string LocalName { get; set; }
        [DispId(7)] public virtual extern short Message { get; set; }
        [DispId(25)] public virtual extern short MessageCount { get; set; }
        /// <summary>
        /// MessageSize is an int, while MessageCount and the MessageID method parameters are
        /// shorts. Sizes above 32767 therefore fit here, but counts and indexes above it do not.
        /// </summary>
        [DispId(26)] public virtual extern int MessageSize { get; set; }
        /// <summary>
        /// Password and Username are string properties, marshalled as BSTRs on each get and put.
        /// </summary>
        [DispId(8)] public virtual extern string Password { get; set; }
        [DispId(27)] public virtual extern string RecvData { get; set; }
        /// <summary>
        /// RecvLen, RecvNext and SendLen are shorts, so each is limited to 32767.
        /// </summary>
        [DispId(9)] public virtual extern short RecvLen { get; set; }
        [DispId(28)] public virtual extern short RecvNext { get; set; }
        [DispId(10)] public virtual extern short RemotePort { get; set; }
        [DispId(29)] public virtual extern short ResultCode { get; set; }
        [DispId(30)] public virtual extern string ResultString { get; set; }
        [DispId(31)] public virtual extern short Socket { get; set; }
        /// <summary>
        /// State is a raw short, not an enum, so its values are defined only by the control.
        /// </summary>
        [DispId(32)] public virtual extern short State { get; set; }
        [DispId(11)] public virtual extern short Timeout { get; set; }
        [DispId(12)] public virtual extern string Username { get; set; }
        [DispId(33)] public virtual extern string Vendor { get; set; }
        [DispId(34)] public virtual extern string Version { get; set; }
        [DispId(13)] public virtual extern string RemoteService { get; set; }
        [DispId(14)] public virtual extern bool AutoResolve { get; set; }
        [DispId(35)] public virtual extern string Library { get; set; }
        [DispId(15)] public virtual extern bool Binary { get; set; }
        [DispId(16)] public virtual extern bool Blocking { get; set; }
        [DispId(36)] public virtual extern short SocketError { get; set; }
        [DispId(17)] public virtual extern string Command { get; set; }
        [DispId(37)] public virtual extern bool MultiLine { get; set; }
        [DispId(45)] public virtual extern bool Trace { get; set; }
        [DispId(46)] public virtual extern string TraceFile { get; set; }
        /// <summary>
        /// TraceFlags is an int, not one of the enums below, so any bit pattern can be assigned
        /// without a cast.
        /// </summary>
        [DispId(47)] public virtual extern int TraceFlags { get; set; }
        [DispId(49)] public virtual extern string FileName { get; set; }
        [DispId(50)] public virtual extern string SendData { get; set; }
        [DispId(51)] public virtual extern short SendLen { get; set; }
        [DispId(55)] public virtual extern short LastMessage { get; set; }
        /// <summary>
        /// MailboxSize is an int. Together with MessageSize, TraceFlags and SecurityOptions, it is
        /// one of the few int properties here.
        /// </summary>
        [DispId(56)] public virtual extern int MailboxSize { get; set; }
        [DispId(57)] public virtual extern string MessageFrom { get; set; }
        [DispId(58)] public virtual extern string MessageID { get; set; }
        [DispId(59)] public virtual extern string NewPassword { get; set; }
        [DispId(62)] public virtual extern string HeaderField { get; set; }
        [DispId(63)] public virtual extern string HeaderValue { get; set; }
        [DispId(65)] public virtual extern bool Secure { get; set; }
        /// <summary>
        /// The four secure properties use the enums at the end of this namespace. Each crosses as
        /// its int-backed value, so a number with no named member, such as (enumSecureCipher)3, is
        /// still passed through unchanged.
        /// </summary>
        [DispId(66)] public virtual extern enumSecureCipher SecureCipher { get; set; }
        [DispId(67)] public virtual extern enumSecureHash SecureHash { get; set; }
        [DispId(68)] public virtual extern enumSecureKeyExchange SecureKeyExchange { get; set; }
        [DispId(69)] public virtual extern enumSecureProtocol SecureProtocol { get; set; }
        /// <summary>
        /// CipherStrength and HashStrength are shorts, kept apart from the enum-typed choices above
        /// them.
        /// </summary>
        [DispId(70)] public virtual extern short CipherStrength { get; set; }
        [DispId(71)] public virtual extern short HashStrength { get; set; }
        [DispId(72)] public virtual extern string CertificateIssued { get; set; }
        [DispId(73)] public virtual extern string CertificateExpires { get; set; }
        [DispId(74)] public virtual extern string CertificateIssuer { get; set; }
        [DispId(75)] public virtual extern string CertificateSubject { get; set; }
        /// <summary>
        /// CertificateStatus is typed by enumCertificateStatus, whose values 0–6 each name a single
        /// state.
        /// </summary>
        [DispId(76)] public virtual extern enumCertificateStatus CertificateStatus { get; set; }
        /// <summary>
        /// SecurityOptions is a plain int with no enum, so its bits are not named anywhere in this
        /// code.
        /// </summary>
        [DispId(77)] public virtual extern int SecurityOptions { get; set; }

        /// <summary>
        /// The six events carry DispIds 1–6, the same ids as the matching methods of
        /// _DPopClientEvents. These ids belong to the event interface and do not clash with
        /// property ids 1–6 on _DPopClient. Each event uses the delegate type held by the matching
        /// sink field.
        /// </summary>
        [DispId(1)] public virtual extern event PopClientCtrl._DPopClientEvents_ConnectEventHandler ConnectEvent;
        [DispId(2)] public virtual extern event PopClientCtrl._DPopClientEvents_DisconnectEventHandler DisconnectEvent;
        [DispId(3)] public virtual extern event PopClientCtrl._DPopClientEvents_LastErrorEventHandler LastErrorEvent;
        [DispId(4)] public virtual extern event PopClientCtrl._DPopClientEvents_ReadEventHandler ReadEvent;
        [DispId(5)] public virtual extern event PopClientCtrl._DPopClientEvents_CancelEventHandler CancelEvent;
        /// <summary>
        /// Progress keeps its plain name because PopClientClass has no method or property called
        /// Progress for it to collide with.
        /// </summary>
        [DispId(6)] public virtual extern event PopClientCtrl._DPopClientEvents_ProgressEventHandler Progress;
    }
    
    /// <summary>
    /// InterfaceType 2 is ComInterfaceType.InterfaceIsIDispatch, so every member is reached through
    /// IDispatch by its DispId rather than through a vtable slot. TypeLibType 4112 is FDispatchable
    /// (4096) plus FHidden (16).
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.InterfaceTypeAttribute((short)(2))]
    [global::System.Runtime.InteropServices.GuidAttribute("F070A861-7D7E-11CF-A8A0-444553540000")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute((short)(4112))]
    public interface _DPopClient
    {
        
        /// <summary>
        /// Each declaration here repeats the signature, DispId and marshalling of the matching
        /// PopClientClass member. Keep the two in step, since a caller may hold either type.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(38)]
        short Read([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Buffer, [global::System.Runtime.InteropServices.InAttribute()] short Length);
        
        /// <summary>
        /// Connect, Disconnect, Cancel and Reset take no arguments and return only a short status.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(39)]
        short Connect();
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(40)]
        short Disconnect();
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(41)]
        short GetHeader([global::System.Runtime.InteropServices.InAttribute()] short MessageID);
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(42)]
        short GetMessage([global::System.Runtime.InteropServices.InAttribute()] short MessageID);
        
        /// <summary>
        /// DeleteMessage uses the same short index range as GetHeader and GetMessage.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(43)]
        short DeleteMessage([global::System.Runtime.InteropServices.InAttribute()] short MessageID);
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(44)]
        short Cancel();
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(48)]
        short StoreMessage([global::System.Runtime.InteropServices.InAttribute()] short MessageID, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);
        
        /// <summary>
        /// Write and Read are the only methods with a ref string, so both can hand a different
        /// string back to the caller.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(52)]
        short Write([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Buffer, [global::System.Runtime.InteropServices.InAttribute()] short Length);
        
        /// <summary>
        /// Value has no OptionalAttribute, so it must always be supplied; only Length may be left
        /// out.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(53)]
        short ReadBytes([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object Value, [global::System.Runtime.InteropServices.OptionalAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object Length);
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(54)]
        short WriteBytes([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object Value, [global::System.Runtime.InteropServices.OptionalAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object Length);
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(60)]
        short Reset();
        
        /// <summary>
        /// ChangePassword passes both passwords directly as arguments. The Password and NewPassword
        /// properties are separate members with their own DispIds, 8 and 59.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(61)]
        short ChangePassword([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string OldPassword, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string NewPassword);
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(64)]
        short SendMessage([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);
        
        /// <summary>
        /// AboutBox keeps the standard -552 id on the interface too, and it returns void.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(-552)]
        void AboutBox();

        /// <summary>
        /// Every property is declared with both get and set. Over IDispatch, the getter is a
        /// property-get call and the setter a property-put on the same DispId.
        /// </summary>
        [DispId(1)] short Action { get; set; }
        [DispId(18)] bool Connected { get; set; }
        [DispId(2)] bool Debug { get; set; }
        [DispId(19)] short Handle { get; set; }
        [DispId(3)] string HostAddress { get; set; }
        [DispId(4)] string HostName { get; set; }
        [DispId(20)] bool IsBlocked { get; set; }
        [DispId(21)] bool IsClosed { get; set; }
        [DispId(22)] bool IsReadable { get; set; }
        [DispId(5)] short LastError { get; set; }
        [DispId(6)] bool LineBreak { get; set; }
        [DispId(23)] string LocalAddress { get; set; }
        [DispId(24)] string LocalName { get; set; }
        [DispId(7)] short Message { get; set; }
        [DispId(25)] short MessageCount { get; set; }
        [DispId(26)] int MessageSize { get; set; }
        [DispId(8)] string Password { get; set; }
        [DispId(27)] string RecvData { get; set; }
        [DispId(9)] short RecvLen { get; set; }
        [DispId(28)] short RecvNext { get; set; }
        [DispId(10)] short RemotePort { get; set; }
        /// <summary>
        /// ResultCode and ResultString are separate properties, so reading both takes two dispatch
        /// calls.
        /// </summary>
        [DispId(29)] short ResultCode { get; set; }
        [DispId(30)] string ResultString { get; set; }
        [DispId(31)] short Socket { get; set; }
        [DispId(32)] short State { get; set; }
        [DispId(11)] short Timeout { get; set; }
        [DispId(12)] string Username { get; set; }
        [DispId(33)] string Vendor { get; set; }
        [DispId(34)] string Version { get; set; }
        [DispId(13)] string RemoteService { get; set; }
        [DispId(14)] bool AutoResolve { get; set; }
        [DispId(35)] string Library { get; set; }
        [DispId(15)] bool Binary { get; set; }
        [DispId(16)] bool Blocking { get; set; }
        [DispId(36)] short SocketError { get; set; }
        [DispId(17)] string Command { get; set; }
        [DispId(37)] bool MultiLine { get; set; }
        [DispId(45)] bool Trace { get; set; }
        [DispId(46)] string TraceFile { get; set; }
        [DispId(47)] int TraceFlags { get; set; }
        [DispId(49)] string FileName { get; set; }
        [DispId(50)] string SendData { get; set; }
        [DispId(51)] short SendLen { get; set; }
        [DispId(55)] short LastMessage { get; set; }
        [DispId(56)] int MailboxSize { get; set; }
        [DispId(57)] string MessageFrom { get; set; }
        [DispId(58)] string MessageID { get; set; }
        [DispId(59)] string NewPassword { get; set; }
        [DispId(62)] string HeaderField { get; set; }
        [DispId(63)] string HeaderValue { get; set; }
        [DispId(65)] bool Secure { get; set; }
        /// <summary>
        /// Enum-typed properties here must use exactly the same enum types as PopClientClass, or
        /// the class would no longer implement this interface.
        /// </summary>
        [DispId(66)] enumSecureCipher SecureCipher { get; set; }
        [DispId(67)] enumSecureHash SecureHash { get; set; }
        [DispId(68)] enumSecureKeyExchange SecureKeyExchange { get; set; }
        [DispId(69)] enumSecureProtocol SecureProtocol { get; set; }
        [DispId(70)] short CipherStrength { get; set; }
        [DispId(71)] short HashStrength { get; set; }
        [DispId(72)] string CertificateIssued { get; set; }
        [DispId(73)] string CertificateExpires { get; set; }
        [DispId(74)] string CertificateIssuer { get; set; }
        [DispId(75)] string CertificateSubject { get; set; }
        [DispId(76)] enumCertificateStatus CertificateStatus { get; set; }
        [DispId(77)] int SecurityOptions { get; set; }
    }
    
    /// <summary>
    /// This interface is also InterfaceIsIDispatch. The control raises each event by calling the
    /// sink through IDispatch with DispIds 1–6, so the ids and argument types here decide which
    /// sink method runs. TypeLibType 4096 is FDispatchable alone.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.InterfaceTypeAttribute((short)(2))]
    [global::System.Runtime.InteropServices.GuidAttribute("F070A862-7D7E-11CF-A8A0-444553540000")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute((short)(4096))]
    public interface _DPopClientEvents
    {
        
        /// <summary>
        /// Connect callback at DispId 1; no arguments flow in either direction.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        void Connect();
        
        /// <summary>
        /// Disconnect callback at DispId 2, also with no arguments.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        void Disconnect();
        
        /// <summary>
        /// ErrorCode, ErrorString and Response are all passed both ways. A handler can return a
        /// value in Response, and the control reads it after the event returns.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        void LastError([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] ref short ErrorCode, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] ref string ErrorString, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] ref short Response);
        
        /// <summary>
        /// DataLength is passed both ways, so a handler can change the value the control reads
        /// back.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        void Read([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] ref short DataLength);
        
        /// <summary>
        /// Cancel callback at DispId 5, with no arguments.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        void Cancel();
        
        /// <summary>
        /// BytesCopied and MessageSize are ints while Percent is a short. Changing any of these
        /// types breaks marshalling against the control's event signature.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(6)]
        void Progress([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] ref int BytesCopied, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] ref int MessageSize, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] ref short Percent);
    }
    
    /// <summary>
    /// These delegates are hidden from COM. Only .NET code subscribes through them, and the sink
    /// forwards COM events to them.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DPopClientEvents_CancelEventHandler();
    
    /// <summary>
    /// The Connect handler takes no arguments, matching its callback.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DPopClientEvents_ConnectEventHandler();
    
    /// <summary>
    /// The Disconnect handler takes no arguments, matching its callback.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DPopClientEvents_DisconnectEventHandler();
    
    /// <summary>
    /// The delegate must keep the same ref and BStr marshalling as _DPopClientEvents.LastError.
    /// Otherwise values a handler changes would not reach the control.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DPopClientEvents_LastErrorEventHandler([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] ref short ErrorCode, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] ref string ErrorString, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] ref short Response);
    
    /// <summary>
    /// The Progress handler keeps the In/Out ref int, int, short signature of
    /// _DPopClientEvents.Progress, so the sink can pass its own parameters straight through.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DPopClientEvents_ProgressEventHandler([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] ref int BytesCopied, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] ref int MessageSize, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] ref short Percent);

    /// <summary>
    /// The Read handler takes one ref short, matching _DPopClientEvents.Read.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DPopClientEvents_ReadEventHandler([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] ref short DataLength);

    /// <summary>
    /// The events carry the Ax wrapper's names (ConnectEvent …), because a C# class cannot declare
    /// an event with the name of its Connect, Disconnect, Read or Cancel method or LastError property.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute((short)(16))]
    public interface _DPopClientEvents_Event
    {
        /// <summary>
        /// TypeLibType 16 on this interface is FHidden, and ComVisible(false) keeps it out of COM,
        /// so these events serve only .NET subscribers. Subscribing to ConnectEvent uses the
        /// delegate type stored in the sink's m_ConnectDelegate.
        /// </summary>
        event PopClientCtrl._DPopClientEvents_ConnectEventHandler ConnectEvent;
        event PopClientCtrl._DPopClientEvents_DisconnectEventHandler DisconnectEvent;
        event PopClientCtrl._DPopClientEvents_LastErrorEventHandler LastErrorEvent;
        event PopClientCtrl._DPopClientEvents_ReadEventHandler ReadEvent;
        event PopClientCtrl._DPopClientEvents_CancelEventHandler CancelEvent;
        event PopClientCtrl._DPopClientEvents_ProgressEventHandler Progress;
    }

    /// <summary>
    /// PopClient shares Guid F070A861 with _DPopClient, so asking the object for this interface
    /// yields the same dispatch interface. CoClass lets C# write new PopClient(), which creates a
    /// PopClientClass. The interface adds no members of its own; it only joins _DPopClient with the
    /// .NET events.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("F070A861-7D7E-11CF-A8A0-444553540000")]
    [global::System.Runtime.InteropServices.CoClassAttribute(typeof(PopClientCtrl.PopClientClass))]
    public interface PopClient : PopClientCtrl._DPopClient, PopClientCtrl._DPopClientEvents_Event
    {
    }

    /// <summary>
    /// Values run from 0 to 6 in steps of one, so they cannot be combined as distinct bits: 1 | 2
    /// gives 3, which is popsCertificateExpired.
    /// </summary>
    public enum enumCertificateStatus { popsCertificateNone = 0, popsCertificateValid = 1, popsCertificateNoMatch = 2, popsCertificateExpired = 3, popsCertificateRevoked = 4, popsCertificateUntrusted = 5, popsCertificateInvalid = 6 }

    /// <summary>
    /// Every member except popsCipherNone is a distinct power of two (1, 2, 4, 8, 0x10 = 16). The
    /// enum has no [Flags] attribute, so a combined value such as popsCipherRC4 | popsCipherDES = 6
    /// prints as "6" from ToString, not as member names.
    /// </summary>
    public enum enumSecureCipher { popsCipherNone = 0, popsCipherRC2 = 1, popsCipherRC4 = 2, popsCipherDES = 4, popsCipherDES3 = 8, popsCipherSkipjack = 0x10 }

    /// <summary>
    /// Hash values are sequential 0, 1 and 2, so popsHashMD5 | popsHashSHA gives 3, which has no
    /// member.
    /// </summary>
    public enum enumSecureHash { popsHashNone = 0, popsHashMD5 = 1, popsHashSHA = 2 }

    /// <summary>
    /// Key exchange values 1, 2 and 4 are distinct bits; no member has the value 3, 5, 6 or 7.
    /// </summary>
    public enum enumSecureKeyExchange { popsKeyExchangeNone = 0, popsKeyExchangeRSA = 1, popsKeyExchangeKEA = 2, popsKeyExchangeDH = 4 }

    /// <summary>
    /// Protocol values 1, 2, 4 and 8 are distinct bits. popsProtocolSSL3 | popsProtocolTLS1 is 10,
    /// which names no member and, without [Flags], prints as "10".
    /// </summary>
    public enum enumSecureProtocol { popsProtocolNone = 0, popsProtocolSSL2 = 1, popsProtocolSSL3 = 2, popsProtocolPCT1 = 4, popsProtocolTLS1 = 8 }
}
