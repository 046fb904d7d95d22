namespace AxDnsClientCtrl {
	using System;
	using System.Runtime.InteropServices;
	using System.ComponentModel;
	using System.Windows.Forms;

	/// <summary>
	/// Wraps the DNS control for Main's DNSClient, with the members Main calls: set HostName to a
	/// domain, then read MailExchange for its preferred mail exchanger.
	/// </summary>
	[AxHost.ClsidAttribute("{c5fbb863-7b42-11cf-a8a0-444553540000}")]
	[DesignTimeVisible(true)]
	public class AxDnsClient : AxHost {
		private DnsClientCtrl._DDnsClient ocx = null;

		public AxDnsClient() : base("c5fbb863-7b42-11cf-a8a0-444553540000") {
			SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
			// Mono's AxHost never creates the ActiveX control, so the stand-in is attached here.
			ocx = new PowerTCP.DnsClientControl();
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(1)]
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

		/// <summary>
		/// Each read queries the name server again for HostName's MX records.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(2)]
		public virtual string MailExchange {
			get {
				if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("MailExchange", AxHost.ActiveXInvokeKind.PropertyGet);
				return  ocx.MailExchange;
			}
		}

		public virtual void AboutBox() {
			if ( ocx == null ) throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.AboutBox();
		}
	}
}
