/*
 * Two-state code: 0 not associated, 1 associated.
 */
namespace GEM_XGem300Pro
{
    enum _eLoadPortAssociationState
    {
        LoadPortAssociation_NotAssociated = 0,
        LoadPortAssociation_Associated = 1
    }
}
