/*
 * Represents one row of the T_TrainDoc table in a new samples database and writes it over OLE DB,
 * using the connection that database supplies. A TrainDoc starts with cleared fields and is filled
 * through its properties. Insert then stores it and reads back the generated ID, which
 * UpdateCompleted and Delete use to address the row. Column names and length limits are constants,
 * so the SQL text and the checks share them.
 */
using System;
using System.Data.OleDb;
using Galtarix.Mailroom.NewSamples.DatabaseConversion;


namespace Galtarix.Mailroom.NewSamples
{
	/// <summary>
	/// Class which represents a row in a database Table
	/// </summary>
    public class TrainDoc
    {

		#region Constants
		/// <summary>
		/// Names are bracketed so they can be placed straight into SQL text, as Insert,
		/// UpdateCompleted and Delete do.
		/// </summary>
		public const string T_TABLE = "[T_TrainDoc]";

		public const string COL_ID = "[ID]";
		public const string COL_XDCFILENAME = "[XDCFilename]";
		public const string COL_COMPLETED = "[Completed]";
		public const string COL_BATCHCLASSNAME = "[BatchClassName]";
		public const string COL_BATCHNAME = "[BatchName]";
		public const string COL_NTUSERNAME = "[NTUsername]";
		public const string COL_NTSTATION = "[NTStation]";
		public const string COL_TRAINEXTRACTION = "[TrainExtraction]";
		public const string COL_TRAINCLASSIFICATION = "[TrainClassification]";
		public const string COL_TRAINSPECIFIC = "[TrainSpecific]";
		public const string COL_TRAINCOMMENT = "[Comment]";
        public const string COL_GROUPVAL = "[GroupValue]";
        public const string COL_INSERTDATE = "[InsertDate]";
        public const string COL_PAGECOUNT = "[PageCount]";

		/// <summary>
		/// Of these limits, Insert checks only COLLEN_XDCFILENAME: a 65-character filename throws,
		/// while 64 characters is accepted.
		/// </summary>
		public const int COLLEN_XDCFILENAME = 64;
		public const int COLLEN_BATCHCLASSNAME = 32;
		public const int COLLEN_BATCHNAME = 128;
		public const int COLLEN_NTUSERNAME = 64;
		public const int COLLEN_NTSTATION = 32;
        public const int COLLEN_GROUPVAL = 64;

		#endregion Constants

		#region Member
		/// <summary>
		/// Zero until Insert stores the autoincrement value; UpdateCompleted and Delete use it as
		/// the row key, so they must follow Insert or internal code that fills this field.
		/// </summary>
		internal int m_ID;
		internal string m_XDCFilename;
		internal bool m_Completed;
		internal string m_BatchClassName;
		internal string m_BatchName;
		internal string m_NTUserName;
		internal string m_NTStation;
		internal bool m_TrainExtraction;
		internal bool m_TrainClassification;
		internal bool m_TrainSpecific;
		internal string m_TrainComment;
        internal string m_GroupValue;
        internal DateTime m_InsertDate;
        internal int m_PageCount;
        /// <summary>
        /// Supplies the connection for every command and the folder for XDCFilePath; it is set once
        /// in the constructor and is never null.
        /// </summary>
        private INewSamplesDatabase m_oNewSamplesDB; // database object
		#endregion Member
		#region Properties

		#region Public
		#region getters
		/// <summary>Whether the document's training is completed (UpdateCompleted stores it).</summary>
		public bool Completed
		{
			get { return m_Completed; }
		}

		/// <summary>True once Delete has taken the row out of the table.</summary>
		public bool IsDeleted { get; private set; }

		public int ID
		{
			get{return m_ID;}
		}
		public string XDCFilename
		{
			get{return m_XDCFilename;}
            set { m_XDCFilename = value; }
		}
        public string XDCFilePath
        {
            // Joins the database folder and file name with a backslash: DBFilePath Samples and
            // filename doc1.xdc give Samples\doc1.xdc.
            get{return m_oNewSamplesDB.DBFilePath + "\\"+ m_XDCFilename;}
        }
		public string BatchClassName
		{
			get{return m_BatchClassName;}
            set { m_BatchClassName = value; }
		}
		public string BatchName
		{
			get{return m_BatchName;}
            set { m_BatchName = value; }
		}
		public string NTUsername
		{
			get{return m_NTUserName;}
            set { m_NTUserName = value; }
		}
		public string NTStation
		{
			get{return m_NTStation;}
            set { m_NTStation = value; }
		}
		public bool TrainExtraction
		{
			get{return m_TrainExtraction;}
            set{m_TrainExtraction = value;}
		}
		public bool TrainClassification
		{
			get{return m_TrainClassification;}
            set{m_TrainClassification = value;}
		}
		public bool TrainSpecific
		{
			get{return m_TrainSpecific;}
            set{m_TrainSpecific = value;}
		}
		public string TrainComment
		{
			get{return m_TrainComment;}
            set {m_TrainComment = value;}
		}
        public string GroupValue
		{
			get{return m_GroupValue;}
            set {m_GroupValue = value;}
		}
        public DateTime InsertDate
        {
            get { return m_InsertDate;}
            set { m_InsertDate = value; }
        }
        public int PageCount
        {
            get{return m_PageCount;}
            set
            {
                m_PageCount = value;
            }
        }
		#endregion getters
		#endregion Public
		#endregion Properties

		#region Methods
		#region Public
		/// <summary>
		/// This will insert the current row in the database table.
		/// </summary>
		/// <returns>Autoincrement Value</returns>
        public int Insert()
        {
            // Inserts the current field values, so the properties must be set beforehand;
            // afterwards ID holds the new row's key.
            return Insert(m_XDCFilename, m_BatchClassName, m_BatchName, m_NTUserName,
                            m_NTStation, m_TrainExtraction, m_TrainClassification, m_TrainSpecific, m_TrainComment,
                            m_GroupValue, m_InsertDate, m_PageCount);
        }

        /// <summary>
        /// This will insert the passed values to the database table.
        /// </summary>
        /// <param name="Filename">Filename of the XDC</param>
        /// <param name="sBatchClassName">Batchclass name of the Batch.</param>
        /// <param name="sBatchName">Batch name.</param>
        /// <param name="sNTUsername">The NT User Name.</param>
        /// <param name="sNTStation">The Computer name</param>
        /// <param name="bTrainExtraction">Training extractions</param>
        /// <param name="bTrainClassification">Training classifications</param>
        /// <param name="bTrainSpecific">Train Specific extraction</param>
        /// <param name="sTrainComment">Automatically or user created comment here</param>
        /// <param name="sGroupValue">Group value</param>
        /// <param name="dInsertDate">Date when Document is inserted to database</param>
        /// <param name="nPageCount">Document has this static pagecount</param>
        /// <returns>Autoincrement Value</returns>
        public int Insert(string Filename, string sBatchClassName, string sBatchName, string sNTUsername,
					  string sNTStation, bool bTrainExtraction, bool bTrainClassification, bool bTrainSpecific,  string sTrainComment, string sGroupValue,
                      DateTime dInsertDate, int nPageCount)
		{
			// Filename must not be null, since its Length is read. The check runs before any
			// command is built, so a name that is too long never reaches the table.
			if(Filename.Length > COLLEN_XDCFILENAME)
			{
				throw(new Exception(TrainDoc_lng.ErrorFilenameTooLong));
			}

			OleDbCommand cmd = null;
			OleDbParameter param = null;
			string test = null;

			// Insert the values to the DB table
			test = "INSERT INTO " + T_TABLE + " (";
			// OLE DB binds the ? placeholders by position, so the parameters below must be added
			// in exactly this column order; changing one list means changing the other.
			test = test + NewSamplesDatabase.GetColStr(new string[]{COL_XDCFILENAME, COL_BATCHCLASSNAME, COL_BATCHNAME, COL_NTUSERNAME, COL_NTSTATION,  
				COL_TRAINEXTRACTION, COL_TRAINCLASSIFICATION, COL_TRAINSPECIFIC, COL_TRAINCOMMENT, COL_GROUPVAL, COL_INSERTDATE, COL_PAGECOUNT});
			// Twelve placeholders, one for each column listed above.
			test = test + ") VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?);";

			cmd = new OleDbCommand(test, m_oNewSamplesDB.Connection);

			// Add the vars using the parameters
			param = cmd.CreateParameter();
			param.OleDbType = OleDbType.VarWChar;
			param.Value = Filename;
			cmd.Parameters.Add(param);
            
			param =  cmd.CreateParameter();
			param.OleDbType = OleDbType.VarWChar;
			param.Value = sBatchClassName;
			cmd.Parameters.Add(param);

			param =  cmd.CreateParameter();
			param.OleDbType = OleDbType.VarWChar;
			param.Value = sBatchName;
			cmd.Parameters.Add(param);

			param =  cmd.CreateParameter();
			param.OleDbType = OleDbType.VarWChar;
			param.Value = sNTUsername;
			cmd.Parameters.Add(param);

			param =  cmd.CreateParameter();
			param.OleDbType = OleDbType.VarWChar;
			param.Value = sNTStation;
			cmd.Parameters.Add(param);

			param =  cmd.CreateParameter();
			// The three Boolean parameters carry the training flags in the same order as their
			// columns.
			param.OleDbType = OleDbType.Boolean;
			param.Value = bTrainExtraction;
			cmd.Parameters.Add(param);

			param =  cmd.CreateParameter();
			param.OleDbType = OleDbType.Boolean;
			param.Value = bTrainClassification;
			cmd.Parameters.Add(param);

			param =  cmd.CreateParameter();
			param.OleDbType = OleDbType.Boolean;
			param.Value = bTrainSpecific;
			cmd.Parameters.Add(param);

			param =  cmd.CreateParameter();
			param.OleDbType = OleDbType.VarWChar;
			param.Value = sTrainComment;
			cmd.Parameters.Add(param);

            param = cmd.CreateParameter();
            param.OleDbType = OleDbType.VarWChar;
            param.Value = sGroupValue;
            cmd.Parameters.Add(param);

            param = cmd.CreateParameter();
            param.OleDbType = OleDbType.Date;
            param.Value = dInsertDate;
            cmd.Parameters.Add(param);

            param = cmd.CreateParameter();
            param.OleDbType = OleDbType.Integer;
            param.Value = nPageCount;
            cmd.Parameters.Add(param);

			cmd.ExecuteNonQuery();

			// Get the autoincrementer value
			test = "SELECT @@Identity";

			cmd = new OleDbCommand(test, m_oNewSamplesDB.Connection);
			m_ID = Convert.ToInt32(cmd.ExecuteScalar());

			// The fields take on the written values only after both commands succeed. m_Completed
			// becomes false, although the INSERT leaves the Completed column out.
			m_XDCFilename = Filename;
			m_BatchClassName = sBatchClassName;
			m_BatchName = sBatchName;
			m_Completed = false;
            m_GroupValue = sGroupValue;
			m_NTStation = sNTStation;
			m_NTUserName = sNTUsername;
			m_TrainClassification = bTrainClassification;
			m_TrainSpecific = bTrainSpecific;
			m_TrainComment = sTrainComment;
			m_TrainExtraction = bTrainExtraction;
			//return the autoincrement value
		    return m_ID;
		}

		/// <summary>
		/// Stores whether the document's training is completed in its row.
		/// </summary>
		public void UpdateCompleted(bool bCompleted)
		{
			// The row is chosen by m_ID; the field changes only after ExecuteNonQuery returns, so
			// a failing command leaves Completed as it was.
			var cmd = new OleDbCommand("UPDATE " + T_TABLE + " SET " + COL_COMPLETED + " = ? WHERE " + COL_ID + " = ?;", m_oNewSamplesDB.Connection);
			cmd.Parameters.Add(new OleDbParameter { OleDbType = OleDbType.Boolean, Value = bCompleted });
			cmd.Parameters.Add(new OleDbParameter { OleDbType = OleDbType.Integer, Value = m_ID });
			cmd.ExecuteNonQuery();
			m_Completed = bCompleted;
		}

		/// <summary>
		/// Takes the document's row out of the table.
		/// </summary>
		public void Delete()
		{
			// IsDeleted is set once the command runs, whether or not a row matched m_ID, and the
			// object's fields stay readable afterwards.
			var cmd = new OleDbCommand("DELETE FROM " + T_TABLE + " WHERE " + COL_ID + " = ?;", m_oNewSamplesDB.Connection);
			cmd.Parameters.Add(new OleDbParameter { OleDbType = OleDbType.Integer, Value = m_ID });
			cmd.ExecuteNonQuery();
			IsDeleted = true;
		}
		#endregion Public
		#region Internal / Private
		/// <summary>
		/// Fields are cleared before the null check, and a null database throws a plain Exception,
		/// so every constructed TrainDoc has a database.
		/// </summary>
		public TrainDoc(INewSamplesDatabase oNewSamplesDB)
		{
			// Clear vars
			InternalClear();

			if (oNewSamplesDB == null)
			{
				throw new Exception("New Samples database object is not valid.");
			}
			m_oNewSamplesDB = oNewSamplesDB;
		}

	
		/// <summary>
		/// This will clear all relevant information
		/// </summary>
		private void InternalClear()
		{
			// Clears all Informations

			m_ID = 0;
			// Strings start empty rather than null, so the filename check in Insert works on a
			// fresh object; InsertDate and PageCount keep their type defaults.
			m_XDCFilename = "";
			m_NTUserName = "";
			m_NTStation = "";
			m_BatchClassName = "";
			m_BatchName = "";
			m_Completed = false;
            m_GroupValue = "";
			m_TrainClassification = false;
			m_TrainSpecific = false;
			m_TrainComment = "";
			m_TrainExtraction = false;
			m_XDCFilename = "";
		}
		#endregion Internal / Private
		#endregion Method
	}	//class TrainDoc
}
