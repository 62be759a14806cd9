/*
 * Two-state code: 0 out of service, 1 in service.
 */
namespace GEM_XGem300Pro
{
    enum _eLoadPortServiceState
    {
        LoadPortService_OutOfService = 0,
        LoadPortService_InService = 1
    }
}
