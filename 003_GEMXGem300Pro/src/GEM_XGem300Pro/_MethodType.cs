/*
 * Data type codes from -1 to 13, numbered differently from XItemType; for example, BOOL is 1 here
 * but 3 there.
 */
namespace GEM_XGem300Pro
{
    enum _MethodType
    {
        UNKNOWN = -1,

        LIST = 0,
        BOOL = 1,
        BINARY = 2,
        I1 = 3,
        I2 = 4,
        I4 = 5,
        I8  = 6,
        U1 = 7,
        U2 = 8,
        U4 = 9,
        U8 = 10,
        F4 = 11,
        F8  = 12,
        STRING = 13
    }
}
