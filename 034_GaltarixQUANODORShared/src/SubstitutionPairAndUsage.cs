/*
 * Couples a SubstitutionPair with a flag marking it for use.
 */
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.Shared
{
    public class SubstitutionPairAndUsage
    {
        public SubstitutionPair Pair;
        public bool MarkedForUse;
    }
}
