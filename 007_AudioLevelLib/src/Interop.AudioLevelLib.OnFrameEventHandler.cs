/*
 * Declares the callback shape for per-frame left/right RMS, peak and start/stop time values.
 */
namespace AudioLevelLib
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IAudioEvents_OnFrameEventHandler(int RMSLeft, int RMSRight, int PeakLeft, int PeakRight, double tStart, double tStop);


}
