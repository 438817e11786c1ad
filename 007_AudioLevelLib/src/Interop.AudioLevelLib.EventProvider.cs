/*
 * Bridges COM connection-point events to .NET delegates. Each OnFrame handler that is added gets
 * its own sink helper, advised on a connection point that is looked up on the first add. Removing
 * a handler unadvises its helper, and when the last one goes the connection point is released so a
 * later add looks it up again. Add and remove both lock on the instance.
 */
namespace AudioLevelLib
{
    using System.Runtime.InteropServices;

    internal sealed partial class _IAudioEvents_EventProvider : _IAudioEvents_Event, System.IDisposable
    {
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        private System.Collections.ArrayList m_aEventSinkHelpers;

        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Runs with the lock held and only while no connection point is held; it also resets the
        /// helper list.
        /// </summary>
        private void Init()
        {
            // Get the _IAudioEvents connection point from the connection point container.
            System.Guid tmpIID = new System.Guid(new byte[] {0x7b, 0x33, 0xed, 0x74, 0x43, 0x45, 0xe9, 0x41, 0x87, 0xf9, 0x52, 0xf6, 0xd3, 0x81, 0x23, 0xc7});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out this.m_ConnectionPoint);
            // Create the sink helper array
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        public void add_OnFrame(_IAudioEvents_OnFrameEventHandler handler)
        {
            // Add a new sink helper to the array
            lock(this)
            {
                // A null connection point means no handler is attached, either on first use or
                // after the last removal.
                if (this.m_ConnectionPoint == null)
                {
                    Init();
                }
                _IAudioEvents_SinkHelper tmpSinkHelper = new _IAudioEvents_SinkHelper();
                // Advise fills in the helper's cookie, which remove later needs to unadvise it.
                // Adding the same handler twice advises two helpers.
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpSinkHelper.m_dwCookie);
                tmpSinkHelper.m_OnFrameDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        public void remove_OnFrame(_IAudioEvents_OnFrameEventHandler handler)
        {
            // Remove the matching sink helper from the array
            lock(this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    // count is read before removal, so it still includes the helper being removed.
                    int count = this.m_aEventSinkHelpers.Count, index = 0;
                    if (0 < count)
                    {
                        do 
                        {
                            _IAudioEvents_SinkHelper tmpSinkHelper = ((_IAudioEvents_SinkHelper) (this.m_aEventSinkHelpers[index]));
                            // Only the first helper whose delegate equals the handler is removed;
                            // a handler with no match changes nothing.
                            if (tmpSinkHelper.m_OnFrameDelegate != null && tmpSinkHelper.m_OnFrameDelegate.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                                // With count 2, one helper remains and the connection stays; with
                                // count 1 the list is now empty, so everything is released.
                                if (count > 1)
                                    break;
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        public _IAudioEvents_EventProvider(System.Object container)
        {
            this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }

        public void Dispose()
        {
            Finalize();
            System.GC.SuppressFinalize(this);
        }
    }
}
