/*
 * Turns callbacks on the SmtpClientCtrl._DSmtpClientEvents interface into events on an
 * AxSmtpClient wrapper. The multicaster implements that interface. Each callback packs its
 * arguments into an event-data object, or a plain EventArgs when there are none, and passes it to
 * the matching Raise method on the parent. Progress and LastError then copy the object's fields
 * back into their ref parameters, so the caller sees any change a handler made.
 */
namespace AxSmtpClientCtrl
{
  using System;

  /// <summary>
  /// Provides data for the Progress event.
  /// </summary>
  public class _DSmtpClientEvents_ProgressEvent
  {
    /// <summary>
    /// The fields are public and writable so that handlers can change them; Progress copies them
    /// back after the handlers run.
    /// </summary>
    public int bytesCopied;
    public int messageSize;
    public short percent;
    public _DSmtpClientEvents_ProgressEvent(int bytesCopied, int messageSize, short percent)
    {
      this.bytesCopied = bytesCopied;
      this.messageSize = messageSize;
      this.percent = percent;
    }
  }

  /// <summary>
  /// Provides data for the LastError event.
  /// </summary>
  public class _DSmtpClientEvents_LastErrorEvent
  {
    public short errorCode;
    public string errorString;
    public short response;
    public _DSmtpClientEvents_LastErrorEvent(short errorCode, string errorString, short response)
    {
      this.errorCode = errorCode;
      this.errorString = errorString;
      this.response = response;
    }
  }

  public class AxSmtpClientEventMulticaster : SmtpClientCtrl._DSmtpClientEvents
  {

    /// <summary>
    /// Set only in the constructor; every callback forwards to it and also passes it as the sender.
    /// </summary>
    AxSmtpClient parent;

    public AxSmtpClientEventMulticaster(AxSmtpClient parent)
    {
      this.parent = parent;
    }

    public virtual void Progress(ref int bytesCopied, ref int messageSize, ref short percent)
    {
      _DSmtpClientEvents_ProgressEvent e = new _DSmtpClientEvents_ProgressEvent(bytesCopied, messageSize, percent);
      parent.RaiseOnProgress(parent, e);
      // Copied back only after RaiseOnProgress returns, so values changed by handlers reach the
      // caller through the ref arguments.
      bytesCopied = e.bytesCopied;
      messageSize = e.messageSize;
      percent = e.percent;
    }

    public virtual void Cancel()
    {
      System.EventArgs e = new System.EventArgs();
      parent.RaiseOnCancelEvent(parent, e);
    }

    public virtual void LastError(ref short errorCode, ref string errorString, ref short response)
    {
      _DSmtpClientEvents_LastErrorEvent e = new _DSmtpClientEvents_LastErrorEvent(errorCode, errorString, response);
      parent.RaiseOnLastErrorEvent(parent, e);
      // Handler changes to the error code, text or response are written back to the caller here.
      errorCode = e.errorCode;
      errorString = e.errorString;
      response = e.response;
    }

    public virtual void Disconnect()
    {
      System.EventArgs e = new System.EventArgs();
      parent.RaiseOnDisconnectEvent(parent, e);
    }

    public virtual void Connect()
    {
      System.EventArgs e = new System.EventArgs();
      parent.RaiseOnConnectEvent(parent, e);
    }

  } // AxSmtpClientEventMulticaster

  /// <summary>
  /// Handlers get the parent wrapper as sender and may change the fields of e.
  /// </summary>
  public delegate void _DSmtpClientEvents_LastErrorEventHandler(object sender, _DSmtpClientEvents_LastErrorEvent e);
  public delegate void _DSmtpClientEvents_ProgressEventHandler(object sender, _DSmtpClientEvents_ProgressEvent e);

} // namespace AxSmtpClientCtrl
