/*
 * Item format codes numbered 0 to 13, with -1 for none. The order differs from _MethodType, where
 * BOOL is 1 rather than 3.
 */
using XGemPro_XSock;

namespace GEM_XGem300Pro
{
    internal enum XItemType
    {
        XITEM_NONE = -1,

        XITEM_LIST = 0,
        XITEM_ASCII = 1,
        XITEM_BINARY = 2,
        XITEM_BOOL = 3,
        XITEM_I1 = 4,
        XITEM_I2 = 5,
        XITEM_I4 = 6,
        XITEM_I8 = 7,
        XITEM_F4 = 8,
        XITEM_F8 = 9,
        XITEM_U1 = 10,
        XITEM_U2 = 11,
        XITEM_U4 = 12,
        XITEM_U8 = 13,
    }
}
