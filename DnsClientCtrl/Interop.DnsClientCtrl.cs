/*
 * Declares the managed view of a COM DNS client control so .NET code can create it, call its
 * dispatch methods and properties, and receive its LastError event. DnsClient, marked with
 * CoClass, lets callers write new DnsClient() to create a DnsClientClass. Calls then reach the
 * control through the _DDnsClient dispatch interface. Event notifications come back through
 * _DDnsClientEvents: a _DDnsClientEvents_SinkHelper implements that interface and forwards each
 * LastError call to the delegate stored in it.
 */
namespace DnsClientCtrl
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Event sink object that the control calls back through _DDnsClientEvents; ClassInterface None
    /// means COM sees only that interface on it.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _DDnsClientEvents_SinkHelper : _DDnsClientEvents
    {
        /// <summary>
        /// Single handler slot; assigning here replaces any earlier handler rather than adding to
        /// it.
        /// </summary>
        public _DDnsClientEvents_LastErrorEventHandler m_LastErrorDelegate;
        /// <summary>
        /// Starts at zero in the constructor; nothing in this code assigns it otherwise.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Receives the control's LastError callback and passes all three arguments by reference,
        /// so a handler that changes them alters the values the control reads back.
        /// </summary>
        public void LastError(ref short ErrorCode, ref string ErrorString, ref short Response)
        {
            // With no handler set the notification is dropped silently and the arguments return
            // unchanged.
            if (this.m_LastErrorDelegate != null)
            {
                this.m_LastErrorDelegate(ref ErrorCode, ref ErrorString, ref Response);
            }
        }

        /// <summary>
        /// Internal, so only code in this assembly can create sinks.
        /// </summary>
        internal _DDnsClientEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_LastErrorDelegate = null;
        }
    }

    /// <summary>
    /// The ComSourceInterfaces string is a null-separated list of event interfaces, ended by two
    /// null characters; here it names only _DDnsClientEvents.
    /// </summary>
    [ComImport, ComSourceInterfaces("DnsClientCtrl._DDnsClientEvents\0\0"), Guid("C5FBB863-7B42-11CF-A8A0-444553540000"), TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FControl), ClassInterface(ClassInterfaceType.None)]
    public class DnsClientClass : _DDnsClient, DnsClient, _DDnsClientEvents_Event
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(-552)]
        public virtual extern void AboutBox();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x15)]
        public virtual extern void Cancel();
        /// <summary>
        /// SpecialName marks this as the getter of an indexed property that C# callers must call as
        /// a method, passing a short index.
        /// </summary>
        [DispId(0x20), SpecialName, MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_HostAlias([In] short Index);
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x21), SpecialName, MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern string get_MailExchanges([In] short Index);
        [DispId(0x16), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Reset();
        /// <summary>
        /// RecordData is both sent and returned, so the string the caller passes in is replaced by
        /// whatever the control writes back; the short result is returned as is.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1f)]
        public virtual extern short Query([In, MarshalAs(UnmanagedType.BStr)] string RecordName, [In] short RecordType, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string RecordData);
        [DispId(1)]
        public virtual extern string HostName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(2)]
        public virtual extern string MailExchange { [return: MarshalAs(UnmanagedType.BStr)] get; }
        /// <summary>
        /// DispId 1 here numbers a member of the event interface, so it does not clash with
        /// HostName's DispId 1 in _DDnsClient.
        /// </summary>
        [DispId(1)]
        public virtual extern event _DDnsClientEvents_LastErrorEventHandler LastError;
    }

    /// <summary>
    /// Late-bound dispatch interface: calls go through IDispatch by the DispId on each member.
    /// </summary>
    [ComImport, Guid("C5FBB861-7B42-11CF-A8A0-444553540000"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _DDnsClient
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(-552)]
        void AboutBox();
        [DispId(0x15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Cancel();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x20)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_HostAlias([In] short Index);
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x21), SpecialName, MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        string get_MailExchanges([In] short Index);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x16)]
        void Reset();
        [DispId(0x1f), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short Query([In, MarshalAs(UnmanagedType.BStr)] string RecordName, [In] short RecordType, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string RecordData);
        [DispId(1)]
        string HostName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// The preferred mail exchanger of HostName's domain (the MX record with the lowest
        /// preference), or an empty string when the domain has none.
        /// </summary>
        [DispId(2)]
        string MailExchange { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    /// <summary>
    /// Outgoing interface the control calls; the sink helper implements it.
    /// </summary>
    [ComImport, Guid("C5FBB862-7B42-11CF-A8A0-444553540000"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _DDnsClientEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void LastError([In, Out] ref short ErrorCode, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string ErrorString, [In, Out] ref short Response);
    }

    /// <summary>
    /// Not visible to COM, so only managed code subscribes with this delegate type.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DDnsClientEvents_LastErrorEventHandler([In, Out] ref short ErrorCode, [MarshalAs(UnmanagedType.BStr), In, Out] ref string ErrorString, [In, Out] ref short Response);

    /// <summary>
    /// Presents LastError as an ordinary .NET event on the DnsClient interface.
    /// </summary>
    [ComVisible(false), TypeLibType((short) 0x10)]
    public interface _DDnsClientEvents_Event
    {
        event _DDnsClientEvents_LastErrorEventHandler LastError;
    }

    /// <summary>
    /// Shares _DDnsClient's GUID.
    /// </summary>
    [ComImport, Guid("C5FBB861-7B42-11CF-A8A0-444553540000"), CoClass(typeof(DnsClientClass))]
    public interface DnsClient : _DDnsClient, _DDnsClientEvents_Event
    {
    }
}
