/*
 * Defines the data contracts sent as parameters of individual reporting events. Every class except
 * DBFlags carries a BatchActionId string, and all are plain property bags with no logic. Without
 * an explicit Name, each contract and member is serialized under its class or property name, so
 * renaming either changes the serialized format.
 */
using System;
using System.Runtime.Serialization;

namespace Galtarix.Reporting.Integration
{
    /// <summary>
    /// Carries the same old and new type fields as ClassChangeParameters, plus a Confidence value.
    /// </summary>
    [DataContract]
    public class SystemClassifiedParameters
    {
        [DataMember]
        public String OldTypeId{   get; set;  }

        [DataMember]
        public String OldTypeVersion{   get; set;  }

        [DataMember]
        public String NewTypeId{   get; set;  }

        [DataMember]
        public String NewTypeVersion{   get; set;  }

        /// <summary>
        /// A double with no range enforced by the contract.
        /// </summary>
        [DataMember]
        public double Confidence{   get; set;  }

        [DataMember]
        public String BatchActionId{   get; set;  }
    }

    [DataContract]
    public class CreateDocumentBySplitParameters
    {
        [DataMember]
        public String SplitPageId{   get; set;  }

        [DataMember]
        public String BatchActionId{   get; set;  }

        /// <summary>
        /// Serialized as OrigDocSysClsf, so the property can be renamed freely, but the Name string
        /// must stay for existing data to read back.
        /// </summary>
        [DataMember( Name = "OrigDocSysClsf")]
        public int OriginalDocumentSystemClassified{   get; set;  }
    }

    [DataContract]
    public class DeleteDocumentByRetentionParameters
    {
        [DataMember]
        public int PageCount{   get; set;  }

        [DataMember]
        public String BatchActionId{   get; set;  }
    }

    [DataContract]
    public class DeletePageParameters
    {
        [DataMember]
        public int PagePosition{   get; set;  }

        [DataMember]
        public int ParentEventType{   get; set;  }

        [DataMember]
        public String BatchActionId{   get; set;  }
    }

    [DataContract]
    public class MovePageParameters
    {
        [DataMember]
        public int ParentEventType{   get; set;  }

        [DataMember]
        public String BatchActionId{   get; set;  }
    }

    [DataContract]
    public class ClassChangeParameters
    {
        [DataMember]
        public String OldTypeId{   get; set;  }

        [DataMember]
        public String OldTypeVersion{   get; set;  }

        [DataMember]
        public String NewTypeId{   get; set;  }

        [DataMember]
        public String NewTypeVersion{   get; set;  }

        [DataMember]
        public String BatchActionId{   get; set;  }
    }

    /// <summary>
    /// Carries a single type id and version, where the class-change contracts carry an old pair and
    /// a new pair.
    /// </summary>
    [DataContract]
    public class AcceptedClassParameters
    {
        [DataMember]
        public String TypeId{   get; set;  }

        [DataMember]
        public String TypeVersion{   get; set;  }

        [DataMember]
        public String BatchActionId{   get; set;  }
    }

    [DataContract]
    public class DeleteFieldRowParameters
    {
        [DataMember]
        public int RowId { get; set; }

        [DataMember]
        public String FieldName{   get; set;  }

        [DataMember]
        public String BatchActionId{   get; set;  }
    }

    [DataContract]
    public class MergeParameters
    {
        [DataMember]
        public String FirstPageId{   get; set;  }

        [DataMember]
        public String BatchActionId{   get; set;  }
    }

    [DataContract]
    public class ManualFieldsChangedParameters
    {
        [DataMember]
        public int FieldsChanged { get; set; }

        [DataMember]
        public int Keystrokes { get; set; }

        [DataMember]
        public String BatchActionId{   get; set;  }
    }

    /// <summary>
    /// Class containing flags for once off long queries
    /// </summary>
    [DataContract]
    public class DBFlags
    {
        /// <summary>
        /// Every flag defaults to false, both for a new instance and for members absent from the
        /// data.
        /// </summary>
        [DataMember]
        public bool FAFDeduplicated { get; set; }

        [DataMember]
        public bool DSDeduplicated { get; set; }

        [DataMember]
        public bool TableRowsCleaned { get; set; }

        [DataMember]
        public bool TsfClassDimPatched { get; set; }
    }
}
