namespace SmtpClientCtrl
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Receives the control's dispatch events and forwards each one to a managed delegate. A single
    /// helper instance carries all five delegates, so one COM connection can serve several managed
    /// subscriptions.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _DSmtpClientEvents_SinkHelper : _DSmtpClientEvents
    {
        /// <summary>
        /// Connection-point cookie. It starts at 0, and whatever advises this sink must store the
        /// real cookie here so it can unadvise later.
        /// </summary>
        public int m_dwCookie;
        public _DSmtpClientEvents_CancelEventHandler m_CancelDelegate;
        public _DSmtpClientEvents_ConnectEventHandler m_ConnectDelegate;
        public _DSmtpClientEvents_DisconnectEventHandler m_DisconnectDelegate;
        public _DSmtpClientEvents_LastErrorEventHandler m_LastErrorDelegate;
        public _DSmtpClientEvents_ProgressEventHandler m_ProgressDelegate;

        /// <summary>
        /// The constructor is internal, so only this assembly can create sinks. Every delegate
        /// starts null, and an event that arrives before a handler is attached is simply dropped.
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
            // An event with no subscriber is a no-op instead of a null-reference failure inside a
            // COM callback.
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
        /// The arguments are passed by reference end to end, so a handler that assigns to them
        /// writes those values back to the control.
        /// </summary>
        public void LastError(ref short a, ref string b, ref short c)
        {
            if (this.m_LastErrorDelegate != null)
            {
                this.m_LastErrorDelegate(ref a, ref b, ref c);
            }
        }

        public void Progress(ref int a, ref int b, ref short c)
        {
            if (this.m_ProgressDelegate != null)
            {
                this.m_ProgressDelegate(ref a, ref b, ref c);
            }
        }
    }

    /// <summary>
    /// Dispatch ids here and in _DSmtpClient must match the control's type library. Calls are bound
    /// by id, not by method name or position, so a wrong id invokes a different method.
    /// </summary>
    [ComImport, ComSourceInterfaces("SmtpClientCtrl._DSmtpClientEvents\x0\0"), TypeLibType((short) 0x26), Guid("F070A86B-7D7E-11CF-A8A0-444553540000"), ClassInterface((short) 0)]
    public class SmtpClientClass : _DSmtpClient, SmtpClient, _DSmtpClientEvents_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x23)]
        public virtual extern short AddressMail();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2d)]
        public virtual extern short AddRecipient([In, MarshalAs(UnmanagedType.BStr)] string Recipient);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2e)]
        public virtual extern short AppendMessage([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        /// <summary>
        /// -552 is the standard dispatch id for the About box, so it is fixed and not specific to
        /// this control.
        /// </summary>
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
        /// The recipient string is in/out, so after the call the argument may hold the expanded
        /// form returned by the server.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x27)]
        public virtual extern bool Expand([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Recipient);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x28)]
        public virtual extern bool Verify([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Recipient);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2f)]
        public virtual extern short SendMessage([In, MarshalAs(UnmanagedType.BStr)] string From, [In, MarshalAs(UnmanagedType.BStr)] string Recpient, [In, MarshalAs(UnmanagedType.BStr)] string FileName);
        /// <summary>
        /// Length is a 16-bit value, so one call can state at most 32767.
        /// </summary>
        [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short Write([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Buffer, [In] short Length);
        /// <summary>
        /// Both arguments are marshaled as VARIANTs. Length is optional, and leaving it out passes
        /// a missing VARIANT instead of a number.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(50)]
        public virtual extern short WriteBytes([MarshalAs(UnmanagedType.Struct)] object Value, [Optional, MarshalAs(UnmanagedType.Struct)] object Length);
    }

    /// <summary>
    /// Event delegates are hidden from COM. They exist only to type the managed handlers held by
    /// the sink helper.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DSmtpClientEvents_CancelEventHandler();

    [ComVisible(false)]
    public delegate void _DSmtpClientEvents_ConnectEventHandler();

    [ComVisible(false)]
    public delegate void _DSmtpClientEvents_DisconnectEventHandler();

    /// <summary>
    /// All three parameters are in/out, so a handler can change the code, the message or the
    /// response that goes back to the control.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DSmtpClientEvents_LastErrorEventHandler([In, Out] ref short ErrorCode, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string ErrorString, [In, Out] ref short Response);

    /// <summary>
    /// BytesCopied and MessageSize are 32-bit, while Percent is 16-bit.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DSmtpClientEvents_ProgressEventHandler([In, Out] ref int BytesCopied, [In, Out] ref int MessageSize, [In, Out] ref short Percent);

    /// <summary>
    /// These are distinct states, not bit flags. Only smtpsCertificateValid (1) marks an accepted
    /// certificate.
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
    /// The values are single bits (1, 2, 4, 8, 0x10), so several ciphers can be combined with OR.
    /// For example, RC4|DES3 gives 10.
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

    public enum enumSecureHash
    {
        smtpsHashMD5 = 1,
        smtpsHashNone = 0,
        smtpsHashSHA = 2
    }

    /// <summary>
    /// The values are single bits, so key exchange methods can be combined as a mask.
    /// </summary>
    public enum enumSecureKeyExchange
    {
        smtpsKeyExchangeDH = 4,
        smtpsKeyExchangeKEA = 2,
        smtpsKeyExchangeNone = 0,
        smtpsKeyExchangeRSA = 1
    }

    /// <summary>
    /// The values are single bits, so a protocol mask such as SSL3|TLS1 = 10 can allow more than
    /// one protocol.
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
    /// InterfaceType 2 declares a pure dispatch interface, so members are reached through IDispatch
    /// by DispId and declaration order carries no meaning.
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
    }

    /// <summary>
    /// Event dispatch ids 1 to 5 are the ids the control fires. The sink helper's methods are
    /// matched to them through this interface, so renumbering would route events to the wrong
    /// handler.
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
}
