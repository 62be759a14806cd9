namespace GEM_XGem300Pro
{
    /// <summary>
    /// Item counts of the lists in the process job messages (LEnPj): each value is the number of
    /// items that follow the list header it is written with.
    /// </summary>
    enum GEM_PJREQCOMMAND
    {
        E_REQCOMMAND = 2            // job id, command
    }

    enum GEM_PJREQCREATE
    {
        E_REQCREATE = 6,            // job id, format, auto start, order, material list, recipe
        E_REQCREATE_MTRLOBJ = 2,    // material id, slot info
        E_REQCREATE_RCPOBJ = 3,     // method, recipe id, parameter list
        E_REQCREATE_RCPVAR = 2      // parameter name, value
    }

    enum GEM_PJRSPVERIFY
    {
        E_RSPVERIFY = 3,            // job id list, result, error list
        E_RSPVERIFY_ERROBJ = 2      // error code, text
    }

    enum GEM_PJSETSTATE
    {
        E_SETSTATE = 2              // job id, state
    }

    enum GEM_PJSETJOBINFO
    {
        E_SETJOBINFO = 6,
        E_SETJOBINFO_MTRLOBJ = 2,
        E_SETJOBINFO_RCPOBJ = 3,
        E_SETJOBINFO_RCPVAR = 2
    }

    enum GEM_PJRSPCOMMAND
    {
        E_RSPCOMMAND = 4,           // job id, command, result, error list
        E_RSPCOMMAND_ERROBJ = 2
    }

    enum GEM_PJRSPSETRCPVARIABLE
    {
        E_RSPSETRCPVARIABLE = 3,    // job id, result, error list
        E_RSPSETRCPVARIABLE_ERROBJ = 2
    }

    enum GEM_PJRSPSETSTARTMETHOD
    {
        E_RSPSETSTARTMETHOD = 3,    // job id list, result, error list
        E_RSPSETSTARTMETHOD_ERROBJ = 2
    }

    /// <summary>
    /// Material format whose materials carry slot info (Global.MtrlFormat_Carrier).
    /// </summary>
    enum GEM_PJMTRLFORMAT
    {
        E_PJ_MTRLFORMAT_SLOTINFO = Global.MtrlFormat_Carrier
    }
}
