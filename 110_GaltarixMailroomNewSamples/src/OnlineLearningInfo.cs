namespace Galtarix.Mailroom.NewSamples
{
    using System;
    using System.IO;
    using Galtarix.Cascade.Extensions;
    using Galtarix.Cascade.Project;
    using Galtarix.Mailroom.Logger;
    using Galtarix.Mailroom.NewSamples.UI;
    using Microsoft.VisualBasic;

    /// <summary>
    /// Holds the learning choices for one XDoc and keeps them in a companion text file beside it.
    /// The .oll file marks the document for learning and the .olt file keeps the same content
    /// parked. The fields can be changed in memory; only CreateOLFile writes them to disk.
    /// </summary>
    public class OnlineLearningInfo : INewSampleMetaData
    {
        // Constants declaration
        private const int nTRUE = 1;
        private const int nFALSE = 0;
        private const string sOL_NTUSERNAME = "NTUser";
        private const string sOL_NTSTATION = "NTStation";
        private const string sOL_CLASSIFICATION = "Classification";
        private const string sOL_EXTRACTION = "Extraction";
        private const string sOL_SPECIFIC = "Specific";
        private const string sOL_COMMENT = "Comment";
        private const string EXT = "oll";
        private const string EXT_NOTUSED = "olt";
        public delegate void HelpCalledEventHandler();
        public static event HelpCalledEventHandler HelpCalled;
        private static void HelpHandler()
        {
            if (HelpCalled != null)
            {
                HelpCalled();
            }
        }
        public  event Action<LogLevels, string, string> LogEvent;
        private void RaiseLogEvent(LogLevels logType, string functionName, string message)
        {
            if (LogEvent != null)
            {
                LogEvent(logType, functionName, message);
            }
        }
        // Member Variables
        private string m_sNTUser;
        private string m_sNTStation;
        private bool m_OLClassification;
        private bool m_OLExtraction;
        private bool m_OLSpecific;
        private string m_sXDCFilename;
        private string m_sOLFilename;
        private string m_sOLTmpFilename;
        private string m_sComment = "";
        /// <summary>
        /// Reads existing choices only from the active .oll file, never from a parked .olt file.
        /// User and station start as the current login and machine, and ReadOLFile overwrites them
        /// with the values stored by whoever marked the file.
        /// </summary>
        public OnlineLearningInfo(string xDocFilename)
        {
            this.m_sXDCFilename = xDocFilename;
            this.m_sOLFilename = GetOnlineLearnFilename(xDocFilename);
            this.m_sOLTmpFilename = GetOnlineLearnFilenameTmp(xDocFilename);
            this.m_sNTUser = Environment.UserName;
            this.m_sNTStation = Environment.MachineName;

            if (File.Exists(this.m_sOLFilename))
            {
                this.ReadOLFile();
            }
        }
        /// <summary>
        /// True if specific online learning on, false otherwise.
        /// </summary>
        public bool OLSpecific
        {
            get
            {
                return this.m_OLSpecific;
            }
            set
            {
                this.m_OLSpecific = value;
            }
        }
        /// <summary>
        /// True if generic extraction online learning on, false otherwise.
        /// </summary>
        public bool OLExtraction
        {
            get
            {
                return this.m_OLExtraction;
            }
            set
            {
                this.m_OLExtraction = value;
            }
        }
        /// <summary>
        /// True if generic classification online learning on, false otherwise.
        /// </summary>
        public bool OLClassification
        {
            get
            {
                return this.m_OLClassification;
            }
            set
            {
                this.m_OLClassification = value;
            }
        }
        /// <summary>
        /// Get the comment.
        /// </summary>
        public string OLComment
        {
            get
            {
                return this.m_sComment;
            }
            set
            {
                this.m_sComment = value;
            }
        }
        /// <summary>
        /// Gets the nt use name.
        /// </summary>
        public string NTUser
        {
            get
            {
                if (this.m_sNTUser == null)
                {
                    return "";
                }
                return this.m_sNTUser;
            }
            set
            {
                this.m_sNTUser = value;
            }
        }
        /// <summary>
        /// Gets the nt station name.
        /// </summary>
        public string NTStation
        {
            get
            {
                if (this.m_sNTStation == null)
                {
                    return "";
                }
                return this.m_sNTStation;
            }
            set
            {
                this.m_sNTStation = value;
            }
        }
        /// <summary>
        /// The learning choices as plain values, as the new-samples store and the learners take them.
        /// </summary>
        public Galtarix.Mailroom.ClientLogic.NewSamples.OnlineLearningInfoDto OnlineLearningInfoDto =>
            new Galtarix.Mailroom.ClientLogic.NewSamples.OnlineLearningInfoDto
            {
                OlClassification = m_OLClassification,
                OlExtraction = m_OLExtraction,
                OlSpecific = m_OLSpecific,
                OlComment = m_sComment,
                NtUser = NTUser,
                NtStation = NTStation
            };
        /// <summary>
        /// Determines if a file is marked for online update (generic or specific).
        /// </summary>
        /// <returns>True if file marked as online learning.</returns>
        public bool IsFileMarkedForOnlineLearning()
        {
            return File.Exists(OnlineLearningInfo.GetOnlineLearnFilename(this.m_sXDCFilename));
        }
        /// <summary>
        /// Determines if a file is marked for online update (generic).
        /// </summary>
        /// <returns>True if file marked as online learning.</returns>
        public bool IsFileMarkedForOnlineLearningGeneric()
        {
            // Non-short-circuit & and |: the file check always runs. A non-empty comment alone
            // counts as generic learning, so deleting specific learning keeps the file when only a
            // comment is set.
            return (this.IsFileMarkedForOnlineLearning() & ((this.m_OLClassification | this.m_OLExtraction) | (Strings.Len(this.m_sComment) > 0)));
        }
        /// <summary>
        /// Determines if a file is marked for online update (specific).
        /// </summary>
        /// <returns>True if file marked as online learning.</returns>
        public bool IsFileMarkedForOnlineLearningSpecific()
        {
            // Tests the in-memory flag, which may differ from the file on disk if OLSpecific was
            // set without writing the file.
            return (this.IsFileMarkedForOnlineLearning() & this.m_OLSpecific);
        }        
        /// <summary>
        /// Mark the XDoc file for generic online learning.
        /// Create/update or delete the online learning file.
        /// </summary>
        /// <param name="flag">Online learning on or off.</param>
        /// <param name="canceled">True if the user cancelled the action (ie chose no online learning).</param>
        public void MarkForOnlineLearning(bool flag, ref bool canceled, CscProject project)
        {
            // Records whether a parked .olt file was reactivated, so that cancelling the dialog
            // parks it again rather than leaving a file the user did not confirm.
            bool OLTmpMoved = false;

            RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForOnlineLearning", "START marking for Generic Online Learning");

            if (flag) // create/update the Generic Online Learning information
            {
                RaiseLogEvent(LogLevels.DEBUG, "OnlineLearningInfo.MarkForOnlineLearning", "Creating Generic Online Learning information");

                if (File.Exists(this.m_sOLTmpFilename))
                {
                    RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForOnlineLearning", 
                        string.Format("Moving Online Learning file from the path {0} to {1}", this.m_sOLTmpFilename, this.m_sOLFilename));
                    // File.Move throws if the .oll file already exists, so both files present at
                    // once makes this fail. ReadOLFile runs after the move because it only reads
                    // the .oll name.
                    File.Move(this.m_sOLTmpFilename, this.m_sOLFilename);
                    OLTmpMoved = true;
                    this.ReadOLFile();
                }

                RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForOnlineLearning", "Launching Online Learning configuration dialog");

                using (dlgOnlineLearning oOLDialog = new dlgOnlineLearning())
                {
                    oOLDialog.HelpCalled += new dlgOnlineLearning.HelpCalledEventHandler(HelpHandler);
                    if (oOLDialog.GetOnlineLearningInfos(this, project))
                    {
                        // Writes only after the dialog returns true, so the values the dialog set
                        // on this object are what get saved.
                        this.CreateOLFile();
                    }
                    else
                    {
                        // On cancel, a file that was newly reactivated goes back to .olt. If a
                        // .oll already existed before, it is left in place unchanged, and canceled
                        // is still set.
                        if (OLTmpMoved)
                        {
                            RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForOnlineLearning",
                                                string.Format("Moving Online Learning file from the path {0} to {1}", this.m_sOLTmpFilename, this.m_sOLFilename));
                            File.Move(this.m_sOLFilename, this.m_sOLTmpFilename);
                        }
                    
                        canceled = true;
                    }
                    // Unsubscribes before the dialog is disposed. This removes the handler even
                    // though a new delegate instance is created, because delegates for the same
                    // static method compare equal.
                    oOLDialog.HelpCalled -= new dlgOnlineLearning.HelpCalledEventHandler(HelpHandler);
                }
            }
            else  // Delete the Generic Online Learning information
            {                
                // The file is shared with specific learning. It is deleted only when specific
                // learning is off. Otherwise only the generic fields are cleared and the file is
                // rewritten, so the Specific flag survives.
                if (!this.IsFileMarkedForOnlineLearningSpecific())
                {
                    RaiseLogEvent(LogLevels.DEBUG, "OnlineLearningInfo.MarkForOnlineLearning", "Deleting Generic Online Learning information");

                    if (File.Exists(this.m_sOLFilename))
                    {
                        RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForOnlineLearning",
                                                    string.Format("Deleting Online Learning File: {0}", this.m_sOLFilename));
                        File.Delete(this.m_sOLFilename);
                    }
                }
                else
                {
                    RaiseLogEvent(LogLevels.DEBUG, "OnlineLearningInfo.MarkForOnlineLearning", "Deleting Specific Online Learning information");

                    this.m_sComment = string.Empty;
                    this.m_OLClassification = false;
                    this.m_OLExtraction = false;

                    // Rewrites the file with the Specific flag alone. A deleted comment is written
                    // as "Comment=" with nothing after it.
                    this.CreateOLFile();
                 }               
            }

            RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForOnlineLearning", "END   marking for Generic Online Learning");
        }

        /// <summary>
        /// Creates the OnlineLearningInfo file with all the optional data
        /// </summary>
        internal void CreateOnlineLearningInfo(bool markForExtraction, bool markForClassification, string sComment)
        {
            RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.CreateOnlineLearningInfo", "START creating Online Learning information");
            if (File.Exists(this.m_sOLTmpFilename))
            {
                RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.CreateOnlineLearningInfo", 
                              string.Format("Moving Online Learning file from the path: {0} to: {1}", this.m_sOLTmpFilename, this.m_sOLFilename));
                File.Move(this.m_sOLTmpFilename, this.m_sOLFilename);
                this.ReadOLFile();
            }
            this.m_OLClassification = markForClassification;
            this.m_OLExtraction = markForExtraction;
            this.m_sComment = sComment;

            this.CreateOLFile();
            RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.CreateOnlineLearningInfo", "END   creating Online Learning information");
        }

        /// <summary>
        /// Mark the XDoc file for online learning.
        /// Create/update or delete the online learning file.
        /// </summary>
        /// <param name="bFlag">Online learning on or off.</param>
        public void MarkForOnlineLearning(bool bFlag, bool bForExtraction, bool bForClassification, string sComment)
        {
            RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForOnlineLearning", "START marking for Generic Online Learning");

            if (bFlag) // create/update the Online Learning information
            {
                RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForOnlineLearning", "Creating Generic Online Learning information");
                
                CreateOnlineLearningInfo(bForExtraction, bForClassification, sComment);
            }
            else // Delete the Online Learning information
            {
                if (!this.IsFileMarkedForOnlineLearningSpecific())
                {                    
                    RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForOnlineLearning", "Deleting Generic Online Learning information");
                    
                    if (File.Exists(this.m_sOLFilename))
                    {
                        RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForOnlineLearning", "Deleting Generic Online Learning file");
                        File.Delete(this.m_sOLFilename);
                    }
                }
                else
                {
                    RaiseLogEvent(LogLevels.DEBUG, "OnlineLearningInfo.MarkForOnlineLearning", "Deleting Specific Online Learning information");
                    
                    this.m_sComment = string.Empty;
                    this.m_OLClassification = false;
                    this.m_OLExtraction = false;

                    this.CreateOLFile();
                }
            }
            
            RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForOnlineLearning", "END   marking for Generic Online Learning");
        }
        /// <summary>
        /// Mark the XDoc file for specific online learning.
        /// Create/update or delete the online learning file.
        /// </summary>
        /// <param name="createOnlineLearningInfo">Online learning on or off.</param>
        public void MarkForSpecificOnlineLearning(bool createOnlineLearningInfo)
        {
            RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForSpecificOnlineLearning", "START marking for Specific Online Learning");

            if (createOnlineLearningInfo) // create/update the specific online learning information
            {
                // The parked file is brought back and read before the Specific flag is set, so the
                // generic choices stored in it are kept when the file is rewritten.
                if (File.Exists(this.m_sOLTmpFilename))
                {
                    RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForSpecificOnlineLearning", 
                                    string.Format("Moving Online Learning file from the path {0} to {1}", 
                                                  this.m_sOLTmpFilename, this.m_sOLFilename));

                    File.Move(this.m_sOLTmpFilename, this.m_sOLFilename);
                    this.ReadOLFile();
                }

                this.m_OLSpecific = true;
                RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForSpecificOnlineLearning", "Creating Specific Online Learning file");
                this.CreateOLFile();
            }
            else // Delete the specific online learning information
            {
                RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForSpecificOnlineLearning", "Deleting Specific Online Learning information");
                // The file is removed only when no generic choice or comment remains.
                // IsFileMarkedForOnlineLearningGeneric also requires the .oll file to exist, so
                // with no file nothing is deleted or written.
                if (!this.IsFileMarkedForOnlineLearningGeneric()) // If the info file contains no specific or generic info remove it.
                {
                    if (File.Exists(this.m_sOLFilename))
                    {
                        RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForSpecificOnlineLearning", "Deleting Specific Online Learning information");
                        File.Delete(this.m_sOLFilename);
                    }
                }
                else
                {
                    RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForOnlineLearning", "Deleting Generic Online Learning information");
                    this.m_OLSpecific = false;

                    RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForSpecificOnlineLearning", "Creating Online Learning file");
                    this.CreateOLFile();
                }
            }

            RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.MarkForSpecificOnlineLearning", "END   marking for Specific Online Learning");
        }
        /// <summary>
        /// Returns the online info filename given an xdoc file name.
        /// </summary>
        /// <param name="xDocFilename">File name of the xdoc.</param>
        /// <returns>The online info file name.</returns>
        public static string GetOllInfoFilenameFromXDocFilename(string xDocFilename)
        {
            // Looks for the active .oll file first, then the parked .olt file. It returns an empty
            // string when neither exists, so callers must check for empty before using the result.
            string result = OnlineLearningInfo.GetOnlineLearnFilename(xDocFilename);
            if (!File.Exists(result))
            {
                result = OnlineLearningInfo.GetOnlineLearnFilenameTmp(xDocFilename);
                if (!File.Exists(result))
                {
                   result = string.Empty;
                }
            }
            return result;
        }
        /// <summary>
        /// Returns the online info filename given a target path file name and the source online learning file name.
        /// </summary>
        /// <param name="newXDocFilename">File name (including path) of the xdoc.</param>
        /// <returns>The online info file name (including path).</returns>
        public static string GetNewOllInfoFilenameFromXDocFilename(string newXDocFilename, string ollFilename)
        {            
            // Keeps the source extension (.oll or .olt), so the target keeps the same active or
            // parked state under the new XDoc's base name.
            string ollFilenameDest = System.IO.Path.GetFileNameWithoutExtension(newXDocFilename) + System.IO.Path.GetExtension(ollFilename);
            string ollPathDest = System.IO.Path.GetDirectoryName(newXDocFilename);
            return System.IO.Path.Combine(ollPathDest, ollFilenameDest);
        }
        /// <summary>
        /// Retrieve the OnlineLearning filename from an XDC filename
        /// </summary>
        /// <param name="sFilename">The name of the XDC file</param>
        /// <returns></returns>
        public static string GetOnlineLearnFilename(string sFilename)
        {
            // Replaces the last three characters, not the extension, so the XDoc name must end in
            // a three-letter extension: "a\b.xdc" gives "a\b.oll". A shorter name throws
            // ArgumentOutOfRangeException, and a name with no extension loses its last three
            // characters.
            return sFilename.Substring(0, sFilename.Length - 3) + OnlineLearningInfo.EXT;
        }
        /// <summary>
        /// Retrieve the OnlineLearning temporal filename from an XDC filename
        /// </summary>
        /// <param name="sFilename">The name of the XDC file</param>
        /// <returns></returns>
        internal static string GetOnlineLearnFilenameTmp(string sFilename)
        {
            // Same three-character cut as GetOnlineLearnFilename, with "olt" instead: "a\b.xdc"
            // gives "a\b.olt". The .olt file is the parked form of the .oll file, and the two
            // names differ only in the extension.
            return sFilename.Substring(0, sFilename.Length - 3) + OnlineLearningInfo.EXT_NOTUSED;
        }

        /// <summary>
        /// Activate or deactivate the OnlineLearning file.
        /// </summary>
        /// <param name="active">true indicate active False otherwise.</param>
        public void ActivateOnlineLearningFile(bool active)
        {
            if (active)
            {
                 // Activation does nothing if a .oll file is already present, so an existing
                 // active file is never overwritten by a parked one.
                 if (!File.Exists(this.m_sOLFilename) && File.Exists(this.m_sOLTmpFilename))
                 {
                    File.Move(this.m_sOLTmpFilename, this.m_sOLFilename);
                 }                
            }
            else
            {
                if (File.Exists(this.m_sOLFilename))
                {
                    // An older parked copy is discarded first because File.Move fails when the
                    // target exists. The active content wins.
                    if (File.Exists(this.m_sOLTmpFilename))
                    {
                        File.Delete(this.m_sOLTmpFilename);
                    }
                    File.Move(this.m_sOLFilename, this.m_sOLTmpFilename);
                }
             }

        }
        /// <summary>
        /// Create the online learning file.
        /// </summary>
        private void CreateOLFile()
        {
            RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.CreateOLFile", "START creating Online Learning file");

            if (File.Exists(this.m_sOLFilename))
            {
                RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.CreateOLFile", "Deleting old Online Learning file");
                
                File.Delete(this.m_sOLFilename);
                // Waits until the file is really gone before creating the new one. The wait is
                // bounded, so a file that cannot be deleted raises an IOException.
                int nWaits = 0;
                while (File.Exists(this.m_sOLFilename))
                {
                    if (++nWaits > 500)
                    {
                        throw new IOException(string.Format("Online Learning file could not be deleted: {0}", this.m_sOLFilename));
                    }
                    System.Threading.Thread.Sleep(10);
                }
            }

            RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.CreateOLFile", "Creating new Online Learning file");
            // The line order is the file format. ReadOLFile reads by position: User, Station,
            // Classification, Extraction, then an optional Specific line, then Comment.
            using( StreamWriter sw = File.CreateText(this.m_sOLFilename) )            
            {
                sw.WriteLine("NTUser=" + this.m_sNTUser);
                sw.WriteLine("NTStation=" + this.m_sNTStation);
                // Flags are stored as "1" or "0". On read, anything other than "1" counts as
                // false.
                sw.WriteLine("Classification=" + Convert.ToString(this.m_OLClassification ? nTRUE : nFALSE));
                sw.WriteLine("Extraction=" + Convert.ToString(this.m_OLExtraction ? nTRUE : nFALSE));
                sw.WriteLine("Specific=" + Convert.ToString(this.m_OLSpecific ? nTRUE : nFALSE));
                // The comment is written last and as-is, so a comment with line breaks still reads
                // back whole through ReadToEnd.
                sw.WriteLine("Comment=" + this.m_sComment);
            }    

            RaiseLogEvent(LogLevels.DEBUG, "OnlineLearningInfo.CreateOLFile",
                            string.Format("NTUser: {0};NTStation: {1};Online Learning for Classification: {2};Online Learning for Extraction: {3};Online Learning for Specific: {4};Comments: {5}",
                            this.m_sNTUser, this.m_sNTStation, this.m_OLClassification, this.m_OLExtraction, this.m_OLSpecific, this.m_sComment));
            
            RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.CreateOLFile", "END   creating Online Learning file");
        }
        /// <summary>
        /// Read an online learning file.
        /// </summary>
        private void ReadOLFile()
        {
            RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.CreateOLFile", "START reading Online Learning file");

            using(StreamReader sr =  File.OpenText(this.m_sOLFilename))
            {
                // ReadLine returns null past the end of the file, so a file with fewer than five
                // lines throws NullReferenceException. Replace removes the key anywhere in the
                // line, not only as a prefix.
                this.m_sNTUser = sr.ReadLine().Replace("NTUser=", "");
                this.m_sNTStation = sr.ReadLine().Replace("NTStation=", "");
                this.m_OLClassification = sr.ReadLine().Replace("Classification=", "").Equals((nTRUE).ToString());
                this.m_OLExtraction = sr.ReadLine().Replace("Extraction=", "").Equals((nTRUE).ToString());

                string sLine = sr.ReadLine();
                // Files without a Specific line keep the current in-memory m_OLSpecific value. The
                // fifth line is then taken as the comment, and anything after it is dropped.
                if( sLine.StartsWith(sOL_SPECIFIC) )
               {				
                    this.m_OLSpecific = sLine.Replace("Specific=", "").Equals((nTRUE).ToString());
                    // Everything after the Specific line is the comment, including line breaks
                    // inside it.
                    sLine = sr.ReadToEnd();
                }                  

                // Trim drops the trailing newline from ReadToEnd, and also any leading or trailing
                // spaces in the comment itself.
                sLine = sLine.Trim();
                // Removes every "Comment=" inside the text, not only the key at the start.
                this.m_sComment = sLine.Replace("Comment=", "");
            }    

            RaiseLogEvent(LogLevels.INFO, "OnlineLearningInfo.CreateOLFile", "END   reading Online Learning file");
            return;
        }
    }
}
