using System.Data;
using System.IO;
using Galtarix.Cascade.Image;

namespace Galtarix.Transformation
{
    /// <summary>
    /// Fills in what an older document set's tables lack.
    /// </summary>
    internal static class DocumentStorageUpgradeHelper
    {
        /// <summary>
        /// Reads each page's resolution, size and bits per pixel from its image file (the pages
        /// whose file can be read).
        /// </summary>
        internal static void UpdatePageInfoWithResolutionDetails(DataSet dataSet)
        {
            foreach (DataRow page in dataSet.Tables[Constants.TableName_PageInfo].Rows)
            {
                var filename = page[Constants.Col_PageInfo_ImageFilename] as string;
                if (string.IsNullOrEmpty(filename) || !File.Exists(filename))
                {
                    continue;
                }

                var image = new CscImageClass();
                image.Load(filename, page[Constants.Col_PageInfo_ImageFileIndex] as int? ?? 0);
                page[Constants.Col_PageInfo_XResolution] = (int)image.XResolution;
                page[Constants.Col_PageInfo_YResolution] = (int)image.YResolution;
                page[Constants.Col_PageInfo_ImageWidth] = image.Width;
                page[Constants.Col_PageInfo_ImageHeight] = image.Height;
                page[Constants.Col_PageInfo_BitsPerPixel] = image.BitsPerSample * image.SamplesPerPixel;
            }
        }
    }
}
