/*
 * Wraps one row of the set's page table as a page of a document: each property reads the row
 * through Column and writes it through SetColumn, which also raises a change notification named
 * after the column. File names are stored relative to the set's base directory and made absolute
 * on read through the owner document's set. Whether a page counts as image, PDF or text follows
 * from which file names are filled in and from the image file's extension. Rotation is kept in the
 * row as a count of quarter turns, and pixels come either from the image file on disk (thumbnail)
 * or from the owner document's XDocument.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Windows.Media.Imaging;
using Galtarix.Cascade.XDoc;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    /// <summary>
    /// A page of a document over its row in the set's page table: its image, bitonal image or
    /// text file (relative to the set's directory), its index in that file, rotation and image
    /// figures.
    /// </summary>
    public class PageInfo : BatchTreeItem, IPageInfo
    {
        private readonly Document _ownerDocument;

        internal PageInfo(Document ownerDocument, DataRow pageInfoDataRow)
        {
            _ownerDocument = ownerDocument;
            PageInfoDataRow = pageInfoDataRow;
        }

        public DataRow PageInfoDataRow { get; set; }

        private T Column<T>(string name)
        {
            // A deleted row's current values cannot be read, so a deleted page answers from the
            // row's original version. T must match the column's stored type exactly, since the
            // value is unboxed by cast.
            var value = PageInfoDataRow.RowState == DataRowState.Deleted ? PageInfoDataRow[name, DataRowVersion.Original] : PageInfoDataRow[name];
            // An empty column reads as null for strings and as 0 or false for numbers and flags.
            return value is DBNull ? default(T) : (T)value;
        }

        private void SetColumn(string name, object value)
        {
            PageInfoDataRow[name] = value;
            // Listeners are told the column name, not the name of the C# property.
            NotifyPropertyChanged(name);
        }

        private string Absolute(string relative)
        {
            // Rooted and empty names pass through unchanged; for example, "img\p1.tif" with base
            // directory "C:\Set" gives "C:\Set\img\p1.tif".
            return string.IsNullOrEmpty(relative) || Path.IsPathRooted(relative) ? relative : Path.Combine(_ownerDocument.OwnerDocumentSet.BaseDir ?? string.Empty, relative);
        }

        public long ID => Column<long>(Constants.Col_PageInfo_PageInfoID);

        public long PageID => Column<long>(Constants.Col_PageInfo_PageInfoID);

        public bool Ignore
        {
            get { return Column<bool>(Constants.Col_PageInfo_Ignore); }
            set { SetColumn(Constants.Col_PageInfo_Ignore, value); }
        }

        /// <summary>
        /// A row taken out of its table (Detached) counts as deleted too.
        /// </summary>
        public bool IsDeleted => PageInfoDataRow.RowState == DataRowState.Deleted || PageInfoDataRow.RowState == DataRowState.Detached;

        public string RelativeImageFilename
        {
            get { return Column<string>(Constants.Col_PageInfo_ImageFilename); }
            set { SetColumn(Constants.Col_PageInfo_ImageFilename, value); }
        }

        public string AbsoluteImageFilename => Absolute(RelativeImageFilename);

        public string RelativeBitonalImageFilename
        {
            get { return Column<string>(Constants.Col_PageInfo_BitonalImageFilename); }
            set { SetColumn(Constants.Col_PageInfo_BitonalImageFilename, value); }
        }

        public string AbsoluteBitonalImageFilename => Absolute(RelativeBitonalImageFilename);

        public string RelativeTextFilename
        {
            get { return Column<string>(Constants.Col_PageInfo_TextFilename); }
            set { SetColumn(Constants.Col_PageInfo_TextFilename, value); }
        }

        public string AbsoluteTextFilename => Absolute(RelativeTextFilename);

        /// <summary>
        /// The page's image scaled to the thumbnail size; null for text pages and missing files.
        /// </summary>
        public BitmapSource PageThumbnail
        {
            get
            {
                if (!IsImage || !File.Exists(AbsoluteImageFilename))
                {
                    return null;
                }

                // OnLoad reads the whole image into memory while the decoder is created.
                var decoder = BitmapDecoder.Create(new Uri(AbsoluteImageFilename), BitmapCreateOptions.None, BitmapCacheOption.OnLoad);
                // The frame index is capped at the last frame: ImageFileIndex 5 in a three-frame
                // file gives frame 2.
                return decoder.Frames[Math.Min(ImageFileIndex, decoder.Frames.Count - 1)];
            }
        }

        public bool IsPageThumbnailResizable { get; set; }

        public double PageThumbnailControlHeight { get; set; }

        public double PageThumbnailControlWidth { get; set; }

        public IDocument OwnerDocument => _ownerDocument;

        public int PageIndex
        {
            get { return Column<int>(Constants.Col_PageInfo_PageIndex); }
            set { SetColumn(Constants.Col_PageInfo_PageIndex, value); }
        }

        /// <summary>
        /// There is at most one bitonal page per file here: 0 when a bitonal file is set, -1 when
        /// none is.
        /// </summary>
        public int BitonalPageIndex => string.IsNullOrEmpty(RelativeBitonalImageFilename) ? -1 : 0;

        public int ImageFileIndex => Column<int>(Constants.Col_PageInfo_ImageFileIndex);

        public bool IsPDF => string.Equals(Path.GetExtension(RelativeImageFilename), ".pdf", StringComparison.OrdinalIgnoreCase);

        /// <summary>
        /// A page whose image file is a PDF is neither an image nor a text page.
        /// </summary>
        public bool IsImage => !string.IsNullOrEmpty(RelativeImageFilename) && !IsPDF;

        public bool IsText => string.IsNullOrEmpty(RelativeImageFilename) && !string.IsNullOrEmpty(RelativeTextFilename);

        public bool IsModified => PageInfoDataRow.RowState != DataRowState.Unchanged;

        public bool IsBitonalInitialized
        {
            get { return Column<bool>(Constants.Col_PageInfo_IsBitonalInitialized); }
            set { SetColumn(Constants.Col_PageInfo_IsBitonalInitialized, value); }
        }

        /// <summary>
        /// The stored value is reduced to quarter turns, so a stored 5 reads as 1.
        /// </summary>
        public PageRotation Rotation => (PageRotation)(Column<long>(Constants.Col_PageInfo_Rotation) % 4);

        /// <summary>
        /// The rotation's numeric value times 90, so a value of 1 gives 90 degrees.
        /// </summary>
        public double RotationAngle => (int)Rotation * 90.0;

        public bool ForceReload { get; set; }

        public void UpdatePageRotation(PageRotation newRotation)
        {
            SetColumn(Constants.Col_PageInfo_Rotation, (long)newRotation);
            // SetColumn only notifies under the column's name, so bindings on RotationAngle are
            // told separately.
            NotifyPropertyChanged(nameof(RotationAngle));
        }

        public void Rotate(PageRotation rotateBy)
        {
            // Adds the two turns modulo 4; for example, 3 plus 2 gives 1.
            UpdatePageRotation((PageRotation)(((int)Rotation + (int)rotateBy) % 4));
        }

        void IPageInfo.NotifyPropertyChanged(string propertyName) => NotifyPropertyChanged(propertyName);

        bool IPageInfo.TryGetValue(string propertyName, out object value) => TryGetValue(propertyName, out value);

        public int XResolution => Column<int>(Constants.Col_PageInfo_XResolution);

        public int YResolution => Column<int>(Constants.Col_PageInfo_YResolution);

        public int ImageWidth => Column<int>(Constants.Col_PageInfo_ImageWidth);

        public int ImageHeight => Column<int>(Constants.Col_PageInfo_ImageHeight);

        public int BitsPerPixel
        {
            get { return Column<int>(Constants.Col_PageInfo_BitsPerPixel); }
            set { SetColumn(Constants.Col_PageInfo_BitsPerPixel, value); }
        }

        /// <summary>
        /// The page's image, from the document's XDocument.
        /// </summary>
        public ICscImage GetImage()
        {
            // Reading XDocument may load the owner document's XDoc; PageIndex picks the page
            // within it.
            return _ownerDocument.XDocument.CDoc.Pages[PageIndex].GetImage();
        }

        /// <summary>
        /// The page's bitonal image, made by the document's XDocument with the conversion settings.
        /// </summary>
        public ICscImage GetBitonalImage(ICscColorConversion colorConversionSettings)
        {
            return _ownerDocument.XDocument.CDoc.Pages[PageIndex].GetBitonalImage(colorConversionSettings);
        }

        public override ICollection<IBatchTreeItem> GetChildNodes()
        {
            // Pages are leaves of the tree; each call returns a new empty list.
            return new List<IBatchTreeItem>();
        }

        public void Dispose()
        {
        }
    }
}
