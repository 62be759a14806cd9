/*
 * Operating mode selector; values start at 1, so 0 matches no member.
 */
namespace GEM_XGem300Pro
{
    enum _eOpMode
    {
        XGem = 1,
        XGemEX = 2
    }
}
