using System;
using System.Runtime.Serialization;
using System.Text;
using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.Integration
{
    [DataContract]
    [KnownType(typeof(DTO.StatusKcDocField))]
    class Field : IField, IFieldInternal
    {
        #region Fields

        [DataMember]
        private readonly IStatusKcDocField _fld;
        [DataMember]
        private int _confidence;
        [DataMember]
        private int _confidentChars;
        [DataMember]
        private int _corrConfChars;
        [DataMember]
        private int _corrInconfChars;
        [DataMember]
        private int _incorrConfChars;
        [DataMember]
        private int _incorrInconfChars;
        [DataMember]
        private bool _isValid;
        /// <summary>
        /// Field initializers and constructors do not run during data-contract deserialization, so
        /// the factory is recreated here before any member is used.
        /// </summary>
        [OnDeserializing]
        private void DeserializationInitializer(StreamingContext ctx)
        {
            _factory = new DTOFactory();
        }

        #endregion

        #region Construction

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="name"></param>
        /// <param name="value"></param>
        /// <param name="docId"></param>
        public Field(string name, string value, string docId) : this(name, value)
        {
            // The null check runs after the private constructor has already built the record.
            _fld.ParentAltKey = docId ?? throw new ArgumentNullException("docId");
        }
        /// <summary>
        /// Batch Fields constructor (for tables)
        /// </summary>
        /// <param name="name"></param>
        /// <param name="value"></param>
        /// <param name="docId"></param>
        public Field(string name, string value, string docId, string columnName, int rowId) : this(name, value)
        {
            _fld.ParentAltKey = docId ?? throw new ArgumentNullException("docId");
            _fld.FieldColumnName = columnName ?? throw new ArgumentNullException("columnName");
            _fld.RowNum = rowId;
        }

        #endregion

        /// <summary>
        /// Shared setup for the public constructors; name must not be null, value may be null.
        /// </summary>
        private Field(string name, string value)
        {
            if (name == null)
                throw new ArgumentNullException("name");            
            _fld = _factory.CreateStatusKcDocField();
            _fld.FieldName = name;
            _fld.FieldValue = value;
        }
        [IgnoreDataMember]
        private DTOFactory _factory = new DTOFactory();
        #region IField Members
        
        /// <summary>
        /// Computed on each read from the record, so changing Name, DocId, ColumnName or RowId
        /// changes the id.
        /// </summary>
        public string UniqueId { get { return CreateFieldUniqueId(_fld.FieldName, _fld.ParentAltKey, _fld.FieldColumnName, _fld.RowNum); } }
        /// <summary>
        /// Id of document that contains this field
        /// </summary>
        public string DocId { get { return _fld.ParentAltKey; } set { _fld.ParentAltKey = value; } }
        /// <summary>
        /// Name of a field
        /// </summary>
        public string Name { get { return _fld.FieldName; } set { _fld.FieldName = value; } }
        /// <summary>
        /// Column Name string used for batching fields
        /// </summary>
        public string ColumnName { get { return _fld.FieldColumnName; } set { _fld.FieldColumnName = value; } }
        /// <summary>
        /// Content of a field (value)
        /// </summary>
        public string Value { get { return _fld.FieldValue; } set { _fld.FieldValue = value; } }
        /// <summary>
        /// Number of keystrokes the operator has made to capture this field
        /// </summary>
        public int KeyStrokes { get { return _fld.KeyStrokesNum; } set { _fld.KeyStrokesNum = value; } }
        /// <summary>
        /// Row Id of batch field
        /// </summary>
        public int RowId { get { return _fld.RowNum; } set {_fld.RowNum = value; } }
        /// <summary>
        /// 1 or 0 to indicate whether the field's value is a valid final value from a operator point of view. 
        /// 0 indicates that the operator keyed in a different value.
        /// <para>Null value means that no information is available about the validity of the field.</para>
        /// </summary>
        public bool? IsValid
        {
            get
            {
                // The record stores validity as a byte: 0 is false, 1 is true, any other value
                // reads as null.
                switch (_fld.TsfIsOrigValid)
                {
                    case 0:
                        return false;
                    case 1:
                        return true;
                    default:
                        return null;
                }
            }
            set
            {
                // Null is written as 2, which the getter maps back to null.
                if (value == null)
                    _fld.TsfIsOrigValid = 2;
                else
                    _fld.TsfIsOrigValid = (byte)((bool)value ? 1 : 0);
            }
        }
        /// <summary>
        /// Flag to notify if the value is system extracted
        /// </summary>
        public byte IsSystemExtracted { get { return _fld.IsSystemExtracted; } set { _fld.IsSystemExtracted = value; } }
        /// <summary>
        /// Engine-recognized with confidence level
        /// </summary>
        public int Confidence { get { return _confidence; } set { _confidence = value; _fld.RecogConfPerc = value; } }
        /// <summary>
        /// Original source document id in case of copy-paste
        /// </summary>
        public string CopiedFromDocId { get { return _fld.CopiedFromDocId; } set { _fld.CopiedFromDocId = value; } }
        public int ConfidentChars { get { return _confidentChars; } set { _confidentChars = value; } }
        public int CorrectConfidentChars { get { return _corrConfChars; } set { _corrConfChars = value; } }
        public int CorrectInconfidentChars { get { return _corrInconfChars; } set { _corrInconfChars = value; } }
        public int IncorrectConfidentChars { get { return _incorrConfChars; } set { _incorrConfChars = value; } }
        public int IncorrectInconfidentChars { get { return _incorrInconfChars; } set { _incorrInconfChars = value; } }
        [DataMember]
        public bool IsChanged { get; set; }
        /// <summary>
        /// Returns the live record, not a copy; changes made through it are seen by this field.
        /// </summary>
        public IStatusKcDocField __GetInternalObject()
        {
            return _fld;
        }
        #endregion

        #region IObjectWToString Members

        public override string ToString()
        {
            StringBuilder builder = new StringBuilder("IField(");
            builder.Append("Name = " + Name + ", ");
            builder.Append("Value = " + Value + ", ");
            builder.Append("KeyStrokes = " + KeyStrokes.ToString() + ", ");
            builder.Append("RowId = " + RowId.ToString() + ", ");
            builder.Append("ColumnName = " + ColumnName + ", ");
            builder.Append("IsValid = " + IsValid.ToString() + ", ");
            builder.Append("Confidence = " + Confidence.ToString());
            builder.Append(")");
            return builder.ToString();
        }

        #endregion

        #region Implementation

        private static string CreateFieldUniqueId(string fieldName, string docId, string columnName, int rowId)
        {
            // Plain fields have no column, so the id is doc id plus name; table cells also append
            // column and row, for example "D1" + "Amt" + "Col" + "3" gives "D1AmtCol3".
            if (columnName == null) { return docId + fieldName; }
            // Parts are joined with no separator, so different inputs can produce the same id.
            return docId + fieldName + columnName + rowId.ToString();
        }

        #endregion
    }
}
