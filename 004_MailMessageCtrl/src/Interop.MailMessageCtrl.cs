namespace MailMessageCtrl
{
	using System;
    using System.Runtime.InteropServices;

    internal sealed partial class _DMailMessageEvents_EventProvider : _DMailMessageEvents_Event, IDisposable
    {

        // the ConnectionPointContainer object from external source
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;

        // the sink helpers advised on the connection point
        private System.Collections.ArrayList m_aEventSinkHelpers;

        // the ConnectionPoint object that we're wrapping
        private UCOMIConnectionPoint m_ConnectionPoint;

        // This Function finds the connection point.
        private void Init()
        {
            UCOMIConnectionPoint pCP = null;
            System.Guid tmpGuid = new System.Guid(new byte[] { 162, 68, 40, 185, 139, 154, 208, 17, 149, 134, 0, 0, 232, 192, 220, 127 });
            m_ConnectionPointContainer.FindConnectionPoint(ref tmpGuid, out pCP);
            m_ConnectionPoint = (UCOMIConnectionPoint)pCP;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        public void add_LastError(_DMailMessageEvents_LastErrorEventHandler handler)
        {
            // Add and remove lock the same object so the list and connection point change
            // together.
            System.Threading.Monitor.Enter(this);
            try
            {
                // Looked up on the first add, and again after the last remove released it.
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _DMailMessageEvents_SinkHelper sinkHelper = new _DMailMessageEvents_SinkHelper();
                int cookie = 0;
                // Every add advises its own sink, even for a repeated handler; the cookie is kept
                // for Unadvise.
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_LastErrorDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }

        }

        public void remove_LastError(_DMailMessageEvents_LastErrorEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int eventItemCount = m_aEventSinkHelpers.Count;
                int i = 0;
                if (eventItemCount > 0)
                {
                    do
                    {
                        _DMailMessageEvents_SinkHelper contenderForRemoval = ((_DMailMessageEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if ((contenderForRemoval.m_LastErrorDelegate != null) && contenderForRemoval.m_LastErrorDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(contenderForRemoval.m_dwCookie);
                            // eventItemCount was read before RemoveAt, so 1 means the list is now
                            // empty; the connection point is released and the next add runs Init
                            // again.
                            if (eventItemCount <= 1)
                            {
                                // No other helpers, release everything
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            // Only the first matching sink is removed, so a handler added twice
                            // needs two removes; stopping here also keeps i within the shortened
                            // list.
                            break;
                        }
                        i = (i + 1);
                    }
                    while (i < eventItemCount);
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Constuctor
        public _DMailMessageEvents_EventProvider(object pParent)
        {
            // The cast throws unless pParent is a connection point container.
            m_ConnectionPointContainer = ((UCOMIConnectionPointContainer)(pParent));
        }

        public void Dispose()
        {
            Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
