/*
 * Opaque 41-byte value type: the layout attribute sets its size, not the single long field.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace XSecsMsg_C40_02
{
    [StructLayout(LayoutKind.Sequential, Size = 41)]
    [UnsafeValueType]
    [NativeCppClass]
    internal struct NativeStorage41
    {
        private long x;
    }
}
