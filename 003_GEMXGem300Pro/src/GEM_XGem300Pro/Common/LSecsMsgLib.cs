/*
 * Declares an empty class with no fields or methods.
 */
namespace GEM_XGem300Pro.Common
{
    class LSecsMsgLib
    {
    }
}
