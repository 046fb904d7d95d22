/*
 * Turns the mail control's LastError callback into an event on the parent control, then passes any
 * handler changes back through the by-ref arguments.
 */
using System.Windows.Forms;

namespace AxMailMessageCtrl
{
	public class AxMailMessageEventMulticaster : MailMessageCtrl._DMailMessageEvents
	{
		private AxMailMessage parent;

		public AxMailMessageEventMulticaster(AxMailMessage parent)
		{
			this.parent = parent;
		}
		
		public virtual void LastError(ref short errorCode, ref string errorString, ref short response)
		{
			_DMailMessageEvents_LastErrorEvent e = new _DMailMessageEvents_LastErrorEvent(errorCode, errorString, response);
			parent.RaiseOnLastErrorEvent(parent, e);
			// Copying back after raising lets handlers alter the values the control receives.
			errorCode = e.errorCode;
			errorString = e.errorString;
			response = e.response;
		}
	}
}
