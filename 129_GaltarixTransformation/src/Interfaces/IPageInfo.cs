using System;
using System.Windows.Media.Imaging;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Transformation.Interfaces
{
    public interface IPageInfo : IBatchTreeItem
    {
        /// <summary>
        /// Because ID and PageID are both "defacto" primary keys, we define ID as the
        /// primary key of the database, and PageID as the field as it is referenced
        /// in other tables in the 'pages' database
        /// </summary>
        long ID { get; }

        /// <summary>
        /// Takes the new rotation, whereas Rotate takes an amount to rotate by.
        /// </summary>
        void UpdatePageRotation(PageRotation newRotation);

        #region Database Fields

        System.Data.DataRow PageInfoDataRow { get; set; }
        #endregion
            void Dispose();

        long PageID { get; }
        bool Ignore { get; set; }
        bool IsDeleted { get; }

        /// <summary>
        /// Only the relative filenames have setters; the absolute ones are read-only, so a path
        /// changes through the relative property.
        /// </summary>
        string RelativeImageFilename { get; set; }
        string AbsoluteImageFilename { get; }
        string RelativeBitonalImageFilename { get; set; }
        string AbsoluteBitonalImageFilename { get; }
        string RelativeTextFilename { get; set; }
        string AbsoluteTextFilename { get; }

        BitmapSource PageThumbnail { get; }
        bool IsPageThumbnailResizable { get; set; }
        double PageThumbnailControlHeight { get; set; }
        double PageThumbnailControlWidth { get; set; }

        IDocument OwnerDocument { get; }
        /// <summary>
        /// PageIndex, BitonalPageIndex and ImageFileIndex are separate indexes, and only PageIndex
        /// can be set.
        /// </summary>
        int PageIndex { get; set; }
        int BitonalPageIndex { get; }
        int ImageFileIndex { get; }

        bool IsPDF { get; }
        bool IsImage { get; }
        bool IsText { get; }
        bool IsModified { get; }
        bool IsBitonalInitialized { get; set; }

        PageRotation Rotation { get; }
        double RotationAngle { get; }

        bool IsCut { get; set; }
        bool IsCopied { get; set; }
        bool ForceReload { get; set; }
		void Rotate(PageRotation rotateBy);


        // Use this to send updates to all handlers subscribed to this page.
        event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Names the property through a lambda instead of the string that NotifyPropertyChanged
        /// takes.
        /// </summary>
        void RefreshProperty<T, TP>(System.Linq.Expressions.Expression<Func<T, TP>> nameExpression);
        void NotifyPropertyChanged(string propertyName);
        /// <summary>
        /// The out value is always assigned, even when this returns false.
        /// </summary>
        bool TryGetValue(string propertyName, out object value);

        // Useful for determining the underlying image information for this page as it was calculated
        // by the image engine
        int XResolution { get; }
        int YResolution { get; }
        int ImageWidth { get; }
        int ImageHeight { get; }
        /// <summary>
        /// Unlike the other image figures, this one has a setter.
        /// </summary>
        int BitsPerPixel { get; set; }

        ICscImage GetImage();
        ICscImage GetBitonalImage(ICscColorConversion colorConversionSettings);
    }
}
