// Stand-in for the native document engine (see EngineObject.cs): a table header language package. It keeps the header
// and non-header lines that it is trained with (each kind also as one text, a line each) and the header words of each
// global column, by the column's ID, and is saved to a folder as a file named by its language; its quality is the
// engine's training work, which the stand-in does not do.
using Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscLanguagePackageClass
    {
        public override void AddHeader(string HeaderText) => Call("AddHeaderLine", new object[] { HeaderText });

        public override void AddNonHeader(string NonHeaderText) => Call("AddNonHeaderLine", new object[] { NonHeaderText });

        public override string HeaderText => Text("HeaderLineList");

        public override string NonHeaderText => Text("NonHeaderLineList");

        private string Text(string list) => Values.TryGetValue(list, out object lines) ? string.Join("\r\n", (object[])lines) : "";

        public override CscHeaderWords HeaderWords(int GCID) => Child<CscHeaderWords>("HeaderWords" + GCID, () => new CscHeaderWordsClass());

        public override void Save(string path) => EngineFile.Save(this, System.IO.Path.Combine(path, LanguageName + ".llp"));
    }

    internal partial class CscHeaderWordsClass
    {
        public override int Count => Call<int>("GetWordCount", new object[0]);

        public override string ItemByIndex(int Index) => Call<string>("GetWord", new object[] { Index });

        public override void Add(string HeaderWord) => Call("AddWord", new object[] { HeaderWord });

        public override void Clear() => Call("ClearWords", new object[0]);
    }
}
