/*
 * Variable class kinds with implicit values 0 to 3, None first.
 */
namespace GEM_XGem300Pro
{
    enum _eClassType
    {
        None,
        SV,
        DVVAL,
        ECV
    }
}
