// Stand-in for the native document engine (see EngineObject.cs): a FineReader page profile creates its recognizer;
// the recognizer offers no predefined languages (the engine's language data is not here).
using Galtarix.Memphis.FR;

namespace Galtarix.Cascade.Engine
{
    internal partial class MpsPageRecogProfileFRClass
    {
        public override IMpsPageRecognizer CreateRecognizer() => new MpsPageRecognizerFRClass();
    }
}
