/*
 * Connects managed code with native code through a large set of native entry points, and supplies
 * the managed helpers those entry points rely on. The helpers copy strings into native memory and
 * store GCHandles in 64-bit slots. They turn exceptions and Win32-style codes into negative result
 * codes. They also parse semicolon- or colon-separated native strings into a WebProxy or a
 * configured SOAP client. Module load and unload keep shared state: a counter (mt) that is raised
 * on load and lowered on unload or failure, a once-flag (ml) for the unload handler, and a lock
 * object reached through nb and counted by na. Each load step first writes its failure message
 * into a GCHandle in the caller's state, so the catch block can report the step that was running
 * when it threw.
 */
using System;
using System.Diagnostics;
using System.Net;
using System.Net.Configuration;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.InteropServices;
using System.Security;
using System.Threading;
using System.Web.Services.Protocols;
using Bririvo.Licensing.Clm;

internal unsafe partial class Module1
{
    /// <summary>
    /// FixedAddressValueType keeps each of these statics at one fixed address, so native code can
    /// hold a pointer to it across garbage collections.
    /// </summary>
    [FixedAddressValueType] internal static iy ff;
    [FixedAddressValueType] internal static iw gb;
    /// <summary>
    /// Set back to zero by ak; the other lr.a fields below have their own reset methods (ah, aj,
    /// ai).
    /// </summary>
    [FixedAddressValueType] internal static lr.a l9;
    /// <summary>
    /// Cleared to false by al.
    /// </summary>
    [FixedAddressValueType] internal static bool mb;
    /// <summary>
    /// Set back to zero by ah.
    /// </summary>
    [FixedAddressValueType] internal static lr.a me;
    /// <summary>
    /// Set back to zero by aj.
    /// </summary>
    [FixedAddressValueType] internal static lr.a mh;
    /// <summary>
    /// Once-flag for the unload handler a(object, EventArgs): Interlocked.Exchange flips it from 0
    /// to 1, so only the first caller runs the teardown, until am puts it back to 0.
    /// </summary>
    [FixedAddressValueType] internal static int ml;
    /// <summary>
    /// The unload handler does nothing while this is zero; an sets it to 0.
    /// </summary>
    [FixedAddressValueType] internal static int mn;
    /// <summary>
    /// Set back to zero by ai.
    /// </summary>
    [FixedAddressValueType] internal static lr.a mq;
    /// <summary>
    /// Set to 32 by q, which matches 256 allocated bytes divided into 8-byte function-pointer
    /// entries.
    /// </summary>
    [FixedAddressValueType] internal static ulong m4;
    /// <summary>
    /// Holds the EncodePointer-encoded address of the 256-byte block that q allocates, so it must
    /// go through DecodePointer before it is used as a real address.
    /// </summary>
    [FixedAddressValueType] internal static unsafe delegate*<void>* m5;
    /// <summary>
    /// q sets this to the same encoded value as m5.
    /// </summary>
    [FixedAddressValueType] internal static unsafe delegate*<void>* m7;
    /// <summary>
    /// Reference count for the lock object: aa raises it, z lowers it, and reaching zero calls ac.
    /// </summary>
    [FixedAddressValueType] internal static int na;
    /// <summary>
    /// Raw GCHandle value for the lock object; ae turns it back into a boxed GCHandle, and null
    /// means no handle is stored.
    /// </summary>
    [FixedAddressValueType] internal static unsafe void* nb;

    /// <summary>
    /// Windows API that reverses EncodePointer; any pointer stored in m5 or m7 has to pass through
    /// it before use.
    /// </summary>
    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.Winapi, EntryPoint = "DecodePointer", SetLastError = false)]
    [SuppressUnmanagedCodeSecurity]
    [SecurityCritical]
    [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
    public static extern void* DecodePointer(void* p0);

    /// <summary>
    /// Runtime-library export taking no arguments and returning a pointer; its result is meant to
    /// be compared with encoded values, not used as an address.
    /// </summary>
    [DllImport("MSVCR100.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "_encoded_null", SetLastError = false)]
    [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
    [SecurityCritical]
    [SuppressUnmanagedCodeSecurity]
    public static extern void* _encoded_null();

    /// <summary>
    /// Windows API that encodes a pointer; r and q use it on freshly allocated HGlobal blocks
    /// before storing them in static fields.
    /// </summary>
    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.Winapi, EntryPoint = "EncodePointer", SetLastError = false)]
    [SecurityCritical]
    [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void* EncodePointer(void* p0);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void a(ho* p0);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static extern bool c(hq* p0);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int b(hq* p0);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern long a(hq* p0);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern long a(hq* p0, long p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern sbyte* a(hs.a* p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern hs.b* a(hs.b* p0, uint p1, sbyte* p2);

    /// <summary>
    /// The string overload a(hs*, string) below calls this with a temporary ANSI copy and frees the
    /// copy right after the call returns, so the native side must not keep the pointer.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static extern bool a(hs* p0, sbyte* p1);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void b(h0* p0);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void b(h1* p0);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void a(h1* p0, int p1, [MarshalAs(UnmanagedType.U1)] bool p2);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern h0* c(h1* p0);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern void c(h2* p0);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern h2* a(h2* p0, int p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern h2* a(h2* p0, long p1);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern h2* b(h2* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern h3* b(h3* p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void a(h3* p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern h4* ado(h3* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(ib* p0);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(h0* p0, sbyte p1);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern sbyte* f(h0* p0);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern sbyte* e(h0* p0);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern sbyte* d(h0* p0);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern sbyte* c(h0* p0);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern sbyte* adm(h0* p0);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void b(h0* p0, sbyte* p1, sbyte* p2, sbyte* p3);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern sbyte* a(h0* p0);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void a(h0* p0, sbyte* p1, sbyte* p2);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void a(h0* p0, sbyte* p1, sbyte* p2, sbyte* p3);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern sbyte adn(h1* p0);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern h1* a(h1* p0);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern h2* a(h2* p0, h0* p1, [MarshalAs(UnmanagedType.U1)] bool p2, int p3);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern h0* adq(h0* p0);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern h2* adr(h1* p0);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern void a(h2* p0);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern long a(h0* p0, sbyte* p1, long p2);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(void* p0, void* p1, int p2, sbyte* p3, int p4, void** p5, void** p6);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern byte a(char* p0, byte p1, byte* p2);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void* c(ulong p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(sbyte* p0, sbyte* p1, sbyte* p2, sbyte* p3, gw* p4, ulong p5, int p6, hc** p7, ulong* p8);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int e(sbyte** p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int c(sbyte* p0, sbyte* p1);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int n();

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern int m();

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int g(void* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(g9** p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int i(sbyte* p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(sbyte* p0, sbyte* p1, void** p2);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(g7* p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(lz* p0, sbyte* p1, sbyte*** p2, int* p3, int* p4, sbyte** p5);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(sbyte* p0, sbyte* p1, ha** p2, ulong* p3, hc** p4, ulong* p5);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(sbyte* p0, uint p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(void* p0, g5* p1);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int d(sbyte* p0, sbyte* p1, sbyte** p2);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void a(void* p0, ir* p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int d(sbyte** p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int c(sbyte* p0, sbyte* p1, ha** p2, ulong* p3);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(g6* p0, int p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int h(sbyte* p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(void* p0, sbyte* p1, sbyte** p2);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(g6* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(ha** p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int ads(void* p0, g5* p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(sbyte* p0, sbyte* p1, sbyte* p2, sbyte* p3);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern hz* g(sbyte* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(sbyte* p0, sbyte* p1, gt p2, sbyte** p3);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern sbyte* b(lz* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(gy p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(sbyte* p0, ha** p1, ulong* p2);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void a(void* p0, int p1);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern int a(gi p0, char* p1, uint* p2);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int b(sbyte* p0, gt p1, sbyte* p2);

    /// <summary>
    /// The three-argument release helpers pass hp* and kq.a* pointers here, and the pointers
    /// convert implicitly to void*; only the pointer is forwarded, never the element count.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void f(void* p0);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern int l();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int b(sbyte* p0, sbyte* p1, ha** p2, ulong* p3);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(g7* p0, g7* p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int e(void* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int b(sbyte* p0, sbyte** p1);

    /// <summary>
    /// Called by c(j9*, sbyte*) with a fixed capacity of 260, so any destination passed through
    /// that wrapper must hold at least 260 bytes.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int c(sbyte* p0, ulong p1, sbyte* p2);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(void** p0, ulong p1, sbyte* p2, long* p3, sbyte** p4);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern int a(void* p0, void* p1, int p2, void* p3);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void d(void* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int c(void* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int c(void** p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(sbyte* p0, sbyte* p1, ha** p2, ulong* p3);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int adt(g6* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int b(void** p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void c(sbyte** p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(void** p0, int p1);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(hc** p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(void* p0, int p1, g9** p2, ulong* p3, int p4);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void a(uint p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(void** p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(iv* p0, void** p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(sbyte* p0, lz** p1);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(sbyte* p0, sbyte* p1, sbyte* p2, gt p3);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern int f(sbyte* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int k();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(lz* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int j();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int b(ha** p0, ulong* p1, hc** p2, ulong* p3);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(void* p0, void* p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int i();

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int e(sbyte* p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(long* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int b(sbyte* p0, sbyte* p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(sbyte* p0, gt p1, sbyte* p2);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(void* p0, int* p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int c(sbyte* p0, sbyte* p1, sbyte** p2);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern void* b(ulong p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(ha** p0, ulong* p1, hc** p2, ulong* p3);

    /// <summary>
    /// The two-argument a(ku*, kh*) helper releases its pointer through this overload, not through
    /// f.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void b(void* p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int b(sbyte* p0, sbyte* p1, sbyte** p2);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(sbyte* p0, sbyte** p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(int p0, g9** p1, ulong* p2, int p3);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int b(sbyte** p0);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern int a(hz* p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(sbyte* p0, sbyte* p1, sbyte** p2);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern void* a(ulong p0);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void* a(void* p0, void* p1, ulong p2);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern long d(sbyte* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern hs* a(hs* p0, hs.b* p1);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void adi(hs* p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern hs.a* a(hs.a* p0, hs* p1);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void adk(hs.a* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int adp(h3* p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern i9* a(i9* p0, int p1);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int h();

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static extern bool g();

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void c(sbyte* p0);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void b(sbyte* p0);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern j5* a(j5* p0, j5* p1);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern j5* a(j5* p0, sbyte** p1);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void a(j5* p0);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(sbyte* p0, sbyte* p1, sbyte* p2, long* p3, sbyte** p4);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void a(void* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(sbyte* p0, gz* p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(sbyte** p0);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern uint f();

    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern int a(sbyte* p0, sbyte* p1, ulong p2, sbyte* p3, ulong p4, sbyte* p5, ulong p6, sbyte* p7, ulong p8);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern uint a(hz* p0, sbyte* p1, uint p2);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern long e();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern kh* a(kh* p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(km* p0, sbyte* p1, sbyte* p2, void* p3, uint p4);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern int a(km* p0, sbyte* p1, void* p2, uint p3);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(km* p0, sbyte* p1, sbyte* p2, kv* p3);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(km* p0, sbyte* p1, kv* p2);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern sbyte* a(sbyte* p0, int p1);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern hp* a(hs* p0, hp* p1);

    /// <summary>
    /// Called by b(j9*, sbyte*) with the same fixed 260-byte capacity used by the c wrapper.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int b(sbyte* p0, ulong p1, sbyte* p2);

    /// <summary>
    /// Wrapped by a(sbyte*, sbyte*), which returns whatever this call returns without checking it.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern sbyte* adh(sbyte* p0, sbyte* p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern void a(sbyte* p0, hp* p1, hp* p2);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void a(sbyte** p0, sbyte* p1);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern int a(lg* p0);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern hz* a(sbyte* p0);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void a(lh* p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static extern bool a([MarshalAs(UnmanagedType.U1)] bool p0);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(gi p0, sbyte* p1, uint* p2);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern int b(int p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern hs* adl(hs* p0, sbyte* p1);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int a(ll* p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern void* d();

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void a(int p0);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    internal static extern void c();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern void b();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern int a(lx* p0);

    [DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern void a();

    internal static unsafe void a(hm* value)
    {
        return;
    }

    internal static unsafe void b(void* first, void* second)
    {
        return;
    }

    /// <summary>
    /// Passes the executing assembly to gc.a, then writes the 64-bit value of ic into the caller's
    /// buffer and returns 0, so result must point to at least 8 writable bytes.
    /// </summary>
    internal static unsafe int k(void* result)
    {
        int hr;
        global::gc.a(Assembly.GetExecutingAssembly());
        *(long*)result = (long)Module1.ic;
        hr = 0;
        return hr;
    }

    /// <summary>
    /// Stores the address of a new ANSI HGlobal copy of text in the first 8 bytes of buffer, or 0
    /// when text is null; the caller owns that allocation until a(ht*) releases it.
    /// </summary>
    internal static unsafe ht* a(ht* buffer, string text)
    {
        if (text == null)
        {
            *(long*)buffer = 0;
        }
        else
        {
            // StringToHGlobalAnsi converts with the system ANSI code page, so characters it cannot
            // represent do not come back out unchanged.
            IntPtr pointer = Marshal.StringToHGlobalAnsi(text);
            *(long*)buffer = (long)pointer;
        }
        // Returns the same buffer pointer, so the call can be chained into an argument list.
        return buffer;
    }

    /// <summary>
    /// Frees the HGlobal copy made by a(ht*, string) and writes 0 back, so a second call, or a call
    /// on a buffer that was built from a null string, does nothing.
    /// </summary>
    internal static unsafe void a(ht* buffer)
    {
        if (*(long*)buffer != 0)
        {
            IntPtr pointer = (IntPtr)(*(long*)buffer);
            Marshal.FreeHGlobal(pointer);
            *(long*)buffer = 0;
        }
    }

    /// <summary>
    /// Casts the native kind value straight to ClmSignalKind and calls the handler; signal is not
    /// read, and a null handler throws NullReferenceException.
    /// </summary>
    internal static unsafe void a(g1* signal, Action<ClmSignalKind> handler, gx kind)
    {
        handler.Invoke((ClmSignalKind)kind);
    }

    /// <summary>
    /// Turns a user pattern in which * and ? are wildcards into a single-quoted literal in which %
    /// and _ play those roles.
    /// </summary>
    internal static string b(string pattern)
    {
        string result;
        if (pattern != null)
        {
            // Backslashes are doubled first, so the escapes added below stay single, and single
            // quotes are doubled, so they cannot close the literal.
            // Order matters: literal '_' and '%' are escaped before '*' and '?' are turned into
            // '%' and '_'. If the order were reversed, the wildcards just produced would be
            // escaped too. For example, "a_b*" becomes 'a\_b%'. Trim runs after the replacements,
            // so only the outer spaces are removed, and the result is wrapped in single quotes.
            result = string.Format("'{0}'", pattern.Replace("\\", "\\\\").Replace("'", "''").Replace("_", "\\_").Replace("%", "\\%").Replace("*", "%").Replace("?", "_").Trim());
        }
        else
        {
            // A null pattern gives null, not an empty quoted string, so callers must check for
            // null before they build a query from the result.
            result = null;
        }
        return result;
    }

    /// <summary>
    /// Returns false without calling native code when text is null; otherwise it makes a temporary
    /// ANSI copy, calls the native a(hs*, sbyte*), and frees the copy afterwards.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool a(hs* set, string text)
    {
        bool result = false;
        if (text != null)
        {
            IntPtr pointer = Marshal.StringToHGlobalAnsi(text);
            result = Module1.a(set, (sbyte*)pointer.ToPointer());
            Marshal.FreeHGlobal(pointer);
        }
        return result;
    }

    /// <summary>
    /// Reads the GCHandle stored as a 64-bit value in handle, frees it, and zeroes the slot. The
    /// slot must hold a live handle: casting a zero IntPtr to GCHandle throws
    /// InvalidOperationException, so calling this twice fails on the second call.
    /// </summary>
    [DebuggerStepThrough]
    [SecurityCritical]
    internal static unsafe void a(h5* handle)
    {
        IntPtr pointer = new IntPtr(*(long*)handle);
        GCHandle gcHandle = (GCHandle)pointer;
        gcHandle.Free();
        *(long*)handle = (long)0;
    }

    internal static unsafe void a(@if* value)
    {
        return;
    }

    /// <summary>
    /// Reads the delegate held by the GCHandle in handle without freeing it. A target of another
    /// type throws InvalidCastException, and a null target gives null; call this before a(h5*)
    /// frees the handle.
    /// </summary>
    [SecuritySafeCritical]
    internal static unsafe Action<ClmSignalKind> acq(h5* handle)
    {
        Action<ClmSignalKind> action;
        IntPtr pointer = new IntPtr(*(long*)handle);
        GCHandle gcHandle = (GCHandle)pointer;
        action = (Action<ClmSignalKind>)gcHandle.Target;
        return action;
    }

    internal static unsafe void a(ig* value)
    {
        return;
    }

    /// <summary>
    /// Two hf values count as equal when their first 64-bit words match, so for example 5 and 5
    /// give true; nothing beyond the first 8 bytes is compared.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool a(hf* left, hf* right)
    {
        int equal = 0;
        if (*(long*)left == *(long*)right)
        {
            equal = 1;
        }
        bool result = equal != 0;
        return result;
    }

    /// <summary>
    /// Forwards both pointers to the four-argument b with a zero third argument and the current
    /// value of hg, and returns that call's result.
    /// </summary>
    internal static unsafe hp* acr(hp* destination, hp* source)
    {
        hp* result = Module1.b(destination, source, (ulong)((long)0), Module1.hg);
        return result;
    }

    /// <summary>
    /// Only the pointer is passed on to f; the allocator and count arguments are not read.
    /// </summary>
    internal static unsafe void a(id* allocator, hp* pointer, ulong count)
    {
        Module1.f(pointer);
        return;
    }

    /// <summary>
    /// Maps flag bits onto mode bits: bit 1 clear adds 4, bit 2 clear adds 2, bit 8 set adds 8, and
    /// bit 4 set adds 16. So flags 0 gives 6, flags 3 gives 0, and flags 12 gives 4|2|8|16 = 30.
    /// The converter argument is not read.
    /// </summary>
    internal static unsafe int a(ia* converter, int flags)
    {
        int mode = 0;
        if ((flags & 1) == 0)
        {
            mode = mode | 4;
        }
        if ((flags & 2) == 0)
        {
            mode = mode | 2;
        }
        if ((flags & 8) != 0)
        {
            mode = mode | 8;
        }
        if ((flags & 4) != 0)
        {
            mode = mode | 16;
        }
        int result = mode;
        return result;
    }

    /// <summary>
    /// Writes the node's address into the first 8 bytes of iterator and returns iterator; owner is
    /// not stored.
    /// </summary>
    internal static unsafe ik* a(ik* iterator, ii.a* node, ij* owner)
    {
        *(long*)iterator = (long)node;
        return iterator;
    }

    /// <summary>
    /// Forwards straight to acs; the allocator argument is not read.
    /// </summary>
    internal static unsafe void acy(id* allocator, hp* destination, hp* source)
    {
        Module1.acs(destination, source);
        return;
    }

    internal static unsafe void a(ih* owner, h9* value)
    {
        // Forwards value with a zero second argument; owner is not read.
        Module1.a(value, 0u);
        return;
    }

    /// <summary>
    /// Null and empty messages are skipped; any other text goes to j6.a with Information as its
    /// severity.
    /// </summary>
    internal static unsafe void n(sbyte* message)
    {
        if (message != null && *message != 0)
        {
            global::j6.a(new string(message), EventLogEntryType.Information);
        }
        return;
    }

    /// <summary>
    /// Same as n, but passes Warning as the severity.
    /// </summary>
    internal static unsafe void m(sbyte* message)
    {
        if (message != null && *message != 0)
        {
            global::j6.a(new string(message), EventLogEntryType.Warning);
        }
        return;
    }

    /// <summary>
    /// Same as n, but passes Error as the severity.
    /// </summary>
    internal static unsafe void l(sbyte* message)
    {
        if (message != null && *message != 0)
        {
            global::j6.a(new string(message), EventLogEntryType.Error);
        }
        return;
    }

    /// <summary>
    /// Copies a zero-terminated byte string into a managed string and maps null to null; an empty
    /// native string gives an empty managed string.
    /// </summary>
    internal static unsafe string k(sbyte* text)
    {
        string value;
        if (text != null)
        {
            value = new string(text);
        }
        else
        {
            value = null;
        }
        string result = value;
        return result;
    }

    /// <summary>
    /// Reads the HResult property by reflection, asking only for non-public instance members. A
    /// negative value is returned as it is. If no such property is found, the value is zero or
    /// positive, or reflection throws (a null exception makes GetValue throw, which the catch
    /// swallows), the fixed code -2147418113 is returned, so the result is always negative.
    /// </summary>
    internal static int b(Exception exception)
    {
        int hr;
        PropertyInfo property = null;
        try
        {
            property = typeof(Exception).GetProperty("HResult", BindingFlags.NonPublic | BindingFlags.GetProperty | BindingFlags.Instance);
            if (property != null)
            {
                int value = (int)property.GetValue(exception, null);
                if (value < 0)
                {
                    hr = value;
                    return hr;
                }
            }
        }
        catch (Exception)
        {
        }
        hr = -2147418113;
        return hr;
    }

    /// <summary>
    /// Uses reflection to reach the static Section property of the internal settings type in the
    /// System.Net configuration assembly, and sets its useUnsafeHeaderParsing field to true. ix
    /// records success, so once it has worked later calls skip the reflection. If any lookup
    /// returns null, ix stays false and the next call tries again. The return value tells whether
    /// the setting is in place.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool az()
    {
        Type type;
        FieldInfo field;
        object section;
        bool result;
        Assembly assembly = null;
        type = null;
        section = null;
        field = null;
        if (!Module1.ix)
        {
            assembly = Assembly.GetAssembly(typeof(SettingsSection));
            if (assembly != null)
            {
                type = assembly.GetType("System.Net.Configuration.SettingsSectionInternal");
                if (type != null)
                {
                    section = type.InvokeMember("Section", BindingFlags.GetProperty | BindingFlags.NonPublic | BindingFlags.Static, null, null, new object[0]);
                    if (section != null)
                    {
                        field = type.GetField("useUnsafeHeaderParsing", BindingFlags.NonPublic | BindingFlags.Instance);
                        if (field != null)
                        {
                            field.SetValue(section, true);
                            Module1.ix = true;
                        }
                    }
                }
            }
        }
        result = Module1.ix;
        return result;
    }

    /// <summary>
    /// Builds a WebProxy from a semicolon-separated native string of the form
    /// host;port;user;password.
    /// </summary>
    internal static unsafe WebProxy j(sbyte* settings)
    {
        string password;
        string[] parts;
        WebProxy proxy;
        CredentialCache cache;
        Uri address;
        string text = null;
        parts = null;
        address = null;
        proxy = null;
        cache = null;
        NetworkCredential credential = null;
        WebProxy result;
        if (settings != null && *settings != 0)
        {
            text = new string(settings);
            // Semicolons at either end are trimmed before the split, so ";proxy;8080;" still gives
            // two fields rather than empty leading or trailing ones.
            text = text.Trim(new char[] { ';' });
            parts = text.Split(new char[] { ';' });
            // Fewer than two fields, or a null or empty string, makes the method return null. An
            // unparsable host or port makes the Uri constructor throw UriFormatException, and that
            // exception is not caught here.
            if ((int)parts.Length >= 2)
            {
                address = new Uri(string.Format("http://{0}:{1}", parts[0], parts[1]));
                // The second argument true makes the proxy bypass local addresses.
                proxy = new WebProxy(address, true);
                if ((int)parts.Length >= 3)
                {
                    cache = new CredentialCache();
                    // With exactly three fields the password is empty; for example "p;8080;u"
                    // gives the user u and the password "". Fields after the fourth are ignored.
                    if ((int)parts.Length < 4)
                    {
                        password = "";
                    }
                    else
                    {
                        password = parts[3];
                    }
                    credential = new NetworkCredential(parts[2], password);
                    // The same credential is registered for both the Basic and the Digest scheme
                    // on the proxy address, so either challenge can be answered.
                    cache.Add(address, "Basic", credential);
                    cache.Add(address, "Digest", credential);
                    proxy.UseDefaultCredentials = false;
                    proxy.Credentials = cache;
                }
                else
                {
                    proxy.UseDefaultCredentials = false;
                    // With only host and port, the proxy uses the process's default network
                    // credentials.
                    proxy.Credentials = CredentialCache.DefaultCredentials;
                }
                // The proxy is returned whether or not az managed to change the header-parsing
                // setting; its result is not checked.
                Module1.az();
                result = proxy;
                return result;
            }
        }
        result = null;
        return result;
    }

    /// <summary>
    /// A null or empty responseData gives the fixed error -1878983661 without going further;
    /// otherwise the array is passed to the four-argument a along with both output pointers.
    /// </summary>
    internal static unsafe int a(clm_win32.services.flexnet.LicenseService.getFulfillmentsQueryResponseType response, [MarshalAs(UnmanagedType.U1)] bool option, kk* items, kk* extraItems)
    {
        int hr = 0;
        if (response.responseData == null || (int)response.responseData.Length <= 0)
        {
            hr = -1878983661;
        }
        else
        {
            hr = Module1.a(response.responseData, option, items, extraItems);
        }
        int result = hr;
        return result;
    }

    /// <summary>
    /// Mode 0 with a zero request pointer; the wrappers that follow differ only in the kl.a mode,
    /// the request, and the handler they pass.
    /// </summary>
    internal static unsafe int b(sbyte* url, sbyte* credentials, int timeout, sbyte* proxy, sbyte* argument, kk* output, hp* error)
    {
        int hr = Module1.a(url, credentials, timeout, proxy, argument, (kl.a)0, (long)0, output, error);
        return hr;
    }

    /// <summary>
    /// Uses the handler nf with true; the unnamed-mode wrappers pair nf with mode 0 and nh with
    /// mode 1, as c and b below show.
    /// </summary>
    internal static unsafe int b(km* handle, sbyte* argument, kk* output, hp* error)
    {
        int hr = Module1.a(handle, Module1.nf, argument, true, output, error);
        return hr;
    }

    /// <summary>
    /// Mode 0 with the handle-based overload, passing nf as the handler.
    /// </summary>
    internal static unsafe int c(sbyte* url, sbyte* credentials, int timeout, sbyte* proxy, sbyte* argument, km* handle, hp* error)
    {
        int hr = Module1.a(url, credentials, timeout, proxy, argument, (kl.a)0, handle, Module1.nf, error);
        return hr;
    }

    /// <summary>
    /// Mode 1 with a zero request pointer.
    /// </summary>
    internal static unsafe int a(sbyte* url, sbyte* credentials, int timeout, sbyte* proxy, sbyte* argument, kk* output, hp* error)
    {
        int hr = Module1.a(url, credentials, timeout, proxy, argument, (kl.a)1, (long)0, output, error);
        return hr;
    }

    /// <summary>
    /// Mode 2 is the only mode in these wrappers that passes a caller-supplied request pointer.
    /// </summary>
    internal static unsafe int a(sbyte* url, sbyte* credentials, int timeout, sbyte* proxy, sbyte* argument, kj* request, kk* output, hp* error)
    {
        int hr = Module1.a(url, credentials, timeout, proxy, argument, (kl.a)2, request, output, error);
        return hr;
    }

    /// <summary>
    /// Same as b(km*, ...) but passes nh instead of nf.
    /// </summary>
    internal static unsafe int a(km* handle, sbyte* argument, kk* output, hp* error)
    {
        int hr = Module1.a(handle, Module1.nh, argument, true, output, error);
        return hr;
    }

    /// <summary>
    /// Mode 1 with the handle-based overload, passing nh, which matches the mode 1 and nh pairing
    /// above.
    /// </summary>
    internal static unsafe int b(sbyte* url, sbyte* credentials, int timeout, sbyte* proxy, sbyte* argument, km* handle, hp* error)
    {
        int hr = Module1.a(url, credentials, timeout, proxy, argument, (kl.a)1, handle, Module1.nh, error);
        return hr;
    }

    /// <summary>
    /// Stores the address of value in the iterator's first 8 bytes; owner is not recorded.
    /// </summary>
    internal static unsafe he* a(he* iterator, sbyte* value, ho* owner)
    {
        *(long*)iterator = (long)value;
        return iterator;
    }

    /// <summary>
    /// Releases through f; the allocator and count arguments are not read.
    /// </summary>
    internal static unsafe void a(kt* allocator, kq.a* pointer, ulong count)
    {
        Module1.f(pointer);
        return;
    }

    /// <summary>
    /// Stores the address of node in the iterator's first 8 bytes; owner is not recorded.
    /// </summary>
    internal static unsafe ks* a(ks* iterator, kq.a* node, kr* owner)
    {
        *(long*)iterator = (long)node;
        return iterator;
    }

    /// <summary>
    /// Releases through f; the allocator and count arguments are not read.
    /// </summary>
    internal static unsafe void a(ku* allocator, kh* pointer, ulong count)
    {
        Module1.f(pointer);
        return;
    }

    internal static unsafe void a(ky* value)
    {
        return;
    }

    /// <summary>
    /// Unlike the three-argument form, this overload releases through b.
    /// </summary>
    internal static unsafe void a(ku* allocator, kh* pointer)
    {
        Module1.b(pointer);
        return;
    }

    internal static unsafe sbyte* a(sbyte* destination, sbyte* source)
    {
        sbyte* result = Module1.adh(destination, source);
        return result;
    }

    /// <summary>
    /// Values that are zero or negative as an int (high bit set) pass through unchanged. Positive
    /// values keep their low 16 bits, get 0x7 in bits 16 to 18, and get the sign bit. So error 5
    /// becomes 0x80070005 and error 0x12345 becomes 0x80072345.
    /// </summary>
    internal static int b(uint error)
    {
        uint value;
        if ((int)error <= 0)
        {
            value = error;
        }
        else
        {
            value = error & 65535 | 458752 | 2147483648;
        }
        int result = (int)value;
        return result;
    }

    internal static unsafe ki* b(ki* value)
    {
        return value;
    }

    internal static unsafe void a(ki* value)
    {
        return;
    }

    /// <summary>
    /// Treats the j9 buffer as a 260-byte character array and passes that capacity to the native c.
    /// </summary>
    internal static unsafe int c(j9* buffer, sbyte* source)
    {
        int result = Module1.c((sbyte*)buffer, (ulong)((long)260), source);
        return result;
    }

    /// <summary>
    /// Same 260-byte capacity, passed to the native b instead of c.
    /// </summary>
    internal static unsafe int b(j9* buffer, sbyte* source)
    {
        int result = Module1.b((sbyte*)buffer, (ulong)((long)260), source);
        return result;
    }

    /// <summary>
    /// Creates the SOAP service client for url with the given timeout, then applies user
    /// credentials and an optional proxy. A null or empty url returns -2147024809 before any client
    /// is made.
    /// </summary>
    internal static unsafe int a(sbyte* url, sbyte* credentials, int timeout, sbyte* proxy, clm_win32.services.sap.ZFNOCLMService* service)
    {
        string[] parts;
        int hr;
        string text = null;
        parts = null;
        if (url != null && *url != 0)
        {
            string address = null;
            if (url != null)
            {
                address = new string(url);
            }
            clm_win32.services.sap.ZFNOCLMService client = new clm_win32.services.sap.ZFNOCLMService(address, timeout);
            *service = client;
            if (client == null)
            {
                hr = -2147024882;
            }
            else
            {
                string login = null;
                if (credentials != null)
                {
                    login = new string(credentials);
                }
                text = login;
                if (text != null)
                {
                    parts = text.Split(new char[] { ':' });
                }
                // The credentials must be exactly "user:password" with both parts non-empty.
                // "a:b:c" splits into three parts and is rejected, so a password cannot contain a
                // colon; null credentials are rejected too.
                if (parts == null || (int)parts.Length != 2 || string.IsNullOrEmpty(parts[0]) || string.IsNullOrEmpty(parts[1]))
                {
                    hr = -2147024809;
                }
                else
                {
                    ((WebClientProtocol)client).Credentials = new NetworkCredential(parts[0], parts[1]);
                    // The local references to the split user name and password are dropped once
                    // they are in the NetworkCredential.
                    parts[1] = null;
                    parts[0] = null;
                    parts = null;
                    text = null;
                    ((WebClientProtocol)client).PreAuthenticate = true;
                    // A proxy is set only for a non-empty string; j returns null for a string with
                    // fewer than two fields, and that null is what gets assigned.
                    if (proxy != null && *proxy != 0)
                    {
                        ((HttpWebClientProtocol)client).Proxy = Module1.j(proxy);
                    }
                    hr = 0;
                }
            }
        }
        else
        {
            hr = -2147024809;
        }
        return hr;
    }

    /// <summary>
    /// Same logic as b(Exception): a negative non-public HResult is returned as it is, and anything
    /// else gives -2147418113.
    /// </summary>
    internal static int a(Exception exception)
    {
        int hr;
        PropertyInfo property = null;
        try
        {
            property = typeof(Exception).GetProperty("HResult", BindingFlags.NonPublic | BindingFlags.GetProperty | BindingFlags.Instance);
            if (property != null)
            {
                int value = (int)property.GetValue(exception, null);
                if (value < 0)
                {
                    hr = value;
                    return hr;
                }
            }
        }
        catch (Exception)
        {
        }
        hr = -2147418113;
        return hr;
    }

    /// <summary>
    /// Wraps the native URL in an lk and returns whatever its a(option, error) returns; a null or
    /// empty url gives -2147024809.
    /// </summary>
    internal static unsafe int a(sbyte* url, uint option, hp* error)
    {
        int hr;
        lk instance = null;
        if (url == null || *url == 0)
        {
            hr = -2147024809;
        }
        else
        {
            instance = new lk(new string(url));
            if (instance == null)
            {
                hr = -2147024882;
            }
            else
            {
                hr = instance.a(option, error);
            }
        }
        return hr;
    }

    /// <summary>
    /// Returns false only when n1 equals uint.MaxValue and n7 is 0 or 1. For example n7 = 0 with n1
    /// = MaxValue gives false, while n7 = 2, n7 = MaxValue, or any other n1 gives true.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool au()
    {
        if (Module1.n7 == uint.MaxValue)
        {
            return true;
        }
        if (Module1.n1 != uint.MaxValue)
        {
            return true;
        }
        if (Module1.n7 != 1 && Module1.n7 != 0)
        {
            return true;
        }
        return false;
    }

    /// <summary>
    /// Always throws, wrapping both the first failure and the one raised while cleaning up after
    /// it.
    /// </summary>
    internal static void a(Exception primary, Exception nested)
    {
        throw new oa.ModuleLoadExceptionHandlerException("A nested exception occurred after the primary exception that caused the C++ module to fail to load.\n", primary, nested);
    }

    /// <summary>
    /// Always throws ModuleLoadException with the given message; control never returns to the
    /// caller.
    /// </summary>
    internal static void a(string message)
    {
        throw new oa.ModuleLoadException(message);
    }

    /// <summary>
    /// Always throws, keeping inner as the cause.
    /// </summary>
    internal static void a(string message, Exception inner)
    {
        throw new oa.ModuleLoadException(message, inner);
    }

    /// <summary>
    /// Hands the handler to lm.b.a; e uses this to register the unload handler a(object,
    /// EventArgs).
    /// </summary>
    internal static void a(EventHandler handler)
    {
        global::lm.b.a(handler);
        return;
    }

    /// <summary>
    /// Ignores cookie and returns 0.
    /// </summary>
    [SecuritySafeCritical]
    internal static unsafe int i(void* cookie)
    {
        GC.KeepAlive(int.MaxValue);
        return 0;
    }

    [SecuritySafeCritical]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool aq()
    {
        if (Module1.@as() && !Module1.mp || Module1.ar() && !Module1.ms && Module1.n4 == 0)
        {
            return true;
        }
        else
        {
            return false;
        }
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool ap()
    {
        return Module1.mr;
    }

    /// <summary>
    /// an through ah each clear one piece of state; see the matching field comments.
    /// </summary>
    internal static void an()
    {
        Module1.mn = 0;
        return;
    }

    internal static void am()
    {
        Module1.ml = 0;
        return;
    }

    internal static void al()
    {
        Module1.mb = false;
        return;
    }

    internal static void ak()
    {
        Module1.l9 = (lr.a)0;
        return;
    }

    internal static void aj()
    {
        Module1.mh = (lr.a)0;
        return;
    }

    internal static void ai()
    {
        Module1.mq = (lr.a)0;
        return;
    }

    internal static void ah()
    {
        Module1.me = (lr.a)0;
        return;
    }

    /// <summary>
    /// Records this step's failure message in the state handle before calling ao, so if ao throws,
    /// the catch in a(ln*) reports this step.
    /// </summary>
    [SecurityCritical]
    internal static unsafe void i(ln* state)
    {
        Module1.a((lo*)state, "The C++ module failed to load while attempting to initialize the default appdomain.\n");
        Module1.ao();
        return;
    }

    /// <summary>
    /// Records the message first, then registers a(object, EventArgs) as the unload handler.
    /// </summary>
    [DebuggerStepThrough]
    [SecurityCritical]
    internal static unsafe void e(ln* state)
    {
        Module1.a((lo*)state, "The C++ module failed to load during registration for the unload events.\n");
        Module1.a(new EventHandler(Module1.a));
        return;
    }

    [SecurityCritical]
    internal static void ag()
    {
        Module1.p();
        return;
    }

    /// <summary>
    /// Runs s, then clears mp. b() runs and n4 and mw are reset only when mw was set; ms is cleared
    /// either way. cookie is ignored and 0 is always returned.
    /// </summary>
    [SecurityCritical]
    internal static unsafe int h(void* cookie)
    {
        Module1.s();
        Module1.mp = false;
        if (Module1.mw)
        {
            Module1.b();
            Module1.n4 = (lu)0;
            Module1.mw = false;
        }
        Module1.ms = false;
        return 0;
    }

    /// <summary>
    /// Tears down at most once per arming. Nothing happens while mn is 0, and the Exchange lets
    /// only the caller that sees ml go from 0 to 1 continue. ag always runs; af runs only when this
    /// decrement brings mt to 0, that is, when no other load still holds a count.
    /// </summary>
    [PrePrepareMethod]
    [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
    [SecurityCritical]
    internal static void a(object sender, EventArgs args)
    {
        if (Module1.mn != 0 && Interlocked.Exchange(ref Module1.ml, 1) == 0)
        {
            bool last = Interlocked.Decrement(ref Module1.mt) == 0;
            Module1.ag();
            if (last)
            {
                Module1.af();
            }
        }
        return;
    }

    /// <summary>
    /// Undoes the count taken during a failed load: it lowers mt, runs ag, and runs af when the
    /// count reaches zero. If that cleanup throws, both exceptions are thrown together; otherwise
    /// it returns and the caller throws.
    /// </summary>
    [DebuggerStepThrough]
    [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
    [SecurityCritical]
    internal static unsafe void a(ln* state, Exception exception)
    {
        try
        {
            bool last = Interlocked.Decrement(ref Module1.mt) == 0;
            Module1.ag();
            if (last)
            {
                Module1.af();
            }
        }
        catch (Exception nested)
        {
            Module1.a(exception, nested);
        }
        return;
    }

    /// <summary>
    /// Allocates the GCHandle that holds the step messages; it must run before a(ln*), i or e,
    /// which write into that handle.
    /// </summary>
    [SecurityCritical]
    internal static unsafe ln* c(ln* state)
    {
        Module1.b((lo*)state);
        return state;
    }

    /// <summary>
    /// Frees the handle allocated by c(ln*); after this, adj and a(lo*, string) must not be called
    /// on the same state.
    /// </summary>
    [SecurityCritical]
    internal static unsafe void b(ln* state)
    {
        Module1.a((lo*)state);
        return;
    }

    /// <summary>
    /// Runs a load under a constrained region: it records the generic failure message, counts the
    /// load in mt, then runs d. Any exception is rethrown as ModuleLoadException carrying the
    /// message of the last step that was recorded.
    /// </summary>
    [DebuggerStepThrough]
    [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
    [SecurityCritical]
    internal static unsafe void a(ln* state)
    {
        bool counted = false;
        RuntimeHelpers.PrepareConstrainedRegions();
        try
        {
            Module1.a((lo*)state, "The C++ module failed to load.\n");
            // The increment sits in an empty try's finally block, so a thread abort cannot land
            // between raising mt and setting counted; counted then says exactly whether mt must be
            // lowered again.
            RuntimeHelpers.PrepareConstrainedRegions();
            try
            {
            }
            finally
            {
                Interlocked.Increment(ref Module1.mt);
                counted = true;
            }
            Module1.d(state);
        }
        catch (Exception exception)
        {
            if (counted)
            {
                // mt is lowered only if it was raised, so a failure before the increment does not
                // knock the count out of balance.
                Module1.a(state, exception);
            }
            // Reads the message most recently stored in the state, by this method or by i or e,
            // and throws a ModuleLoadException that carries it.
            Module1.a(Module1.adj((lo*)state), exception);
        }
        return;
    }

    /// <summary>
    /// Allocates a normal GCHandle with a null target and stores its 64-bit value in handle; the
    /// target is filled in later by a(lo*, string).
    /// </summary>
    [DebuggerStepThrough]
    [SecuritySafeCritical]
    internal static unsafe lo* b(lo* handle)
    {
        IntPtr pointer = (IntPtr)GCHandle.Alloc(null);
        *(long*)handle = (long)pointer;
        return handle;
    }

    /// <summary>
    /// Frees the handle and zeroes the slot. Like a(h5*), this throws if the slot is already zero.
    /// </summary>
    [DebuggerStepThrough]
    [SecurityCritical]
    internal static unsafe void a(lo* handle)
    {
        IntPtr pointer = new IntPtr(*(long*)handle);
        GCHandle gcHandle = (GCHandle)pointer;
        gcHandle.Free();
        *(long*)handle = (long)0;
        return;
    }

    /// <summary>
    /// Replaces the handle's target with message and returns handle, so the message can change at
    /// each load step without allocating a new handle.
    /// </summary>
    [DebuggerStepThrough]
    [SecurityCritical]
    internal static unsafe lo* a(lo* handle, string message)
    {
        IntPtr pointer = new IntPtr(*(long*)handle);
        GCHandle gcHandle = (GCHandle)pointer;
        gcHandle.Target = message;
        return handle;
    }

    /// <summary>
    /// A null target, before any message has been stored, comes back as null.
    /// </summary>
    [SecuritySafeCritical]
    internal static unsafe string adj(lo* handle)
    {
        IntPtr pointer = new IntPtr(*(long*)handle);
        GCHandle gcHandle = (GCHandle)pointer;
        return (string)gcHandle.Target;
    }

    /// <summary>
    /// Turns the stored nb value back into a boxed GCHandle, or returns null when nb is null.
    /// </summary>
    [SecurityCritical]
    [DebuggerStepThrough]
    internal static unsafe ValueType ae()
    {
        if (Module1.nb != null)
        {
            IntPtr pointer = new IntPtr(Module1.nb);
            return (ValueType)GCHandle.FromIntPtr(pointer);
        }
        return null;
    }

    /// <summary>
    /// Clears nb before passing value on to a(object).
    /// </summary>
    [DebuggerStepThrough]
    [SecurityCritical]
    internal static unsafe void b(object value)
    {
        Module1.nb = null;
        Module1.a(value);
        return;
    }

    /// <summary>
    /// True when ad() returns a non-null object.
    /// </summary>
    [DebuggerStepThrough]
    [SecuritySafeCritical]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool ab()
    {
        if (Module1.ad() == null)
        {
            return false;
        }
        else
        {
            return true;
        }
    }

    /// <summary>
    /// The first call after the lock object is gone creates one and resets na, so the first caller
    /// sees na = 1 and each further caller adds one more.
    /// </summary>
    [DebuggerStepThrough]
    [SecurityCritical]
    internal static void aa()
    {
        if (!Module1.ab())
        {
            Module1.b(new object());
            Module1.na = 0;
        }
        Module1.na = Module1.na + 1;
        return;
    }

    /// <summary>
    /// Lowers na; when it reaches 0, calls ac. A call without a matching aa takes na below zero,
    /// and ac is then not reached.
    /// </summary>
    [DebuggerStepThrough]
    [SecurityCritical]
    internal static void z()
    {
        Module1.na = Module1.na - 1;
        if (Module1.na == 0)
        {
            Module1.ac();
        }
        return;
    }

    /// <summary>
    /// Blocks until the lock returned by ad() is free; a null lock makes Monitor.Enter throw
    /// ArgumentNullException, which is why w checks ab first.
    /// </summary>
    [DebuggerStepThrough]
    [SecurityCritical]
    internal static void y()
    {
        Monitor.Enter(Module1.ad());
        return;
    }

    /// <summary>
    /// Must be called on the thread that entered through y; otherwise Monitor.Exit throws
    /// SynchronizationLockException.
    /// </summary>
    [DebuggerStepThrough]
    [SecurityCritical]
    internal static void x()
    {
        Monitor.Exit(Module1.ad());
        return;
    }

    /// <summary>
    /// Enters the lock only if one exists, and returns whether it did, so the caller knows whether
    /// to call v or x.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    [SecurityCritical]
    [DebuggerStepThrough]
    internal static bool w()
    {
        bool entered = false;
        if (Module1.ab())
        {
            Module1.y();
            entered = true;
        }
        return entered;
    }

    /// <summary>
    /// Leaves the lock only if one exists, and returns whether it did.
    /// </summary>
    [SecurityCritical]
    [DebuggerStepThrough]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool v()
    {
        bool exited = false;
        if (Module1.ab())
        {
            Module1.x();
            exited = true;
        }
        return exited;
    }

    /// <summary>
    /// Takes one reference on the lock object, creating the object when needed, and reports whether
    /// it exists afterwards.
    /// </summary>
    [DebuggerStepThrough]
    [SecurityCritical]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool u()
    {
        Module1.aa();
        return Module1.ab();
    }

    /// <summary>
    /// Gives back one reference taken by u.
    /// </summary>
    [SecurityCritical]
    [DebuggerStepThrough]
    internal static void t()
    {
        Module1.z();
        return;
    }

    /// <summary>
    /// When u reports the lock object exists, allocates 256 bytes, stores the encoded address in m8
    /// and m9, sets m6 to 32 (256 / 8), and returns 1; otherwise returns 0 and leaves those fields
    /// as they were.
    /// </summary>
    [SecurityCritical]
    [DebuggerStepThrough]
    internal static unsafe int r()
    {
        int result;
        bool expected = true;
        result = 0;
        if (Module1.u() == expected)
        {
            IntPtr memory = Marshal.AllocHGlobal(256);
            Module1.m8 = (delegate*<void>*)Module1.EncodePointer(memory.ToPointer());
            Module1.m9 = Module1.m8;
            Module1.m6 = (ulong)((long)32);
            result = 1;
        }
        return result;
    }

    /// <summary>
    /// Same as r but fills m5, m7 and m4, and returns 1 whether or not the allocation ran.
    /// </summary>
    [SecurityCritical]
    [DebuggerStepThrough]
    internal static unsafe int q()
    {
        bool expected = true;
        if (Module1.u() == expected)
        {
            IntPtr memory = Marshal.AllocHGlobal(256);
            Module1.m5 = (delegate*<void>*)Module1.EncodePointer(memory.ToPointer());
            Module1.m7 = Module1.m5;
            Module1.m4 = (ulong)((long)32);
        }
        return 1;
    }

    /// <summary>
    /// Uses the module that defines ly; every token passed to a(delegate*&lt;void*&gt;) is resolved
    /// within this module.
    /// </summary>
    [DebuggerStepThrough]
    internal static ModuleHandle o()
    {
        return typeof(ly).Module.ModuleHandle;
    }

    /// <summary>
    /// Treats the incoming pointer's value as a metadata token, keeps only its low 32 bits,
    /// resolves that token to a method in this module, and returns the method's native entry
    /// address. A token that does not resolve in this module makes ResolveMethodHandle throw.
    /// </summary>
    [SecurityCritical]
    [DebuggerStepThrough]
    internal static unsafe delegate*<void*> a(delegate*<void*> token)
    {
        IntPtr functionPointer;
        RuntimeMethodHandle methodHandle;
        ModuleHandle moduleHandle = Module1.o();
        methodHandle = moduleHandle.ResolveMethodHandle((int)(nint)token);
        functionPointer = methodHandle.GetFunctionPointer();
        return (delegate*<void*>)functionPointer.ToPointer();
    }
}
