/*
 * Exposes a message-client control to Windows Forms code through an AxHost-derived wrapper. The
 * constructor creates a control object and stores it in ocx, and AttachInterfaces may later
 * replace it with the result of GetOcx. Every property and method follows one pattern: check ocx
 * for null, then forward the call unchanged and return the control's result. The wrapper adds no
 * validation, caching or error translation. For events, CreateSink connects a multicaster built
 * around this wrapper to the control's event interface through a ConnectionPointCookie, the
 * internal Raise methods re-raise them as public .NET events, and DetachSink ends that connection.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.ComponentModel;
namespace AxPopClientCtrl
{
    /// <summary>
    /// The CLSID here must match the string passed to the base constructor, or the host creates a
    /// different COM class than the one the attribute declares.
    /// </summary>
    [AxHost.Clsid("{f070a863-7d7e-11cf-a8a0-444553540000}")]
    [DesignTimeVisible(true)]
    [DefaultEvent("ConnectEvent")]
    public class AxPopClient 
        : AxHost
    {
        /// <summary>
        /// Typed interface to the live control. It stays null until AttachInterfaces succeeds, and
        /// it is checked before every call.
        /// </summary>
        private PopClientCtrl._DPopClient ocx = null;
        /// <summary>
        /// Sink object built in CreateSink and given to the connection point, together with the
        /// control, as the target of the control's events. It is assigned only in CreateSink and
        /// read only there. If its construction throws, the field stays null and no cookie is
        /// created.
        /// </summary>
        private AxPopClientEventMulticaster eventMulticaster;
        /// <summary>
        /// Holds the event connection so that DetachSink can release it. It is null if CreateSink
        /// failed.
        /// </summary>
        private ConnectionPointCookie cookie;
        /// <summary>
        /// The base constructor receives the class id as a bare string without braces, which AxHost
        /// uses to identify the COM class to host. Once the body below has run, ocx is non-null, so
        /// every member forwards to the object created here even before AttachInterfaces runs.
        /// </summary>
        public AxPopClient() :
            base("f070a863-7d7e-11cf-a8a0-444553540000")
        {
            // Routes the designer's About box command to the control's own AboutBox method.
            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
            // Mono's AxHost never creates the ActiveX control, so the stand-in is attached here.
            ocx = new PowerTCP.PopClientControl();
        }
        /// <summary>
        /// Hidden from designer serialization, so values set at design time are not written into
        /// the form's code and must be set at run time. The same applies to every property below.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1)]
        public virtual System.Int16 Action
        {
            // The getter reads the control's property of the same name on every access and returns
            // it as is. Nothing is cached, so two reads in a row can differ if the control changes
            // the value between them.
            get
            {
                // This null check repeats in every accessor, so using the wrapper before the
                // control handle exists fails fast with the member name and the access kind.
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Action", AxHost.ActiveXInvokeKind.PropertyGet);
                // Action is a 16-bit value, returned exactly as the control reports it. The
                // wrapper does not map it to named constants.
                return ocx.Action;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Action", AxHost.ActiveXInvokeKind.PropertySet);
                // Any Int16 from -32768 to 32767 is passed through without a range check. What a
                // given value does is decided entirely by the control.
                ocx.Action = value;
            }
        }
        /// <summary>
        /// DispId gives the dispatch id reported for this member. The ids do not follow source
        /// order: Connected is 18 while the members around it are 1 and 2. Reordering the
        /// properties in this file therefore leaves the ids unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(18)]
        public virtual System.Boolean Connected
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Connected", AxHost.ActiveXInvokeKind.PropertyGet);
                // Returns the control's current flag. The wrapper keeps no copy, so this matches
                // whatever the control holds at the moment of the call.
                return ocx.Connected;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Connected", AxHost.ActiveXInvokeKind.PropertySet);
                // Connected can be written as well as read. The bool goes straight to the control,
                // and the setter returns without checking whether the connection state actually
                // changed.
                ocx.Connected = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(2)]
        public virtual System.Boolean Debug
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Debug", AxHost.ActiveXInvokeKind.PropertyGet);
                // Like every Boolean property here, the value is read from the control with no
                // conversion or default applied by the wrapper.
                return ocx.Debug;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Debug", AxHost.ActiveXInvokeKind.PropertySet);
                // true or false goes directly to the control. The wrapper triggers no other side
                // effect on its own.
                ocx.Debug = value;
            }
        }
        /// <summary>
        /// Exposed as CtlHandle rather than Handle because Control, which AxHost derives from,
        /// already defines an IntPtr Handle for the window. This property carries the control's own
        /// 16-bit Handle value instead.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(19)]
        public virtual System.Int16 CtlHandle
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CtlHandle", AxHost.ActiveXInvokeKind.PropertyGet);
                // Reads ocx.Handle, an Int16, not this wrapper's window handle, which is an
                // IntPtr. The two values also have different types.
                return ocx.Handle;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CtlHandle", AxHost.ActiveXInvokeKind.PropertySet);
                // Writing CtlHandle assigns the control's Handle property. The wrapper's window
                // handle is not touched by this setter.
                ocx.Handle = value;
            }
        }
        /// <summary>
        /// String properties forward null and empty strings as given. The wrapper neither trims nor
        /// validates the text before it reaches the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(3)]
        public virtual System.String HostAddress
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("HostAddress", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.HostAddress;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("HostAddress", AxHost.ActiveXInvokeKind.PropertySet);
                // HostAddress and HostName are separate properties. The wrapper keeps no link
                // between them, so any relation between the two values comes only from the
                // control.
                ocx.HostAddress = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(4)]
        public virtual System.String HostName
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("HostName", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.HostName;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("HostName", AxHost.ActiveXInvokeKind.PropertySet);
                // Assigns the text as is. No name resolution happens in the wrapper, whatever the
                // AutoResolve property is set to.
                ocx.HostName = value;
            }
        }
        /// <summary>
        /// Although this reads like a status flag, the wrapper also exposes a setter that forwards
        /// the value. Whether the control accepts a written value is up to the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(20)]
        public virtual System.Boolean IsBlocked
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IsBlocked", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.IsBlocked;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IsBlocked", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.IsBlocked = value;
            }
        }
        /// <summary>
        /// IsClosed is forwarded on its own. The wrapper does not derive it from Connected or
        /// IsBlocked, and does not keep it consistent with them.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(21)]
        public virtual System.Boolean IsClosed
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IsClosed", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.IsClosed;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IsClosed", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.IsClosed = value;
            }
        }
        /// <summary>
        /// IsReadable is read fresh from the control each time, so a value captured earlier may be
        /// out of date by the time it is used.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(22)]
        public virtual System.Boolean IsReadable
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IsReadable", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.IsReadable;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IsReadable", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.IsReadable = value;
            }
        }
        /// <summary>
        /// Each access reads LastError from the control. Raising LastErrorEvent through
        /// RaiseOnLastErrorEvent does not update or read this property.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(5)]
        public virtual System.Int16 LastError
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LastError", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastError;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LastError", AxHost.ActiveXInvokeKind.PropertySet);
                // A caller can overwrite LastError directly. The wrapper forwards the value and
                // does not reset it at any other point.
                ocx.LastError = value;
            }
        }
        /// <summary>
        /// A Boolean option forwarded both ways with no default supplied by the wrapper. Its
        /// initial value is whatever the control reports.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(6)]
        public virtual System.Boolean LineBreak
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LineBreak", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LineBreak;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LineBreak", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LineBreak = value;
            }
        }
        /// <summary>
        /// LocalAddress and LocalName follow the same pattern as the Host pair above: two
        /// independent forwards with no link between them in the wrapper.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(23)]
        public virtual System.String LocalAddress
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LocalAddress", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LocalAddress;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LocalAddress", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LocalAddress = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(24)]
        public virtual System.String LocalName
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LocalName", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LocalName;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LocalName", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LocalName = value;
            }
        }
        /// <summary>
        /// Message is an Int16 like the other message numbers in this wrapper, so values range from
        /// -32768 to 32767.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(7)]
        public virtual System.Int16 Message
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Message", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Message;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Message", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Message = value;
            }
        }
        /// <summary>
        /// A 16-bit count, so message numbers above 32767 cannot be represented through this
        /// wrapper.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(25)]
        public virtual System.Int16 MessageCount
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MessageCount", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.MessageCount;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MessageCount", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.MessageCount = value;
            }
        }
        /// <summary>
        /// A 32-bit size, unlike the 16-bit message numbers.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(26)]
        public virtual System.Int32 MessageSize
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MessageSize", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.MessageSize;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MessageSize", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.MessageSize = value;
            }
        }
        /// <summary>
        /// Forwarded as a plain string, so the value stays in managed memory for as long as the
        /// string lives.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(8)]
        public virtual System.String Password
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Password", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Password;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Password", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Password = value;
            }
        }
        /// <summary>
        /// RecvData is a string of any length, but RecvLen below is an Int16. A length above 32767
        /// cannot be reported through that property.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(27)]
        public virtual System.String RecvData
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RecvData", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.RecvData;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RecvData", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.RecvData = value;
            }
        }
        /// <summary>
        /// RecvLen is returned as the control reports it. The wrapper does not compute it from
        /// RecvData.Length.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(9)]
        public virtual System.Int16 RecvLen
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RecvLen", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.RecvLen;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RecvLen", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.RecvLen = value;
            }
        }
        /// <summary>
        /// Another 16-bit value forwarded in both directions. Nothing in the wrapper ties it to
        /// RecvLen or RecvData.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(28)]
        public virtual System.Int16 RecvNext
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RecvNext", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.RecvNext;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RecvNext", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.RecvNext = value;
            }
        }
        /// <summary>
        /// RemotePort is Int16, so a port such as 40000 exceeds Int16.MaxValue of 32767 and cannot
        /// be assigned without an explicit cast.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(10)]
        public virtual System.Int16 RemotePort
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RemotePort", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.RemotePort;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RemotePort", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.RemotePort = value;
            }
        }
        /// <summary>
        /// ResultCode and ResultString are read by separate calls to the control. Reading both
        /// gives two snapshots that may not come from the same moment.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(29)]
        public virtual System.Int16 ResultCode
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ResultCode", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ResultCode;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ResultCode", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ResultCode = value;
            }
        }
        /// <summary>
        /// Returned exactly as the control supplies it. The wrapper adds no formatting and no
        /// lookup from ResultCode.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(30)]
        public virtual System.String ResultString
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ResultString", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ResultString;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ResultString", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ResultString = value;
            }
        }
        /// <summary>
        /// Socket is exposed as an Int16 and forwarded unchanged. The wrapper does not wrap it in
        /// any managed socket type.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(31)]
        public virtual System.Int16 Socket
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Socket", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Socket;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Socket", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Socket = value;
            }
        }
        /// <summary>
        /// Named CtlState but forwards to the control's State property, so code that searches for
        /// State on the control will not find that name here.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(32)]
        public virtual System.Int16 CtlState
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CtlState", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.State;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CtlState", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.State = value;
            }
        }
        /// <summary>
        /// Timeout is an Int16 passed through without interpretation. Its unit and meaning are
        /// decided by the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(11)]
        public virtual System.Int16 Timeout
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Timeout", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Timeout;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Timeout", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Timeout = value;
            }
        }
        /// <summary>
        /// Forwarded like Password, with the value held as a plain managed string for as long as
        /// the caller keeps it.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(12)]
        public virtual System.String Username
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Username", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Username;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Username", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Username = value;
            }
        }
        /// <summary>
        /// Vendor and Version both have setters that forward to the control like every other
        /// property. The wrapper does not stop callers from writing them.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(33)]
        public virtual System.String Vendor
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Vendor", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Vendor;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Vendor", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Vendor = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(34)]
        public virtual System.String Version
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Version", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Version;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Version", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Version = value;
            }
        }
        /// <summary>
        /// A string forwarded unchanged. The wrapper does not resolve it into a RemotePort value.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(13)]
        public virtual System.String RemoteService
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RemoteService", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.RemoteService;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RemoteService", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.RemoteService = value;
            }
        }
        /// <summary>
        /// AutoResolve is forwarded as a plain bool. Any resolving it enables happens inside the
        /// control, not in this class.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(14)]
        public virtual System.Boolean AutoResolve
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("AutoResolve", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.AutoResolve;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("AutoResolve", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.AutoResolve = value;
            }
        }
        /// <summary>
        /// Library is a string property forwarded both ways. The wrapper does not load or check
        /// anything based on its value.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(35)]
        public virtual System.String Library
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Library", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Library;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Library", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Library = value;
            }
        }
        /// <summary>
        /// Binary and MultiLine are independent Boolean options. The wrapper applies no rule
        /// between them or between either and LineBreak.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(15)]
        public virtual System.Boolean Binary
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Binary", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Binary;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Binary", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Binary = value;
            }
        }
        /// <summary>
        /// Blocking is forwarded to the control. The wrapper methods below call straight through
        /// either way and never wait or loop on their own.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(16)]
        public virtual System.Boolean Blocking
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Blocking", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Blocking;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Blocking", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Blocking = value;
            }
        }
        /// <summary>
        /// SocketError is an Int16 kept apart from LastError. The wrapper reads each from its own
        /// property on the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(36)]
        public virtual System.Int16 SocketError
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SocketError", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SocketError;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SocketError", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.SocketError = value;
            }
        }
        /// <summary>
        /// Command is a plain string sent to the control unchanged. No quoting or line ending is
        /// added by the wrapper.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(17)]
        public virtual System.String Command
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Command", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Command;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Command", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Command = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(37)]
        public virtual System.Boolean MultiLine
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MultiLine", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.MultiLine;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MultiLine", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.MultiLine = value;
            }
        }
        /// <summary>
        /// Trace, TraceFile and TraceFlags are three separate forwards. The wrapper does not open
        /// or write any file itself.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(45)]
        public virtual System.Boolean Trace
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Trace", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Trace;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Trace", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Trace = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(46)]
        public virtual System.String TraceFile
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("TraceFile", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.TraceFile;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("TraceFile", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.TraceFile = value;
            }
        }
        /// <summary>
        /// TraceFlags is an Int32, wider than most numeric options here, so values up to 2147483647
        /// pass through.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(47)]
        public virtual System.Int32 TraceFlags
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("TraceFlags", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.TraceFlags;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("TraceFlags", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.TraceFlags = value;
            }
        }
        /// <summary>
        /// FileName is independent of the fileName arguments of SendMessage and StoreMessage, which
        /// are passed directly and do not read or change this property.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(49)]
        public virtual System.String FileName
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("FileName", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.FileName;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("FileName", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.FileName = value;
            }
        }
        /// <summary>
        /// SendData and SendLen are forwarded separately. The wrapper does not set SendLen from the
        /// length of SendData.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(50)]
        public virtual System.String SendData
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SendData", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SendData;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SendData", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.SendData = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(51)]
        public virtual System.Int16 SendLen
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SendLen", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SendLen;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SendLen", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.SendLen = value;
            }
        }
        /// <summary>
        /// LastMessage is an Int16 like MessageCount, so it shares the 32767 limit on message
        /// numbers.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(55)]
        public virtual System.Int16 LastMessage
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LastMessage", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastMessage;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LastMessage", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LastMessage = value;
            }
        }
        /// <summary>
        /// MailboxSize is an Int32, like MessageSize, so totals up to 2147483647 can be returned.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(56)]
        public virtual System.Int32 MailboxSize
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MailboxSize", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.MailboxSize;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MailboxSize", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.MailboxSize = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(57)]
        public virtual System.String MessageFrom
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MessageFrom", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.MessageFrom;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MessageFrom", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.MessageFrom = value;
            }
        }
        /// <summary>
        /// MessageID here is a string, while the messageID parameters of StoreMessage,
        /// DeleteMessage, GetMessage and GetHeader are Int16. The wrapper does not convert between
        /// them.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(58)]
        public virtual System.String MessageID
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MessageID", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.MessageID;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MessageID", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.MessageID = value;
            }
        }
        /// <summary>
        /// NewPassword is a property separate from the newPassword argument of ChangePassword.
        /// ChangePassword forwards its own arguments and neither reads nor writes this property.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(59)]
        public virtual System.String NewPassword
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("NewPassword", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.NewPassword;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("NewPassword", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.NewPassword = value;
            }
        }
        /// <summary>
        /// HeaderField and HeaderValue are separate forwards. Any pairing between a field name and
        /// its value happens only inside the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(62)]
        public virtual System.String HeaderField
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("HeaderField", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.HeaderField;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("HeaderField", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.HeaderField = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(63)]
        public virtual System.String HeaderValue
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("HeaderValue", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.HeaderValue;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("HeaderValue", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.HeaderValue = value;
            }
        }
        /// <summary>
        /// Secure is a Boolean forward. Setting it does not change SecureCipher, SecureHash,
        /// SecureKeyExchange or SecureProtocol in the wrapper.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(65)]
        public virtual System.Boolean Secure
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Secure", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Secure;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Secure", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Secure = value;
            }
        }

        /// <summary>
        /// Enum-typed properties use the control's own enum types. The value passes through as
        /// given, so a numeric value cast to the enum type also reaches the control unchecked, even
        /// one the enum does not define.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(66)]
        public virtual PopClientCtrl.enumSecureCipher SecureCipher
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SecureCipher", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SecureCipher;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SecureCipher", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.SecureCipher = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(67)]
        public virtual PopClientCtrl.enumSecureHash SecureHash
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SecureHash", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SecureHash;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SecureHash", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.SecureHash = value;
            }
        }

        /// <summary>
        /// Same forwarding as SecureCipher, using the control's key-exchange enum type. The wrapper
        /// keeps no copy of the last value set.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(68)]
        public virtual PopClientCtrl.enumSecureKeyExchange SecureKeyExchange
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SecureKeyExchange", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SecureKeyExchange;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SecureKeyExchange", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.SecureKeyExchange = value;
            }
        }
        /// <summary>
        /// The protocol enum is forwarded unchanged, and the wrapper does not check that it agrees
        /// with the cipher, hash or key-exchange values.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(69)]
        public virtual PopClientCtrl.enumSecureProtocol SecureProtocol
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SecureProtocol", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SecureProtocol;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SecureProtocol", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.SecureProtocol = value;
            }
        }
        /// <summary>
        /// CipherStrength and HashStrength are 16-bit values read from the control. The wrapper
        /// does not compute them from SecureCipher or SecureHash.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(70)]
        public virtual System.Int16 CipherStrength
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CipherStrength", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CipherStrength;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CipherStrength", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.CipherStrength = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(71)]
        public virtual System.Int16 HashStrength
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("HashStrength", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.HashStrength;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("HashStrength", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.HashStrength = value;
            }
        }
        /// <summary>
        /// The certificate properties are strings returned exactly as the control provides them.
        /// CertificateIssued and CertificateExpires are not parsed into DateTime values.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(72)]
        public virtual System.String CertificateIssued
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CertificateIssued", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CertificateIssued;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CertificateIssued", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.CertificateIssued = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(73)]
        public virtual System.String CertificateExpires
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CertificateExpires", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CertificateExpires;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CertificateExpires", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.CertificateExpires = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(74)]
        public virtual System.String CertificateIssuer
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CertificateIssuer", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CertificateIssuer;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CertificateIssuer", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.CertificateIssuer = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(75)]
        public virtual System.String CertificateSubject
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CertificateSubject", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CertificateSubject;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CertificateSubject", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.CertificateSubject = value;
            }
        }
        /// <summary>
        /// CertificateStatus uses the control's enum type and is forwarded in both directions
        /// without mapping.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(76)]
        public virtual PopClientCtrl.enumCertificateStatus CertificateStatus
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CertificateStatus", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CertificateStatus;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CertificateStatus", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.CertificateStatus = value;
            }
        }
        /// <summary>
        /// SecurityOptions is an Int32 passed through as is. The wrapper does not split it into
        /// flags or check which bits are set.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(77)]
        public virtual System.Int32 SecurityOptions
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SecurityOptions", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SecurityOptions;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SecurityOptions", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.SecurityOptions = value;
            }
        }        
        
        /// <summary>
        /// These events are raised by the Raise methods below. The multicaster set up in CreateSink
        /// calls those methods when the control fires its events.
        /// </summary>
        public event _DPopClientEvents_ProgressEventHandler Progress;
        
        /// <summary>
        /// CancelEvent, DisconnectEvent and ConnectEvent use the plain EventHandler delegate.
        /// Progress, ReadEvent and LastErrorEvent use delegate types specific to this control's
        /// event arguments.
        /// </summary>
        public event EventHandler CancelEvent;
        
        /// <summary>
        /// Subscribers receive the _DPopClientEvents_ReadEvent argument object given to
        /// RaiseOnReadEvent. The wrapper creates no argument object of its own.
        /// </summary>
        public event _DPopClientEvents_ReadEventHandler ReadEvent;
        
        public event _DPopClientEvents_LastErrorEventHandler LastErrorEvent;
        
        public event EventHandler DisconnectEvent;
        
        /// <summary>
        /// DefaultEvent on the class names this event, so a designer double-click wires a
        /// ConnectEvent handler.
        /// </summary>
        public event EventHandler ConnectEvent;

        /// <summary>
        /// Reached both by direct calls and through the AboutBoxDelegate registered in the
        /// constructor. Either way, the same null check throws InvalidActiveXStateException when
        /// ocx is null.
        /// </summary>
        public virtual void AboutBox()
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.AboutBox();
        }
        /// <summary>
        /// Like the other command methods, this returns the control's Int16 result as is. The
        /// wrapper never turns a failure code into an exception.
        /// </summary>
        public virtual System.Int16 SendMessage(string fileName)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("SendMessage", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.SendMessage(fileName);
        }
        /// <summary>
        /// Both passwords go to the control as plain strings. The Password and NewPassword
        /// properties are neither read nor updated by this call.
        /// </summary>
        public virtual System.Int16 ChangePassword(string oldPassword, string newPassword)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("ChangePassword", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.ChangePassword(oldPassword, newPassword);
        }
        /// <summary>
        /// Returns the control's Int16 result. The wrapper clears none of its own state, and it
        /// holds none apart from ocx, the multicaster and the cookie.
        /// </summary>
        public virtual System.Int16 Reset()
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("Reset", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.Reset();
        }
        /// <summary>
        /// The length argument is optional. If it is left out, COM interop passes Type.Missing, and
        /// the control decides how much to write.
        /// </summary>
        public virtual System.Int16 WriteBytes(
            object value,
            [Optional] 
            object length)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("WriteBytes", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.WriteBytes(value, length);
        }
        /// <summary>
        /// value is passed as an object, so any data written into it depends on the control and on
        /// how interop marshals the argument. The return value is the control's result code.
        /// </summary>
        public virtual System.Int16 ReadBytes(
            object value,
            [Optional] 
            object length)
        {
            // This method has no ref parameter, so only changes made inside the object passed as
            // value can reach the caller. Reassigning the argument would not.
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("ReadBytes", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.ReadBytes(value, length);
        }
        /// <summary>
        /// buffer is passed by ref, so the control may change the caller's string. length is
        /// limited to Int16, so a single call can write at most 32767.
        /// </summary>
        public virtual System.Int16 Write(
            ref string buffer,
            System.Int16 length)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("Write", AxHost.ActiveXInvokeKind.MethodInvoke);
            // buffer is forwarded by ref, so after the call the caller's variable holds whatever
            // string the control left in it.
            return ocx.Write(ref buffer, length);
        }
        /// <summary>
        /// messageID is Int16, matching MessageCount, so message numbers above 32767 cannot be
        /// passed.
        /// </summary>
        public virtual System.Int16 StoreMessage(System.Int16 messageID, string fileName)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("StoreMessage", AxHost.ActiveXInvokeKind.MethodInvoke);
            // The file name goes to the control unchanged. The wrapper does not check that the
            // path exists or can be written.
            return ocx.StoreMessage(messageID, fileName);
        }
        /// <summary>
        /// Cancel only forwards the call and returns its result. It does not raise CancelEvent,
        /// which reaches subscribers only through RaiseOnCancelEvent.
        /// </summary>
        public virtual System.Int16 Cancel()
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("Cancel", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.Cancel();
        }
        /// <summary>
        /// Takes a 16-bit message number, so only numbers up to 32767 can be passed, and negative
        /// numbers are forwarded without a check.
        /// </summary>
        public virtual System.Int16 DeleteMessage(System.Int16 messageID)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("DeleteMessage", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.DeleteMessage(messageID);
        }
        /// <summary>
        /// Returns only the Int16 result. The wrapper returns nothing else from this call.
        /// </summary>
        public virtual System.Int16 GetMessage(System.Int16 messageID)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("GetMessage", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.GetMessage(messageID);
        }
        /// <summary>
        /// Like GetMessage, this takes a 16-bit message number and returns only the control's Int16
        /// result.
        /// </summary>
        public virtual System.Int16 GetHeader(System.Int16 messageID)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("GetHeader", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.GetHeader(messageID);
        }
        /// <summary>
        /// Returns the control's result at once. DisconnectEvent is raised only through
        /// RaiseOnDisconnectEvent, not by this method.
        /// </summary>
        public virtual System.Int16 Disconnect()
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("Disconnect", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.Disconnect();
        }
        /// <summary>
        /// Connect forwards to the control and returns its Int16 result. ConnectEvent reaches
        /// subscribers only through RaiseOnConnectEvent.
        /// </summary>
        public virtual System.Int16 Connect()
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("Connect", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.Connect();
        }
        /// <summary>
        /// buffer is passed by ref and receives the data read by the control. length is Int16, so a
        /// single read requests at most 32767.
        /// </summary>
        public virtual System.Int16 Read(
            ref string buffer,
            System.Int16 length)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("Read", AxHost.ActiveXInvokeKind.MethodInvoke);
            // buffer is passed by ref, so the caller's variable is replaced by whatever string the
            // control assigns. The length argument goes through unchanged.
            return ocx.Read(ref buffer, length);
        }
        /// <summary>
        /// AxHost calls this to connect control events to the wrapper. It runs after
        /// AttachInterfaces, so ocx should already be set.
        /// </summary>
        protected override void CreateSink()
        {
            // Any failure while hooking events is swallowed, so a form still loads without events
            // rather than failing. A maintainer should expect silently missing events, not an
            // exception.
            try 
            {
                // The multicaster is created before the cookie because the connection point needs
                // a live sink object to advise.
                eventMulticaster = new AxPopClientEventMulticaster(this);
                // Subscribes the multicaster to the control's _DPopClientEvents connection point
                // so that control events reach the Raise methods. If ocx is still null here, the
                // exception is swallowed and no event is ever raised, with no error shown to the
                // caller.
                cookie = new ConnectionPointCookie(ocx, eventMulticaster, typeof(PopClientCtrl._DPopClientEvents));
            }
            catch(Exception)
            {
            }
        }
        /// <summary>
        /// AxHost calls this to undo CreateSink when the control is torn down or recreated.
        /// </summary>
        protected override void DetachSink()
        {
            // cookie keeps its reference after Disconnect returns. A later CreateSink assigns a
            // new cookie in its place.
            try 
            {
                // Ends the event subscription made in CreateSink. If CreateSink failed, cookie is
                // null and the resulting exception is swallowed by the empty catch.
                cookie.Disconnect();
            }
            catch(Exception)
            {
            }
        }
        /// <summary>
        /// AxHost calls this once the control instance exists. Until it runs, or if it fails, ocx
        /// is null and all properties and methods are unusable.
        /// </summary>
        protected override void AttachInterfaces()
        {
            // A failed cast throws before the assignment, so ocx keeps the object the constructor
            // created. If GetOcx returns null, the cast succeeds and ocx becomes null, after which
            // every member throws InvalidActiveXStateException.
            try 
            {
                // This is the only place ocx is assigned. If the cast fails, ocx stays null, and
                // every member below then throws InvalidActiveXStateException instead of a cast
                // error.
                ocx = (PopClientCtrl._DPopClient)GetOcx();
            }
            catch(Exception)
            {
            }
        }
        /// <summary>
        /// Null-conditional invoke, so an event with no subscribers is ignored rather than
        /// throwing. The same holds for every Raise method below.
        /// </summary>
        internal void RaiseOnProgress(object sender, _DPopClientEvents_ProgressEvent e)
        {
            // The sender passed in is forwarded as given, not replaced with this wrapper.
            Progress?.Invoke(sender, e);

        }
        /// <summary>
        /// The null-conditional call reads the delegate field once, so a handler removed between
        /// the check and the call cannot cause a NullReferenceException.
        /// </summary>
        internal void RaiseOnCancelEvent(object sender, System.EventArgs e)
        {
            CancelEvent?.Invoke(sender, e);

        }
        /// <summary>
        /// Passes the same argument instance to every subscriber in turn, so a change one handler
        /// makes to it is visible to the handlers after it.
        /// </summary>
        internal void RaiseOnReadEvent(object sender, _DPopClientEvents_ReadEvent e)
        {
            ReadEvent?.Invoke(sender, e);

        }
        /// <summary>
        /// Nothing here catches exceptions from handlers, so an exception thrown by a subscriber
        /// propagates back to whatever called this method.
        /// </summary>
        internal void RaiseOnLastErrorEvent(object sender, _DPopClientEvents_LastErrorEvent e)
        {
            LastErrorEvent?.Invoke(sender, e);

        }
        /// <summary>
        /// Handlers receive System.EventArgs, so they get no data beyond the sender and the fact
        /// that the event fired.
        /// </summary>
        internal void RaiseOnDisconnectEvent(object sender, System.EventArgs e)
        {
            DisconnectEvent?.Invoke(sender, e);

        }
        /// <summary>
        /// Subscribers added in the designer through DefaultEvent are called from here in the order
        /// they were attached, like any multicast delegate.
        /// </summary>
        internal void RaiseOnConnectEvent(object sender, System.EventArgs e)
        {
            ConnectEvent?.Invoke(sender, e);

        }

    }
}
