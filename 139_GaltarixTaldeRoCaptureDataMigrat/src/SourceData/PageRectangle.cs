using Galtarix.CEBPM.DataLayer.Api;
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;

using System.Drawing;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    /// <summary>
    /// 页面矩形
    /// </summary>
    [ObjectType]
    internal class PageRectangle : IPageRectangle
    {
        /// <summary>
        /// -1 marks "no page"; it stays when the protected constructor is used and nothing sets the
        /// index.
        /// </summary>
        private int _pageIndex = -1;

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="pageIndex">页面索引</param>
        /// <param name="left">矩形左边距</param>
        /// <param name="top">矩形顶部边距</param>
        /// <param name="width">矩形宽度</param>
        /// <param name="height">矩形高度</param>
        public PageRectangle(int pageIndex, int left, int top, int width, int height)
        {
            PageIndex = pageIndex;
            Left = left;
            Top = top;
            Width = width;
            Height = height;
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="pageIndex">页面索引</param>
        /// <param name="rectangle">矩形数据</param>
        public PageRectangle(int pageIndex, Rectangle rectangle)
        {
            // Only position and size are copied from the Rectangle; the page comes from pageIndex.
            PageIndex = pageIndex;
            Left = rectangle.Left;
            Top = rectangle.Top;
            Width = rectangle.Width;
            Height = rectangle.Height;
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        protected PageRectangle()
        {
        }

        /// <summary>
        /// 页面索引
        /// </summary>
        [ObjectTypeMember]
        public int PageIndex
        {
            get => _pageIndex;
            private set
            {
                _pageIndex = value;
            }
        }

        /// <summary>
        /// 矩形左边距
        /// </summary>
        [ObjectTypeMember]
        public int Left { get; private set; }

        /// <summary>
        /// 矩形顶部边距
        /// </summary>
        [ObjectTypeMember]
        public int Top { get; private set; }

        /// <summary>
        /// 矩形宽度
        /// </summary>
        [ObjectTypeMember]
        public int Width { get; private set; }

        /// <summary>
        /// 矩形高度
        /// </summary>
        [ObjectTypeMember]
        public int Height { get; private set; }

        /// <summary>
        /// Explicitly create copy of this object
        /// </summary>
        internal PageRectangle Clone()
        {
            // The copy is complete because every member is a value type.
            return MemberwiseClone() as PageRectangle;
        }

        /// <summary>
        /// Compares all five values. This is an overload, not an override of object.Equals, so
        /// hashing and collections do not use it, and a null p throws.
        /// </summary>
        internal bool Equals(PageRectangle p)
        {
            return this.Left == p.Left && this.Top == p.Top && this.Width == p.Width && this.Height == p.Height && this.PageIndex == p.PageIndex;
        }
    }
}
