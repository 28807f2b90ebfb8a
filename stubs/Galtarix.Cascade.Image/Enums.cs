// Stand-in for the enums of the native engine's image type library (Galtarix.Cascade.Image) that no file
// holds. Its file formats, colour formats, storage options and rotations are the XDoc library's
// (Galtarix.Cascade.XDoc), which holds them.
namespace Galtarix.Cascade.Image
{
    /// <summary>The colour mode callers pass as Load's second argument.</summary>
    public enum CscImageGaltarixColorMode
    {
        CSC_IMG_DORVOLIN_KNOWN = 0
    }

    /// <summary>The training mode callers pass to a locator's SupportTraining, with the member they pass.</summary>
    public enum CscTrainingMode
    {
        cstmDefault = 0
    }
}
