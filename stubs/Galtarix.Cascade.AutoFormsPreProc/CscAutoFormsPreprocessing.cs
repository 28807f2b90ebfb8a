// Stand-in for the engine's automatic form preprocessing (Galtarix.Cascade.AutoFormsPreProc), which no file of the
// suite holds: the form preprocessing method "AutoFormsPrep" of a form definition, with the background deletion zones
// (BDZ) that the zone locators set, kept as set. Segmenting a form into its background items (GBDI) from a field
// detection is the native engine's work: the stand-in finds none.
namespace Galtarix.Cascade.AutoFormsPreProc
{
    using System.Collections.Generic;
    using System.Drawing;
    using Galtarix.Cascade.Forms;
    using Galtarix.Memphis.Forms;

    [System.Runtime.InteropServices.ComImport, System.Runtime.InteropServices.Guid("6B1C0D56-2F41-4E53-9C7E-3D8C9F2A7B10")]
    public interface ICscAutoFormsPreprocessing : IMpsFormPreprocessingMethod
    {
        void BDZAdd(CscAutoFormsPreprocessing pSegmentation, int Left, int Top, int Width, int Height);
        void DelBDZ(int Index);
        int GetBDZCount();
        void GetBDZ(int Index, ref int pLeft, ref int pTop, ref int pWidth, ref int pHeight);
        int GetGBDICount();
        void GetGBDI(int Index, ref int pLeft, ref int pTop, ref int pWidth, ref int pHeight, ref int pType);
        void InitializeFromFieldDetection(CscFieldDetection pFieldDetection);
    }

    [System.Runtime.InteropServices.CoClass(typeof(CscAutoFormsPreprocessingClass))]
    [System.Runtime.InteropServices.ComImport, System.Runtime.InteropServices.Guid("6B1C0D56-2F41-4E53-9C7E-3D8C9F2A7B11")]
    public interface CscAutoFormsPreprocessing : ICscAutoFormsPreprocessing
    {
    }

    public class CscAutoFormsPreprocessingClass : CscAutoFormsPreprocessing
    {
        private readonly List<Rectangle> deletionZones = new List<Rectangle>();
        private readonly List<KeyValuePair<Rectangle, int>> backgroundItems = new List<KeyValuePair<Rectangle, int>>();

        public virtual string Name => "AutoFormsPrep";

        /// <summary>Adds a background deletion zone (pixels); the segmentation it was made from is not kept.</summary>
        public virtual void BDZAdd(CscAutoFormsPreprocessing pSegmentation, int Left, int Top, int Width, int Height)
        {
            deletionZones.Add(new Rectangle(Left, Top, Width, Height));
        }

        public virtual void DelBDZ(int Index) => deletionZones.RemoveAt(Index);
        public virtual int GetBDZCount() => deletionZones.Count;

        public virtual void GetBDZ(int Index, ref int pLeft, ref int pTop, ref int pWidth, ref int pHeight)
        {
            var zone = deletionZones[Index];
            pLeft = zone.Left;
            pTop = zone.Top;
            pWidth = zone.Width;
            pHeight = zone.Height;
        }

        public virtual int GetGBDICount() => backgroundItems.Count;

        public virtual void GetGBDI(int Index, ref int pLeft, ref int pTop, ref int pWidth, ref int pHeight, ref int pType)
        {
            var item = backgroundItems[Index];
            pLeft = item.Key.Left;
            pTop = item.Key.Top;
            pWidth = item.Key.Width;
            pHeight = item.Key.Height;
            pType = item.Value;
        }

        /// <summary>Segmentation is the engine's work: no background items are found.</summary>
        public virtual void InitializeFromFieldDetection(CscFieldDetection pFieldDetection)
        {
            backgroundItems.Clear();
        }
    }
}
