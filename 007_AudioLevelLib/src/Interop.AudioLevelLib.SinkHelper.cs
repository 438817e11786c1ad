/*
 * Implements the _IAudioEvents sink: each OnFrame call is forwarded unchanged to the stored
 * delegate, and nothing happens while that delegate is null.
 */
namespace AudioLevelLib
{
    using System.Runtime.InteropServices;


    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _IAudioEvents_SinkHelper : _IAudioEvents
    {
        public _IAudioEvents_OnFrameEventHandler m_OnFrameDelegate;
        public int m_dwCookie;

        public void OnFrame(
            int RMSLeft,
            int RMSRight,
            int PeakLeft,
            int PeakRight,
            double tStart,
            double tStop)
        {
            // The null check lets frames arrive before any handler is assigned without throwing a
            // NullReferenceException.
            if (m_OnFrameDelegate != null)
            {
                m_OnFrameDelegate(RMSLeft, RMSRight, PeakLeft, PeakRight, tStart, tStop);
            }
        }

        internal _IAudioEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnFrameDelegate = null;
        }
    }
}
