/*
 * Received message names with implicit values counting up from None at 0, so inserting or
 * reordering members renumbers every later one. Get entries come before Set entries, followed by
 * the two polling requests.
 */
namespace GEM_XGem300Pro
{
    enum _eRecvMessageName
    {
        None,
        GEMGetVariable,
        GEMGetVarName,
        CMSGetAllCarrierInfo,
        PJGetAllJobInfo,
        CJGetAllJobInfo,
        STSGetAllSubstrateInfo,
        GEMGetSpecificMessage,
        GEMGetParam2,
        GEMGetEventEnable,
        GEMGetAlarmEnable,
        GEMGetAlarmInfo,
        GEMGetSVInfo,
        GEMGetECVInfo,
        GetGEMObject,
        GEMSetECVChanged,
        GEMGetVariables,
        CMSSetCarrierInfo,
        PJSetJobInfo,
        CJSetJobInfo,
        STSSetSubstrateInfo,
        GEMSetSpecificMessage,
        GEMSetEventEnable,
        GEMSetAlarmEnable,
        GEMReqStartPolling,
        GEMReqStopPolling
    }
}
