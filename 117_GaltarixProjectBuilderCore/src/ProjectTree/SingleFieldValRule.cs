/*
 * A validation rule node that adds no members to ValRule, so only its type sets it apart.
 */
namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    public class SingleFieldValRule : ValRule
    {
        public SingleFieldValRule(CscValidationRule cscValRule)
            : base(cscValRule)
        {
        }
    }
}
