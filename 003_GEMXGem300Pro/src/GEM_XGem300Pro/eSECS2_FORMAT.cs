/*
 * Names the SECS-II format codes; each member takes its number from one Global.DATA_FORMAT_*
 * constant, so casting it to int gives the code XValue shifts into its format byte.
 */
namespace GEM_XGem300Pro
{
    /// <summary>
    /// SECS-II item format codes (SEMI E5), the same numbers as Global.DATA_FORMAT_*.
    /// </summary>
    enum eSECS2_FORMAT
    {
        SF_LIST = Global.DATA_FORMAT_LIST,
        SF_BINARY = Global.DATA_FORMAT_BIN,
        SF_BOOLEAN = Global.DATA_FORMAT_BOOL,
        SF_ASCII = Global.DATA_FORMAT_ASCII,
        /// <summary>
        /// Digits give byte widths: INT8 is the eight-byte I8.
        /// </summary>
        SF_INT8 = Global.DATA_FORMAT_I8,
        SF_INT1 = Global.DATA_FORMAT_I1,
        SF_INT2 = Global.DATA_FORMAT_I2,
        SF_INT4 = Global.DATA_FORMAT_I4,
        SF_DOUBLE = Global.DATA_FORMAT_F8,
        SF_FLOAT = Global.DATA_FORMAT_F4,
        SF_UINT8 = Global.DATA_FORMAT_U8,
        SF_UINT1 = Global.DATA_FORMAT_U1,
        SF_UINT2 = Global.DATA_FORMAT_U2,
        SF_UINT4 = Global.DATA_FORMAT_U4
    }
}
