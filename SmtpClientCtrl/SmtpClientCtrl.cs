/*
 * Declares the managed view of a COM SMTP client control and the code that routes its events back
 * into .NET. Calls on SmtpClientClass or the SmtpClient interface go through the runtime to the
 * control. Each member is matched by its DispId, strings are marshaled as BSTRs, and most methods
 * return a short code. Events travel the other way: _DSmtpClientEvents_SinkHelper implements the
 * event dispatch interface and forwards each callback to a delegate field. Those delegate types
 * are the same ones exposed as events on _DSmtpClientEvents_Event, and the enums type the
 * secure-connection and certificate properties.
 */
namespace SmtpClientCtrl
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterfaceType.None means no class interface is generated, so COM reaches this helper
    /// only through _DSmtpClientEvents. Its methods are matched to the control's callbacks by the
    /// DispIds on that interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _DSmtpClientEvents_SinkHelper : _DSmtpClientEvents
    {
        /// <summary>
        /// This field is public, so code outside the class can set and read it. Inside the class,
        /// only the constructor touches it, and it sets it to zero.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Each delegate field holds the handler for one callback method below, and a null field
        /// means that callback does nothing. Assigning a field replaces its handler, so several
        /// handlers can share one field only as a combined multicast delegate.
        /// </summary>
        public _DSmtpClientEvents_CancelEventHandler m_CancelDelegate;
        public _DSmtpClientEvents_ConnectEventHandler m_ConnectDelegate;
        public _DSmtpClientEvents_DisconnectEventHandler m_DisconnectDelegate;
        public _DSmtpClientEvents_LastErrorEventHandler m_LastErrorDelegate;
        public _DSmtpClientEvents_ProgressEventHandler m_ProgressDelegate;

        /// <summary>
        /// The constructor is internal, so only code in this assembly can create a helper. A new
        /// helper has cookie zero and every delegate null, so each incoming callback is ignored
        /// until its field is assigned.
        /// </summary>
        internal _DSmtpClientEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ProgressDelegate = null;
            this.m_CancelDelegate = null;
            this.m_LastErrorDelegate = null;
            this.m_DisconnectDelegate = null;
            this.m_ConnectDelegate = null;
        }

        public void Cancel()
        {
            // The null check keeps a callback with no handler from throwing NullReferenceException
            // back into the control. Connect, Disconnect, LastError and Progress follow the same
            // pattern.
            if (this.m_CancelDelegate != null)
            {
                this.m_CancelDelegate();
            }
        }

        public void Connect()
        {
            if (this.m_ConnectDelegate != null)
            {
                this.m_ConnectDelegate();
            }
        }

        public void Disconnect()
        {
            if (this.m_DisconnectDelegate != null)
            {
                this.m_DisconnectDelegate();
            }
        }

        /// <summary>
        /// Arguments are passed by reference here and again into the delegate. A handler that
        /// assigns ErrorCode, ErrorString or Response therefore changes the values the control sees
        /// when the call returns. For example, a handler that sets Response to 1 hands back 1
        /// instead of the value the control sent.
        /// </summary>
        public void LastError(ref short ErrorCode, ref string ErrorString, ref short Response)
        {
            if (this.m_LastErrorDelegate != null)
            {
                this.m_LastErrorDelegate(ref ErrorCode, ref ErrorString, ref Response);
            }
        }

        /// <summary>
        /// BytesCopied and MessageSize arrive as int and Percent as short, all by reference, as in
        /// LastError. With 512 of 2048 bytes copied, a handler sees 512, 2048 and whatever Percent
        /// the control supplies, because this method computes nothing itself.
        /// </summary>
        public void Progress(ref int BytesCopied, ref int MessageSize, ref short Percent)
        {
            if (this.m_ProgressDelegate != null)
            {
                this.m_ProgressDelegate(ref BytesCopied, ref MessageSize, ref Percent);
            }
        }
    }

    /// <summary>
    /// This is a ComImport class: creating it asks COM for the control named by the Guid, and none
    /// of its members has a managed body. ComSourceInterfaces names _DSmtpClientEvents as the
    /// outgoing interface the control raises callbacks on, and that is what links the extern events
    /// at the end of the class to those callbacks.
    /// </summary>
    [ComImport, ComSourceInterfaces("SmtpClientCtrl._DSmtpClientEvents\x0\0"), TypeLibType((short) 0x26), Guid("F070A86B-7D7E-11CF-A8A0-444553540000"), ClassInterface((short) 0)]
    public class SmtpClientClass : _DSmtpClient, SmtpClient, _DSmtpClientEvents_Event
    {
        /// <summary>
        /// InternalCall with MethodCodeType.Runtime leaves the body to the runtime, which forwards
        /// the call to the COM object. The control matches calls by DispId, so that number must
        /// keep agreeing with the control even if the method is renamed or moved.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x23)]
        public virtual extern short AddressMail();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2d)]
        public virtual extern short AddRecipient([In, MarshalAs(UnmanagedType.BStr)] string Recipient);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2e)]
        public virtual extern short AppendMessage([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [DispId(-552), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AboutBox();
        [DispId(0x35), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short Authenticate([In, MarshalAs(UnmanagedType.BStr)] string UserName, [In, MarshalAs(UnmanagedType.BStr)] string Password);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x21)]
        public virtual extern short Connect();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x22)]
        public virtual extern short Disconnect();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x24)]
        public virtual extern short SendMail();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x25)]
        public virtual extern short Reset();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x26)]
        public virtual extern void Cancel();
        /// <summary>
        /// Expand and Verify return bool rather than a short code. They take Recipient by reference
        /// as an in/out BSTR, so the control can hand back a different string in the same variable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x27)]
        public virtual extern bool Expand([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Recipient);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x28)]
        public virtual extern bool Verify([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Recipient);
        /// <summary>
        /// This method takes the sender, recipient and file name in one call. The second parameter
        /// is named Recpient, so callers using named arguments must write it that way.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2f)]
        public virtual extern short SendMessage([In, MarshalAs(UnmanagedType.BStr)] string From, [In, MarshalAs(UnmanagedType.BStr)] string Recpient, [In, MarshalAs(UnmanagedType.BStr)] string FileName);
        /// <summary>
        /// Buffer goes in and out as a BSTR alongside a separate Length. Because Length is a short,
        /// it cannot exceed 32767.
        /// </summary>
        [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short Write([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Buffer, [In] short Length);
        /// <summary>
        /// Both parameters are object marshaled as UnmanagedType.Struct, so they cross as VARIANTs
        /// and can carry any value a variant holds. Length is marked Optional, so a C# caller may
        /// leave it out.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(50)]
        public virtual extern short WriteBytes([MarshalAs(UnmanagedType.Struct)] object Value, [Optional, MarshalAs(UnmanagedType.Struct)] object Length);
        /// <summary>
        /// Every property is declared with both get and set. The DispIds do not follow declaration
        /// order (Connected is 14, Debug is 4), so any new member must take its number from the
        /// control, not from its position.
        /// </summary>
        [DispId(1)] public virtual extern short Action { get; set; }
        [DispId(2)] public virtual extern string Address { get; set; }
        [DispId(3)] public virtual extern bool Blocking { get; set; }
        [DispId(14)] public virtual extern bool Connected { get; set; }
        [DispId(15)] public virtual extern string DateStamp { get; set; }
        [DispId(4)] public virtual extern bool Debug { get; set; }
        [DispId(5)] public virtual extern string Domain { get; set; }
        [DispId(16)] public virtual extern short Handle { get; set; }
        [DispId(6)] public virtual extern string HostAddress { get; set; }
        [DispId(7)] public virtual extern string HostName { get; set; }
        [DispId(17)] public virtual extern bool IsBlocked { get; set; }
        [DispId(18)] public virtual extern bool IsClosed { get; set; }
        [DispId(19)] public virtual extern bool IsWritable { get; set; }
        /// <summary>
        /// The LastError property (DispId 8) belongs to _DSmtpClient, while the LastError callback
        /// (DispId 3) belongs to _DSmtpClientEvents. Dispatch IDs only need to be unique within one
        /// interface, which is also why DispId 1 appears on both Action and ConnectEvent.
        /// </summary>
        [DispId(8)] public virtual extern short LastError { get; set; }
        [DispId(20)] public virtual extern string LocalAddress { get; set; }
        [DispId(21)] public virtual extern string LocalName { get; set; }
        [DispId(9)] public virtual extern short RemotePort { get; set; }
        [DispId(10)] public virtual extern string RemoteService { get; set; }
        [DispId(22)] public virtual extern short ResultCode { get; set; }
        [DispId(23)] public virtual extern string ResultString { get; set; }
        [DispId(24)] public virtual extern short Socket { get; set; }
        [DispId(25)] public virtual extern string SendData { get; set; }
        [DispId(11)] public virtual extern short SendLen { get; set; }
        [DispId(26)] public virtual extern short State { get; set; }
        [DispId(12)] public virtual extern short Timeout { get; set; }
        [DispId(27)] public virtual extern string Vendor { get; set; }
        [DispId(28)] public virtual extern string Version { get; set; }
        [DispId(29)] public virtual extern string Recipient { get; set; }
        [DispId(13)] public virtual extern bool AutoResolve { get; set; }
        [DispId(30)] public virtual extern string Library { get; set; }
        [DispId(31)] public virtual extern short SocketError { get; set; }
        [DispId(41)] public virtual extern bool Trace { get; set; }
        [DispId(42)] public virtual extern string TraceFile { get; set; }
        [DispId(43)] public virtual extern int TraceFlags { get; set; }
        [DispId(44)] public virtual extern string FileName { get; set; }
        [DispId(48)] public virtual extern bool Extended { get; set; }
        [DispId(49)] public virtual extern bool ReturnReceipt { get; set; }
        [DispId(51)] public virtual extern string Password { get; set; }
        [DispId(52)] public virtual extern string UserName { get; set; }
        [DispId(54)] public virtual extern bool Secure { get; set; }
        /// <summary>
        /// These four properties are typed with the enums declared below. A cast can still store a
        /// number that matches no member, because the enum type does no range check.
        /// </summary>
        [DispId(55)] public virtual extern enumSecureCipher SecureCipher { get; set; }
        [DispId(56)] public virtual extern enumSecureHash SecureHash { get; set; }
        [DispId(57)] public virtual extern enumSecureKeyExchange SecureKeyExchange { get; set; }
        [DispId(58)] public virtual extern enumSecureProtocol SecureProtocol { get; set; }
        [DispId(59)] public virtual extern short CipherStrength { get; set; }
        [DispId(60)] public virtual extern short HashStrength { get; set; }
        [DispId(61)] public virtual extern string CertificateIssued { get; set; }
        [DispId(62)] public virtual extern string CertificateExpires { get; set; }
        [DispId(63)] public virtual extern string CertificateIssuer { get; set; }
        [DispId(64)] public virtual extern string CertificateSubject { get; set; }
        [DispId(65)] public virtual extern enumCertificateStatus CertificateStatus { get; set; }
        /// <summary>
        /// MessageSize is an int, like the MessageSize argument of the Progress callback, while
        /// most numeric properties here are short.
        /// </summary>
        [DispId(66)] public virtual extern int MessageSize { get; set; }
        /// <summary>
        /// These extern events carry the DispIds of the _DSmtpClientEvents methods: Connect 1,
        /// Disconnect 2, LastError 3, Cancel 4 and Progress 5. The runtime supplies add and remove,
        /// and each handler must have the matching delegate type declared below.
        /// </summary>
        [DispId(1)] public virtual extern event _DSmtpClientEvents_ConnectEventHandler ConnectEvent;
        [DispId(2)] public virtual extern event _DSmtpClientEvents_DisconnectEventHandler DisconnectEvent;
        [DispId(3)] public virtual extern event _DSmtpClientEvents_LastErrorEventHandler LastErrorEvent;
        [DispId(4)] public virtual extern event _DSmtpClientEvents_CancelEventHandler CancelEvent;
        [DispId(5)] public virtual extern event _DSmtpClientEvents_ProgressEventHandler Progress;
    }

    /// <summary>
    /// ComVisible(false) keeps these delegates out of what COM sees. They serve only as the managed
    /// handler types for the events and for the sink helper's fields.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DSmtpClientEvents_CancelEventHandler();

    [ComVisible(false)]
    public delegate void _DSmtpClientEvents_ConnectEventHandler();

    [ComVisible(false)]
    public delegate void _DSmtpClientEvents_DisconnectEventHandler();

    /// <summary>
    /// [In, Out] on each ref parameter marks it to be copied both ways across the COM boundary.
    /// This matches the LastError method of _DSmtpClientEvents, so a handler's changes return to
    /// the control.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DSmtpClientEvents_LastErrorEventHandler([In, Out] ref short ErrorCode, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string ErrorString, [In, Out] ref short Response);

    /// <summary>
    /// This delegate has the same parameter types and directions as the Progress callback, so the
    /// sink helper can pass its ref arguments straight through.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DSmtpClientEvents_ProgressEventHandler([In, Out] ref int BytesCopied, [In, Out] ref int MessageSize, [In, Out] ref short Percent);

    /// <summary>
    /// The members are listed out of numeric order, but their values cover 0 to 6 with no gaps. An
    /// uninitialized variable of this type holds 0, which is smtpsCertificateNone.
    /// </summary>
    public enum enumCertificateStatus
    {
        smtpsCertificateExpired = 3,
        smtpsCertificateInvalid = 6,
        smtpsCertificateNone = 0,
        smtpsCertificateNoMatch = 2,
        smtpsCertificateRevoked = 4,
        smtpsCertificateUntrusted = 5,
        smtpsCertificateValid = 1
    }

    /// <summary>
    /// Every nonzero value is a distinct single bit (1, 2, 4, 8, 0x10). The type has no Flags
    /// attribute, so ToString on a combined value such as 6 prints "6" rather than member names.
    /// </summary>
    public enum enumSecureCipher
    {
        smtpsCipherDES = 4,
        smtpsCipherDES3 = 8,
        smtpsCipherNone = 0,
        smtpsCipherRC2 = 1,
        smtpsCipherRC4 = 2,
        smtpsCipherSkipjack = 0x10
    }

    /// <summary>
    /// 0 is the none member here, so default(enumSecureHash) is smtpsHashNone, as with the other
    /// secure enums.
    /// </summary>
    public enum enumSecureHash
    {
        smtpsHashMD5 = 1,
        smtpsHashNone = 0,
        smtpsHashSHA = 2
    }

    /// <summary>
    /// Values 1, 2 and 4 are single bits as well, and 0 is the none member.
    /// </summary>
    public enum enumSecureKeyExchange
    {
        smtpsKeyExchangeDH = 4,
        smtpsKeyExchangeKEA = 2,
        smtpsKeyExchangeNone = 0,
        smtpsKeyExchangeRSA = 1
    }

    /// <summary>
    /// These are single bits too: SSL2 is 1, SSL3 2, PCT1 4 and TLS1 8. An == test against one
    /// member is false for any value with more than one bit set, such as 3.
    /// </summary>
    public enum enumSecureProtocol
    {
        smtpsProtocolNone = 0,
        smtpsProtocolPCT1 = 4,
        smtpsProtocolSSL2 = 1,
        smtpsProtocolSSL3 = 2,
        smtpsProtocolTLS1 = 8
    }

    /// <summary>
    /// This interface declares the same members and DispIds as SmtpClientClass, which implements
    /// it. The compiler rejects a signature that differs between the two, but it does not check
    /// that their DispIds match.
    /// </summary>
    [ComImport, TypeLibType((short) 0x1010), InterfaceType((short) 2), Guid("F070A869-7D7E-11CF-A8A0-444553540000")]
    public interface _DSmtpClient
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x23)]
        short AddressMail();
        [DispId(0x2d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short AddRecipient([In, MarshalAs(UnmanagedType.BStr)] string Recipient);
        [DispId(0x2e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short AppendMessage([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [DispId(-552), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AboutBox();
        [DispId(0x35), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short Authenticate([In, MarshalAs(UnmanagedType.BStr)] string UserName, [In, MarshalAs(UnmanagedType.BStr)] string Password);
        [DispId(0x21), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short Connect();
        [DispId(0x22), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short Disconnect();
        [DispId(0x24), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short SendMail();
        [DispId(0x25), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short Reset();
        [DispId(0x26), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Cancel();
        [DispId(0x27), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Expand([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Recipient);
        [DispId(0x28), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Verify([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Recipient);
        [DispId(0x2f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short SendMessage([In, MarshalAs(UnmanagedType.BStr)] string From, [In, MarshalAs(UnmanagedType.BStr)] string Recpient, [In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short Write([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Buffer, [In] short Length);
        [DispId(50), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short WriteBytes([MarshalAs(UnmanagedType.Struct)] object Value, [Optional, MarshalAs(UnmanagedType.Struct)] object Length);
        [DispId(1)] short Action { get; set; }
        [DispId(2)] string Address { get; set; }
        [DispId(3)] bool Blocking { get; set; }
        [DispId(14)] bool Connected { get; set; }
        [DispId(15)] string DateStamp { get; set; }
        [DispId(4)] bool Debug { get; set; }
        [DispId(5)] string Domain { get; set; }
        [DispId(16)] short Handle { get; set; }
        [DispId(6)] string HostAddress { get; set; }
        [DispId(7)] string HostName { get; set; }
        [DispId(17)] bool IsBlocked { get; set; }
        [DispId(18)] bool IsClosed { get; set; }
        [DispId(19)] bool IsWritable { get; set; }
        [DispId(8)] short LastError { get; set; }
        [DispId(20)] string LocalAddress { get; set; }
        [DispId(21)] string LocalName { get; set; }
        [DispId(9)] short RemotePort { get; set; }
        [DispId(10)] string RemoteService { get; set; }
        [DispId(22)] short ResultCode { get; set; }
        [DispId(23)] string ResultString { get; set; }
        [DispId(24)] short Socket { get; set; }
        [DispId(25)] string SendData { get; set; }
        [DispId(11)] short SendLen { get; set; }
        [DispId(26)] short State { get; set; }
        [DispId(12)] short Timeout { get; set; }
        [DispId(27)] string Vendor { get; set; }
        [DispId(28)] string Version { get; set; }
        [DispId(29)] string Recipient { get; set; }
        [DispId(13)] bool AutoResolve { get; set; }
        [DispId(30)] string Library { get; set; }
        [DispId(31)] short SocketError { get; set; }
        [DispId(41)] bool Trace { get; set; }
        [DispId(42)] string TraceFile { get; set; }
        [DispId(43)] int TraceFlags { get; set; }
        [DispId(44)] string FileName { get; set; }
        [DispId(48)] bool Extended { get; set; }
        [DispId(49)] bool ReturnReceipt { get; set; }
        [DispId(51)] string Password { get; set; }
        [DispId(52)] string UserName { get; set; }
        [DispId(54)] bool Secure { get; set; }
        [DispId(55)] enumSecureCipher SecureCipher { get; set; }
        [DispId(56)] enumSecureHash SecureHash { get; set; }
        [DispId(57)] enumSecureKeyExchange SecureKeyExchange { get; set; }
        [DispId(58)] enumSecureProtocol SecureProtocol { get; set; }
        [DispId(59)] short CipherStrength { get; set; }
        [DispId(60)] short HashStrength { get; set; }
        [DispId(61)] string CertificateIssued { get; set; }
        [DispId(62)] string CertificateExpires { get; set; }
        [DispId(63)] string CertificateIssuer { get; set; }
        [DispId(64)] string CertificateSubject { get; set; }
        [DispId(65)] enumCertificateStatus CertificateStatus { get; set; }
        [DispId(66)] int MessageSize { get; set; }
    }

    /// <summary>
    /// The control calls this outgoing interface, and the sink helper implements it. The control
    /// picks which callback to invoke by DispId, not by declaration order: Cancel, listed first, is
    /// 4.
    /// </summary>
    [ComImport, InterfaceType((short) 2), Guid("F070A86A-7D7E-11CF-A8A0-444553540000"), TypeLibType((short) 0x1000)]
    public interface _DSmtpClientEvents
    {
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Cancel();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void Connect();
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Disconnect();
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void LastError([In, Out] ref short ErrorCode, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string ErrorString, [In, Out] ref short Response);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Progress([In, Out] ref int BytesCopied, [In, Out] ref int MessageSize, [In, Out] ref short Percent);
    }

    /// <summary>
    /// The events carry the Ax wrapper's names (ConnectEvent …), because a C# class cannot declare
    /// an event with the name of its Connect, Disconnect or Cancel method or LastError property.
    /// </summary>
    [ComVisible(false), TypeLibType((short) 0x10)]
    public interface _DSmtpClientEvents_Event
    {
        event _DSmtpClientEvents_ConnectEventHandler ConnectEvent;
        event _DSmtpClientEvents_DisconnectEventHandler DisconnectEvent;
        event _DSmtpClientEvents_LastErrorEventHandler LastErrorEvent;
        event _DSmtpClientEvents_CancelEventHandler CancelEvent;
        /// <summary>
        /// Progress keeps its plain name because _DSmtpClient has no member called Progress for it
        /// to clash with.
        /// </summary>
        event _DSmtpClientEvents_ProgressEventHandler Progress;
    }

    /// <summary>
    /// This interface shares its Guid with _DSmtpClient, so it names the same COM interface while
    /// also bringing in the events. CoClass lets C# code write new SmtpClient(), which creates a
    /// SmtpClientClass instance.
    /// </summary>
    [ComImport, Guid("F070A869-7D7E-11CF-A8A0-444553540000"), CoClass(typeof(SmtpClientClass))]
    public interface SmtpClient : _DSmtpClient, _DSmtpClientEvents_Event
    {
    }
}
