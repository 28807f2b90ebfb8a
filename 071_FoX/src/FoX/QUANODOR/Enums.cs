namespace FoX
{
    /// <summary>
    /// How a script runs, which decides the role of the hosts that it may use.
    /// </summary>
    public enum eScriptExecutionMode
    {
        None,
        Primary,
        PrimaryNoFallback,
        Secondary,
        PrimaryChampion,
        PriChpPriNFB,
        ChampionOnly,
        ChpOnlyNFB,
        ChpECRoleRdOnly
    }
}

namespace FoX.QUANODOR
{
    /// <summary>
    /// The role of a host, as flags: a host for both roles serves either.
    /// </summary>
    [System.Flags]
    public enum eDBExecutionMode
    {
        eNone = 0,
        ePrimary = 1,
        eFallback = 2,
        eBoth = ePrimary | eFallback
    }

    /// <summary>
    /// What probing the hosts for a database found.
    /// </summary>
    public enum eProbeResult
    {
        ePROBE_FOUND_OK,
        ePROBE_FOUND_NODB,
        ePROBE_NO_SERVERCONNECTION,
        ePROBE_HOST_NOTFOUND,
        ePROBE_EXCEPTION
    }
}
