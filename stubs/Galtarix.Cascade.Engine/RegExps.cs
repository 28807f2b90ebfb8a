// Stand-in for the native document engine (see EngineObject.cs): the format definitions of a regular-expression
// validation; a definition added is the expression given.
namespace Galtarix.Cascade.Engine
{
    internal partial class CscRegExpsClass
    {
        public override void Add(string NewRegExp)
        {
            var item = new CscRegExpClass();
            item.RegularExpression = NewRegExp;
            AddItem(item, -1);
        }
    }
}
