/*
 * Opaque 39-byte value type: the layout attribute sets its size, not the single long field.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace XSecsMsg_C40_02
{
    [StructLayout(LayoutKind.Sequential, Size = 39)]
    [UnsafeValueType]
    [NativeCppClass]
    internal struct NativeStorage39
    {
        private long x;
    }
}
