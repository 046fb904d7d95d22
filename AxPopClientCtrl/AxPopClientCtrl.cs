namespace AxPopClientCtrl
{
  /// <summary>
  /// Provides data for the Progress event.
  /// </summary>
  public class _DPopClientEvents_ProgressEvent
  {
    /// <summary>
    /// Fields stay public and writable because handlers report changed values through them.
    /// </summary>
    public int bytesCopied;
    public int messageSize;
    public short percent;
    public _DPopClientEvents_ProgressEvent(int bytesCopied, int messageSize, short percent)
    {
      this.bytesCopied = bytesCopied;
      this.messageSize = messageSize;
      this.percent = percent;
    }
  }

  /// <summary>
  /// Provides data for the Read event.
  /// </summary>
  public class _DPopClientEvents_ReadEvent
  {
    public short dataLength;
    public _DPopClientEvents_ReadEvent(short dataLength)
    {
      this.dataLength = dataLength;
    }
  }

  /// <summary>
  /// Provides data for the LastError event.
  /// </summary>
  public class _DPopClientEvents_LastErrorEvent
  {
    public short errorCode;
    public string errorString;
    public short response;
    public _DPopClientEvents_LastErrorEvent(short errorCode, string errorString, short response)
    {
      this.errorCode = errorCode;
      this.errorString = errorString;
      this.response = response;
    }
  }

  public delegate void _DPopClientEvents_ProgressEventHandler(object sender, _DPopClientEvents_ProgressEvent e);
  public delegate void _DPopClientEvents_ReadEventHandler(object sender, _DPopClientEvents_ReadEvent e);
  public delegate void _DPopClientEvents_LastErrorEventHandler(object sender, _DPopClientEvents_LastErrorEvent e);

} // namespace AxPopClientCtrl
