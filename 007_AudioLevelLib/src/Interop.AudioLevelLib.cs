/*
 * Declares COM interop types for an audio level filter object whose InsertInGraph method takes a
 * graph object as IUnknown and which reports levels through OnFrame events on the _IAudioEvents
 * dispatch interface. The members have no managed bodies, so each call goes to the COM object.
 */
namespace AudioLevelLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, TypeLibType((TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)), Guid("26DD0038-8A12-4686-9DBB-61E8C5A7DAF6")]
    public interface IAudioLevelInfo
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        void InsertInGraph([In, MarshalAs(UnmanagedType.IUnknown)] object pGraph);
    }

    /// <summary>
    /// CoClass lets code write new AudioLevelFilter() and get an AudioLevelFilterClass instance
    /// behind this interface.
    /// </summary>
    [ComImport, CoClass(typeof(AudioLevelFilterClass)), Guid("26DD0038-8A12-4686-9DBB-61E8C5A7DAF6")]
    public interface AudioLevelFilter : IAudioLevelInfo
    {
    }

    [ComVisible(false)]
    public interface _IAudioEvents_Event
    {
    }

    [ComImport, InterfaceType((ComInterfaceType.InterfaceIsIDispatch)), TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("74ED337B-4543-41E9-87F9-52F6D38123C7")]
    public interface _IAudioEvents
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        void OnFrame(int RMSLeft, int RMSRight, int PeakLeft, int PeakRight, double tStart, double tStop);
    }

    /// <summary>
    /// The source-interface string is a null-separated list ending in a double null, and it names
    /// _IAudioEvents as the event interface.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("B5EB07E6-B9E2-42A4-BFC7-352B5C35C9E5"), ComSourceInterfaces("AudioLevelLib._IAudioEvents\0\0")]
    public class AudioLevelFilterClass : IAudioLevelInfo, AudioLevelFilter, _IAudioEvents_Event
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InsertInGraph([In, MarshalAs(UnmanagedType.IUnknown)] object pGraph);
    }
}
