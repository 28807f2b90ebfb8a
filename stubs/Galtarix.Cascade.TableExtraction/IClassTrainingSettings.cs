// Stand-in for the engine's table extraction wrapper (Galtarix.Cascade.TableExtraction), which no file holds:
// only the type that 117's ITableClassifier names. No member of it is called.
namespace Galtarix.Cascade.TableExtraction
{
    /// <summary>
    /// The table training settings of a class.
    /// </summary>
    public interface IClassTrainingSettings
    {
    }
}
