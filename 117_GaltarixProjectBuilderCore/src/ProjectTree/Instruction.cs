namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// An instruction node of a class.
    /// </summary>
    public class Instruction : Node
    {
        public Instruction(string name)
            : base(name)
        {
        }
    }
}
