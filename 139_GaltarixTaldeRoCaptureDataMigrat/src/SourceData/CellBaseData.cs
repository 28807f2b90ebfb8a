/*
 * Abstract base for recognized cell data holding text and a pixel rectangle (left, top, width,
 * height). The ObjectTypeMember attributes sit on the private backing fields rather than the
 * properties, so the fields are the members marked for mapping and the properties only read and
 * write them. The SubType attributes list Barcode, for the Document and FolderHierarchy models,
 * and Alternative as derived types.
 */
using Galtarix.CEBPM.DataLayer.Api;
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;

using System;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    /// <summary>
    /// 单元格基础数据
    /// </summary>
    [ObjectType]
    [SubType(Type = typeof(Barcode), Models = SerializationScenario.Document | SerializationScenario.FolderHierarchy)]
    [SubType(Type = typeof(Alternative))]
    public abstract class CellBaseData : ICellBaseData
    {
        [ObjectTypeMember]
        private string _text;

        [ObjectTypeMember]
        private int _left;

        [ObjectTypeMember]
        private int _top;

        [ObjectTypeMember]
        private int _width;

        [ObjectTypeMember]
        private int _height;

        /// <summary>
        /// Field-mapping. Recognised string
        /// </summary>
        public virtual string Text
        {
            // Text is virtual, so a derived type may replace this getter and setter.
            get => _text;
            set
            {
                // Setters assign the field directly and never invoke OnChanging or OnChanged.
                _text = value;
            }
        }

        /// <summary>
        /// Left offset in pixels
        /// </summary>
        public int Left
        {
            get => _left;
            set
            {
                _left = value;
            }
        }

        /// <summary>
        /// Top offset in pixels
        /// </summary>
        public int Top
        {
            get => _top;
            set
            {
                _top = value;
            }
        }

        /// <summary>
        /// Width in pixels
        /// </summary>
        public int Width
        {
            get => _width;
            set
            {
                _width = value;
            }
        }

        /// <summary>
        /// Height in pixels
        /// </summary>
        public int Height
        {
            get => _height;
            set
            {
                _height = value;
            }
        }

        /// <summary>
        /// 当属性值改变完成时执行的虚方法
        /// </summary>
        protected virtual void OnChanged()
        {
        }

        /// <summary>
        /// 当正在改变属性值之前引发的方法
        /// </summary>
        protected virtual void OnChanging()
        {
        }
    }
}
