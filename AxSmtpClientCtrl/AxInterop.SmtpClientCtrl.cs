/*
 * Exposes an SMTP client control to Windows Forms code as an AxHost; each property and method
 * first checks that the held control interface is present, then forwards the call to it unchanged.
 * That interface lives in one field. The constructor sets it first, and AttachInterfaces may
 * replace it, so whichever object the field holds at call time receives the call. Events travel
 * the other way: CreateSink registers a multicaster on the control's event interface, that object
 * calls the internal Raise methods at the bottom, and those fire the public events. DetachSink
 * removes that registration. Failures during sink setup and interface attachment are swallowed, so
 * they show up later as events that never fire or as InvalidActiveXStateException from the
 * members.
 */
namespace AxSmtpClientCtrl {
	using System;
	using System.Runtime.InteropServices;
	using System.ComponentModel;
	using System.Windows.Forms;
	
	/// <summary>
	/// DefaultEvent names ConnectEvent, which the Forms designer offers as the handler to create
	/// when the control is double-clicked, so the string must match an event declared below.
	/// ClsidAttribute carries the same class id that the constructor passes to the base class, in
	/// braced form. DesignTimeVisible lets the control appear in the designer.
	/// </summary>
	[DefaultEvent("ConnectEvent")]
	[AxHost.ClsidAttribute("{f070a86b-7d7e-11cf-a8a0-444553540000}")]
	[DesignTimeVisible(true)]
	public class AxSmtpClient : AxHost {
		/// <summary>
		/// The control interface that every member forwards to. While it is null, each member
		/// throws InvalidActiveXStateException with its own name and the kind of access. The
		/// constructor assigns it, and AttachInterfaces assigns it again, which sets it back to
		/// null if GetOcx returns null.
		/// </summary>
		private SmtpClientCtrl._DSmtpClient ocx = null;
		/// <summary>
		/// Receives callbacks on the control's event interface and relays them into the Raise
		/// methods below. CreateSink creates it with this instance as the target, so events reach
		/// this object's subscribers.
		/// </summary>
		private AxSmtpClientEventMulticaster eventMulticaster = null;
		/// <summary>
		/// The registration of the multicaster on the control's event connection point, which
		/// DetachSink disconnects. It stays null if CreateSink throws before assigning it, and
		/// DetachSink's catch absorbs the resulting null dereference.
		/// </summary>
		private ConnectionPointCookie cookie = null;

		/// <summary>
		/// Passes AxHost the class id, written without braces, that names the control to
		/// instantiate; the ClsidAttribute above holds the same id.
		/// </summary>
		public AxSmtpClient() : base("f070a86b-7d7e-11cf-a8a0-444553540000") {
			// Registers AboutBox with AxHost, so the host's about-box request is routed through
			// this class's AboutBox and its null check.
			SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
			// Mono's AxHost never creates the ActiveX control, so the stand-in is attached here.
			ocx = new PowerTCP.SmtpClientControl();
		}

		/// <summary>
		/// Every property below has this same shape. Hidden stops the designer from writing the
		/// value into generated form code, so these values are set only at run time. DispId records
		/// the dispatch id of the matching member on the control. The getter and setter each test
		/// ocx and throw with PropertyGet or PropertySet, then pass the value straight through with
		/// no conversion, validation or caching in this class.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(1)]
		public virtual short Action {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Action", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Action;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Action", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Action = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(2)]
		public virtual string Address {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Address", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Address;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Address", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Address = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(3)]
		public virtual bool Blocking {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Blocking", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Blocking;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Blocking", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Blocking = value;
			}
		}

		/// <summary>
		/// DispId jumps from 3 to 14 here because the ids follow the control's dispatch numbering,
		/// not the order of declaration. Members can be reordered without touching their ids.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(14)]
		public virtual bool Connected {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Connected", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Connected;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Connected", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Connected = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(15)]
		public virtual string DateStamp {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("DateStamp", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.DateStamp;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("DateStamp", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.DateStamp = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(4)]
		public virtual bool Debug {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Debug", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Debug;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Debug", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Debug = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(5)]
		public virtual string Domain {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Domain", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Domain;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Domain", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Domain = value;
			}
		}

		/// <summary>
		/// Named CtlHandle because AxHost already inherits Control.Handle, and a second member
		/// called Handle would clash with it. Both accessors still forward to the control's own
		/// Handle, a 16-bit value that is separate from this wrapper's window handle.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(16)]
		public virtual short CtlHandle {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CtlHandle", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Handle;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CtlHandle", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Handle = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(6)]
		public virtual string HostAddress {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("HostAddress", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.HostAddress;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("HostAddress", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.HostAddress = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(7)]
		public virtual string HostName {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("HostName", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.HostName;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("HostName", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.HostName = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(17)]
		public virtual bool IsBlocked {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("IsBlocked", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.IsBlocked;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("IsBlocked", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.IsBlocked = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(18)]
		public virtual bool IsClosed {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("IsClosed", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.IsClosed;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("IsClosed", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.IsClosed = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(19)]
		public virtual bool IsWritable {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("IsWritable", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.IsWritable;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("IsWritable", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.IsWritable = value;
			}
		}

		/// <summary>
		/// LastError the property shares its base name with the LastErrorEvent event further down.
		/// The Event suffix is what keeps the two names distinct within one class.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(8)]
		public virtual short LastError {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("LastError", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.LastError;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("LastError", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.LastError = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(20)]
		public virtual string LocalAddress {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("LocalAddress", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.LocalAddress;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("LocalAddress", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.LocalAddress = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(21)]
		public virtual string LocalName {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("LocalName", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.LocalName;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("LocalName", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.LocalName = value;
			}
		}

		/// <summary>
		/// RemotePort is a signed 16-bit value spanning -32768 to 32767. Storing a port such as
		/// 50000 needs an unchecked cast, which yields 50000 - 65536 = -15536, and that raw bit
		/// pattern is what the control receives.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(9)]
		public virtual short RemotePort {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("RemotePort", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.RemotePort;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("RemotePort", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.RemotePort = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(10)]
		public virtual string RemoteService {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("RemoteService", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.RemoteService;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("RemoteService", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.RemoteService = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(22)]
		public virtual short ResultCode {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("ResultCode", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.ResultCode;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("ResultCode", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.ResultCode = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(23)]
		public virtual string ResultString {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("ResultString", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.ResultString;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("ResultString", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.ResultString = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(24)]
		public virtual short Socket {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Socket", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Socket;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Socket", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Socket = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(25)]
		public virtual string SendData {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SendData", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.SendData;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SendData", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.SendData = value;
			}
		}

		/// <summary>
		/// SendLen is a short like RemotePort, so a length above 32767 cannot be expressed through
		/// this property. The value is forwarded exactly as given, with no check against SendData.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(11)]
		public virtual short SendLen {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SendLen", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.SendLen;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SendLen", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.SendLen = value;
			}
		}

		/// <summary>
		/// Forwards to the control's State under the name CtlState, so a search of this wrapper for
		/// State finds only this property. The 16-bit code is passed through untouched.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(26)]
		public virtual short CtlState {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CtlState", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.State;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CtlState", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.State = value;
			}
		}

		/// <summary>
		/// Timeout is also 16-bit, so 32767 is the largest value it can hold; no unit conversion
		/// happens here.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(12)]
		public virtual short Timeout {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Timeout", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Timeout;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Timeout", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Timeout = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(27)]
		public virtual string Vendor {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Vendor", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Vendor;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Vendor", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Vendor = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(28)]
		public virtual string Version {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Version", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Version;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Version", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Version = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(29)]
		public virtual string Recipient {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Recipient", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Recipient;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Recipient", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Recipient = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(13)]
		public virtual bool AutoResolve {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("AutoResolve", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.AutoResolve;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("AutoResolve", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.AutoResolve = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(30)]
		public virtual string Library {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Library", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Library;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Library", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Library = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(31)]
		public virtual short SocketError {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SocketError", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.SocketError;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SocketError", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.SocketError = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(41)]
		public virtual bool Trace {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Trace", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Trace;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Trace", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Trace = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(42)]
		public virtual string TraceFile {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("TraceFile", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.TraceFile;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("TraceFile", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.TraceFile = value;
			}
		}

		/// <summary>
		/// TraceFlags is one of the few 32-bit properties, with MessageSize below, so the full int
		/// value reaches the control unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(43)]
		public virtual int TraceFlags {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("TraceFlags", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.TraceFlags;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("TraceFlags", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.TraceFlags = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(44)]
		public virtual string FileName {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("FileName", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.FileName;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("FileName", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.FileName = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(48)]
		public virtual bool Extended {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Extended", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Extended;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Extended", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Extended = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(49)]
		public virtual bool ReturnReceipt {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("ReturnReceipt", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.ReturnReceipt;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("ReturnReceipt", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.ReturnReceipt = value;
			}
		}

		/// <summary>
		/// This class has no field for the password. The getter returns whatever the control
		/// currently holds, and the setter hands the string straight to it.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(51)]
		public virtual string Password {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Password", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Password;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Password", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Password = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(52)]
		public virtual string UserName {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("UserName", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.UserName;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("UserName", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.UserName = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(54)]
		public virtual bool Secure {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Secure", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.Secure;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Secure", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Secure = value;
			}
		}

		/// <summary>
		/// The enum-typed properties from here on pass interop enum values through without range
		/// checks. A C# enum accepts any value of its underlying type, so an integer cast to an
		/// undefined member still reaches the control as given.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(55)]
		public virtual SmtpClientCtrl.enumSecureCipher SecureCipher {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SecureCipher", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.SecureCipher;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SecureCipher", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.SecureCipher = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(56)]
		public virtual SmtpClientCtrl.enumSecureHash SecureHash {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SecureHash", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.SecureHash;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SecureHash", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.SecureHash = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(57)]
		public virtual SmtpClientCtrl.enumSecureKeyExchange SecureKeyExchange {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SecureKeyExchange", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.SecureKeyExchange;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SecureKeyExchange", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.SecureKeyExchange = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(58)]
		public virtual SmtpClientCtrl.enumSecureProtocol SecureProtocol {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SecureProtocol", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.SecureProtocol;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SecureProtocol", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.SecureProtocol = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(59)]
		public virtual short CipherStrength {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CipherStrength", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.CipherStrength;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CipherStrength", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.CipherStrength = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(60)]
		public virtual short HashStrength {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("HashStrength", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.HashStrength;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("HashStrength", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.HashStrength = value;
			}
		}

		/// <summary>
		/// The Certificate properties are plain strings in both directions; this class does no
		/// parsing or date conversion on them.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(61)]
		public virtual string CertificateIssued {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CertificateIssued", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.CertificateIssued;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CertificateIssued", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.CertificateIssued = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(62)]
		public virtual string CertificateExpires {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CertificateExpires", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.CertificateExpires;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CertificateExpires", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.CertificateExpires = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(63)]
		public virtual string CertificateIssuer {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CertificateIssuer", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.CertificateIssuer;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CertificateIssuer", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.CertificateIssuer = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(64)]
		public virtual string CertificateSubject {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CertificateSubject", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.CertificateSubject;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CertificateSubject", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.CertificateSubject = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(65)]
		public virtual SmtpClientCtrl.enumCertificateStatus CertificateStatus {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CertificateStatus", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.CertificateStatus;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("CertificateStatus", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.CertificateStatus = value;
			}
		}

		/// <summary>
		/// MessageSize is a 32-bit int, so sizes up to 2147483647 pass through, unlike the 16-bit
		/// length properties above.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(66)]
		public virtual int MessageSize {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("MessageSize", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.MessageSize;
			}
			set {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("MessageSize", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.MessageSize = value;
			}
		}

		/// <summary>
		/// These events have no add or remove logic of their own. They fire only when the
		/// multicaster calls the matching Raise method, so none fire unless CreateSink has
		/// registered it.
		/// </summary>
		public event _DSmtpClientEvents_ProgressEventHandler Progress;

		/// <summary>
		/// The Event suffix on CancelEvent, LastErrorEvent, DisconnectEvent and ConnectEvent keeps
		/// these names apart from the methods Cancel, Disconnect and Connect and the LastError
		/// property. A class cannot declare an event and a method or property with the same name.
		/// </summary>
		public event EventHandler CancelEvent;

		public event _DSmtpClientEvents_LastErrorEventHandler LastErrorEvent;

		public event EventHandler DisconnectEvent;

		public event EventHandler ConnectEvent;

		/// <summary>
		/// The target of the delegate registered in the constructor. It throws with MethodInvoke
		/// when no control is held; otherwise the control's AboutBox does the work.
		/// </summary>
		public virtual void AboutBox() {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.AboutBox();
		}

		/// <summary>
		/// Takes the credentials as arguments and does not read the UserName or Password properties
		/// itself. The short result is the control's own status, returned unchanged.
		/// </summary>
		public virtual short Authenticate(string userName, string password) {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Authenticate", AxHost.ActiveXInvokeKind.MethodInvoke);
			return  ocx.Authenticate(userName, password);
		}

		/// <summary>
		/// Length is optional. When a C# caller omits it, Type.Missing is passed for the object
		/// parameter and forwarded as is, leaving the control to decide how much of value to write.
		/// </summary>
		public virtual short WriteBytes(object value, [Optional] object length) {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("WriteBytes", AxHost.ActiveXInvokeKind.MethodInvoke);
			return  ocx.WriteBytes(value, length);
		}

		/// <summary>
		/// Arguments are forwarded in the order they are received: sender, recipient, file name.
		/// Swapping them at a call site is not caught here because all three are strings.
		/// </summary>
		public virtual short SendMessage(string from, string recpient, string fileName) {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SendMessage", AxHost.ActiveXInvokeKind.MethodInvoke);
			return  ocx.SendMessage(from, recpient, fileName);
		}

		public virtual short AppendMessage(string fileName) {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("AppendMessage", AxHost.ActiveXInvokeKind.MethodInvoke);
			return  ocx.AppendMessage(fileName);
		}

		public virtual short AddRecipient(string recipient) {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("AddRecipient", AxHost.ActiveXInvokeKind.MethodInvoke);
			return  ocx.AddRecipient(recipient);
		}

		/// <summary>
		/// The recipient is passed by reference, so the control may overwrite the caller's string;
		/// the bool result and the possibly changed string both come straight from the control.
		/// </summary>
		public virtual bool Verify(ref string recipient) {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Verify", AxHost.ActiveXInvokeKind.MethodInvoke);
			return  ocx.Verify(ref recipient);
		}

		/// <summary>
		/// Same by-reference contract as Verify: after the call, the caller's variable holds
		/// whatever the control wrote into it.
		/// </summary>
		public virtual bool Expand(ref string recipient) {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Expand", AxHost.ActiveXInvokeKind.MethodInvoke);
			return  ocx.Expand(ref recipient);
		}

		/// <summary>
		/// Returns nothing. Any CancelEvent that follows reaches subscribers only through the
		/// multicaster and RaiseOnCancelEvent, not from this method.
		/// </summary>
		public virtual void Cancel() {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Cancel", AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.Cancel();
		}

		public virtual short Reset() {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Reset", AxHost.ActiveXInvokeKind.MethodInvoke);
			return  ocx.Reset();
		}

		/// <summary>
		/// Takes no arguments, so any input it needs must already be on the control through the
		/// properties or earlier calls such as AddRecipient.
		/// </summary>
		public virtual short SendMail() {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("SendMail", AxHost.ActiveXInvokeKind.MethodInvoke);
			return  ocx.SendMail();
		}

		public virtual short AddressMail() {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("AddressMail", AxHost.ActiveXInvokeKind.MethodInvoke);
			return  ocx.AddressMail();
		}

		public virtual short Disconnect() {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Disconnect", AxHost.ActiveXInvokeKind.MethodInvoke);
			return  ocx.Disconnect();
		}

		/// <summary>
		/// Takes no arguments; any host, port or other connection detail must already be on the
		/// control before this is called. ConnectEvent, if raised, arrives separately through the
		/// sink.
		/// </summary>
		public virtual short Connect() {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Connect", AxHost.ActiveXInvokeKind.MethodInvoke);
			return  ocx.Connect();
		}

		/// <summary>
		/// The buffer is passed by reference and the length as a 16-bit short, so at most 32767 can
		/// be requested per call. The control may change the caller's buffer variable.
		/// </summary>
		public virtual short Write(ref string buffer, short length) {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("Write", AxHost.ActiveXInvokeKind.MethodInvoke);
			return  ocx.Write(ref buffer, length);
		}
	
		/// <summary>
		/// Creates the multicaster pointing back at this instance, then registers it on the
		/// control's connection point for the _DSmtpClientEvents interface. It uses whatever ocx
		/// holds at that moment. If either step throws, the exception is swallowed and cookie keeps
		/// its earlier value, null on first use, so the public events simply never fire.
		/// </summary>
		protected override void CreateSink() {
			try {
				eventMulticaster = new AxSmtpClientEventMulticaster(this);
				cookie = new ConnectionPointCookie(ocx, eventMulticaster, typeof(SmtpClientCtrl._DSmtpClientEvents));
			}
			catch(Exception) {
				// ignore exception
			}
		}
		
		/// <summary>
		/// Ends event delivery by disconnecting the registration made in CreateSink. If cookie is
		/// null because CreateSink failed, the resulting exception is caught, so detaching never
		/// throws.
		/// </summary>
		protected override void DetachSink() {
			try {
				cookie.Disconnect();
			}
			catch(Exception) {
				// ignore exception
			}
		}
	    
		/// <summary>
		/// Replaces ocx with the object AxHost reports through GetOcx, cast to the control
		/// interface. If the cast throws, ocx keeps the object set in the constructor. If GetOcx
		/// returns null, the cast yields null and every member then throws
		/// InvalidActiveXStateException.
		/// </summary>
		protected override void AttachInterfaces() {
			try {
				ocx = (SmtpClientCtrl._DSmtpClient) GetOcx();
			}
			catch(Exception) {
				// ignore exception
			}
		}

		/// <summary>
		/// Called by the multicaster with the sender it chooses; that sender is passed on rather
		/// than replaced with this. With no subscribers the call does nothing.
		/// </summary>
		internal void RaiseOnProgress(object sender, _DSmtpClientEvents_ProgressEvent e) {
			if(Progress != null) Progress(sender, e);
		}

		/// <summary>
		/// Same relay pattern as RaiseOnProgress, but with plain EventArgs, since CancelEvent
		/// carries no data.
		/// </summary>
		internal void RaiseOnCancelEvent(object sender, EventArgs e) {
			if(CancelEvent != null) CancelEvent(sender, e);
		}

		/// <summary>
		/// Relays the control's last-error notification with its typed event data intact.
		/// Subscribers read the details from e, not from the LastError property.
		/// </summary>
		internal void RaiseOnLastErrorEvent(object sender, _DSmtpClientEvents_LastErrorEvent e) {
			if(LastErrorEvent != null) LastErrorEvent(sender, e);
		}

		/// <summary>
		/// Relays a disconnect notification. Nothing here updates state in this class, so Connected
		/// still reflects whatever the control reports.
		/// </summary>
		internal void RaiseOnDisconnectEvent(object sender, EventArgs e) {
			if(DisconnectEvent != null) DisconnectEvent(sender, e);
		}

		/// <summary>
		/// Relays the connect notification that DefaultEvent names. Nothing happens when no handler
		/// is attached.
		/// </summary>
		internal void RaiseOnConnectEvent(object sender, EventArgs e) {
			if(ConnectEvent != null) ConnectEvent(sender, e);
		}
	}
}
