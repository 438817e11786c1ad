/*
 * Tears down the COM event subscription under the lock that add and remove also take: each stored
 * sink is unadvised by its cookie, then the connection point is released.
 */
namespace AudioLevelLib
{
    using System.Runtime.InteropServices;

    internal sealed partial class _IAudioEvents_EventProvider
    {
        /// <summary>
        /// Un-advises every sink still attached and releases the connection point; Dispose calls it.
        /// </summary>
#pragma warning disable CS0465
        public void Finalize()
#pragma warning restore CS0465
        {
            lock(this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (_IAudioEvents_SinkHelper tmpSinkHelper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                // Nulling both fields lets a later add run Init again.
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }
    }
}
