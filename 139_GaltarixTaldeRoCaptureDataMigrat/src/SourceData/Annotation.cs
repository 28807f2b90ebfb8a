using System;
using Galtarix.CEBPM.DataLayer.Api;
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    /// <summary>
    /// 批注信息
    /// </summary>
    [ObjectType(Models = SerializationScenario.Document | SerializationScenario.FolderHierarchy)]
    public class Annotation : IStickyNote
    {
        /// <summary>
        /// 距离左侧的距离
        /// </summary>
        [ObjectTypeMember]
        public int Left { get; set; }

        /// <summary>
        /// 距离顶端的距离
        /// </summary>
        [ObjectTypeMember]
        public int Top { get; set; }

        /// <summary>
        /// 批注内容
        /// </summary>
        [ObjectTypeMember]
        public string Text { get; set; }

        /// <summary>
        /// 批注作者
        /// </summary>
        [ObjectTypeMember]
        public string Author { get; set; }

        /// <summary>
        /// 批注创建的时间戳
        /// </summary>
        [ObjectTypeMember]
        public DateTime Timestamp { get; set; }
    }

}
