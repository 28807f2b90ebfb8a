/*
 * A validation rule node that adds no members to ValRule, so only its type sets it apart.
 */
namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    public class MultiFieldValRule : ValRule
    {
        public MultiFieldValRule(CscValidationRule cscValRule)
            : base(cscValRule)
        {
        }
    }
}
