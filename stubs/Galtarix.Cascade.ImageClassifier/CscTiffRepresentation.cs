// Stand-in for the native engine's image classifier type library wrapper (Galtarix.Cascade.ImageClassifier),
// which no file of the suite holds: the TIFF representation of a document node and the image classifier view's
// settings, with only the members that callers use.
namespace Galtarix.Cascade.ImageClassifier
{
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;
    using ICscImage = Galtarix.Cascade.Image.ICscImage;

    [ComImport, Guid("B71F354C-2B41-32BA-91E4-C17240271BCC"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscTiffRepresentation : ICscRepresentation
    {
        string FileName { get; set; }
        ICscImage Image { get; set; }
    }

    [ComImport, Guid("60311E9D-DF18-3138-8AA0-519E0AEE03C3"), CoClass(typeof(CscTiffRepresentationClass))]
    public interface CscTiffRepresentation : ICscTiffRepresentation
    {
    }

    /// <summary>A document node's image, as a file name or as an image in memory.</summary>
    public class CscTiffRepresentationClass : CscTiffRepresentation, CscRepresentation
    {
        public virtual string FileName { get; set; }
        public virtual ICscImage Image { get; set; }
    }

    public enum CscClsImageType
    {
        CLSFY_ImageType_Binary = 0,
        CLSFY_ImageType_Gray = 1,
        CLSFY_ImageType_Color = 2
    }

    [ComImport, Guid("2C74D88A-9962-3176-AF89-2DBC8D610530"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscImgClassifier
    {
        CscClsImageType ImageType { get; set; }
        int MaxSamplesPerClass { get; set; }
        bool SkewCorrection { get; set; }
    }

    [ComImport, Guid("09C2036B-1535-3B23-B588-882844F445FD"), CoClass(typeof(CscImgClassifierClass))]
    public interface CscImgClassifier : ICscImgClassifier
    {
    }

    public class CscImgClassifierClass : CscImgClassifier
    {
        public virtual CscClsImageType ImageType { get; set; }
        public virtual int MaxSamplesPerClass { get; set; }
        public virtual bool SkewCorrection { get; set; }
    }
}
