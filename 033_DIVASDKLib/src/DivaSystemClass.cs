/*
 * Declares a COM-imported class bound by its GUID to a registered native object. Every method is
 * extern with InternalCall, so the runtime sends each call through COM and no managed body runs.
 * Device and instance objects come back as untyped IUnknown references, and the audio provider
 * calls return a DivaResultCodes value.
 */
namespace DIVASDKLib {
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;


    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport, Guid("7BBB73C5-D748-4147-9332-6234D054E2C1")]
    public class DivaSystemClass : IDivaSystem, DivaSystem
    {
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IUnknown)]
public virtual extern object GetDevice([In] int Device);
        /// <summary>
        /// bBlocking and the three sizing arguments are plain ints, and the returned object must be
        /// cast to the expected interface before use.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IUnknown)]
public virtual extern object CreateInstance([In] int bBlocking, [In] int MaxConnections, [In] int BuffersPerConnect, [In] int MaxDataSize);
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
public virtual extern void SetTraceFilename([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In] int MaxFileSize = 0);
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
public virtual extern DivaResultCodes LoadAudioProvider([In, MarshalAs(UnmanagedType.BStr)] string Filename);
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall)]
public virtual extern DivaResultCodes FreeAudioProvider([In, MarshalAs(UnmanagedType.BStr)] string Filename);
    }

}
