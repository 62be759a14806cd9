/*
 * Storage kind codes 0 to 3, with 0 meaning none.
 */
namespace GEM_XGem300Pro
{
    enum _eMemoryType
    {
        None = 0,
        BuiltIn = 1,
        User = 2,
        File = 3
    }
}
