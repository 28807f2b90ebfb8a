namespace Galtarix.SAL.Inf
{
    /******************************************************************************/
    /// <summary>Subclass of <see cref="SAInfResourceManager"/> that finds string resources 
    /// used in subsystem licensing (both client and server).</summary>
    /// <include file="SALicSrvRes.Doc.xml" path="doc/type[@name=&quot;SALicSrvRes&quot;]/*" />
    /// <example><include file="Examples.xml" path="Examples/example[@name=&quot;SALicSrvRes&quot;]/*" /></example>
    /******************************************************************************/
    internal class SALicSrvRes : SAInfResourceManager
    {
        /******************************************************************************/
        /// <summary>SALicSrvRes constructor.</summary>
        /// <include file="SALicSrvRes.Doc.xml" path="doc/constructor[@name=&quot;SALicSrvRes#constructor&quot;]/*" />
        /******************************************************************************/
        public SALicSrvRes() : base(typeof(SALicSrvRes)) {}
    }
}
