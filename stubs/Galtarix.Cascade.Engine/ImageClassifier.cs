// Stand-in for the native document engine: the image classifier view that a project makes for the view type
// "TiffClassifier" (AddView). It is a classification view of the project and the image classifier of the type library
// Galtarix.Cascade.ImageClassifier (stubs/Galtarix.Cascade.ImageClassifier), whose settings it keeps. Classifying and
// training by images is the engine's work: the view learns nothing, and a document node classified with it gets no
// result.
using Galtarix.Cascade.ImageClassifier;

namespace Galtarix.Cascade.Engine
{
    internal class CscImgClassifierClass : EngineObject, Galtarix.Cascade.Project.ICscView, CscImgClassifier
    {
        public virtual CscClsImageType ImageType { get { return Get<CscClsImageType>("ImageType"); } set { Set("ImageType", value); } }
        public virtual int MaxSamplesPerClass { get { return Get<int>("MaxSamplesPerClass"); } set { Set("MaxSamplesPerClass", value); } }
        public virtual bool SkewCorrection { get { return Get<bool>("SkewCorrection"); } set { Set("SkewCorrection", value); } }
        public virtual void Save(string FileName) { Call("Save", new object[] { FileName }); }
        public virtual int ClassID { get { return Get<int>("ClassID"); } }
        public virtual string Name { get { return Get<string>("Name"); } }
        public virtual string ClsResultRepTag { get { return Get<string>("ClsResultRepTag"); } }
        public virtual string TypeName { get { return Get<string>("TypeName"); } }
        public virtual string TypeDisplayName { get { return Get<string>("TypeDisplayName"); } }
        public virtual string ExternalRepTag { get { return Get<string>("ExternalRepTag"); } }
        public virtual string ClassifierFilename { get { return Get<string>("ClassifierFilename"); } }
    }
}
