using System;
using System.Windows.Forms;

namespace AxPopClientCtrl {
	
	/// <include file='AxPopClientEventMulticaster.uex' path='docs/doc[@for="AxPopClientEventMulticaster"]/*' />
	public class AxPopClientEventMulticaster : PopClientCtrl._DPopClientEvents {
		
		private AxPopClient parent;
		
		public AxPopClientEventMulticaster(AxPopClient parent) {
			this.parent = parent;
		}
		
		 public virtual void Progress(ref int bytesCopied, ref int messageSize, ref short percent){
			_DPopClientEvents_ProgressEvent e = new _DPopClientEvents_ProgressEvent(bytesCopied, messageSize, percent);
			parent.RaiseOnProgress(parent, e);
			// Copied back only after the handlers run, so values they change reach the component
			// through the ref parameters.
			bytesCopied = e.bytesCopied;
			messageSize = e.messageSize;
			percent = e.percent;
		}
		
		
		 /// <summary>
		 /// No data travels either way; handlers get an empty EventArgs.
		 /// </summary>
		 public virtual void Cancel(){
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnCancelEvent(parent, e);
		}
		
		
		 public virtual void Read(ref short dataLength){
			_DPopClientEvents_ReadEvent e = new _DPopClientEvents_ReadEvent(dataLength);
			parent.RaiseOnReadEvent(parent, e);
			dataLength = e.dataLength;
		}
		
		
		 public virtual void LastError(ref short errorCode, ref string errorString, ref short response){
			_DPopClientEvents_LastErrorEvent e = new _DPopClientEvents_LastErrorEvent(errorCode, errorString, response);
			parent.RaiseOnLastErrorEvent(parent, e);
			// Written back after raising, as in Progress, so handlers can alter the code, text and
			// response.
			errorCode = e.errorCode;
			errorString = e.errorString;
			response = e.response;
		}
		
		
		 public virtual void Disconnect(){
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnDisconnectEvent(parent, e);
		}
		
		
		 public virtual void Connect(){
			System.EventArgs e = new System.EventArgs();
			parent.RaiseOnConnectEvent(parent, e);
		}
	}
}
