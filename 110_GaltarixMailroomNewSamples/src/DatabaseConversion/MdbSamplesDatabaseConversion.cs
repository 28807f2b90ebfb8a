using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Reflection;

using Galtarix.Transformation;
using Galtarix.Transformation.Shared;
using Galtarix.Transformation.Interfaces;
using Galtarix.Cascade.Project;
using Galtarix.Transformation.EventArgs;
using Galtarix.Mailroom.Logger;
using Galtarix.Mailroom.NewSamples.NewSamples;


namespace Galtarix.Mailroom.NewSamples.DatabaseConversion
{
	//--------------------------------------------------------------------------------------------------

	/// <summary>
	/// This class provides import, export and conversion means for online-learned project objects during
	//  the process. E.g. from MDB newsamples database to Mailroom XML based format or vice versa.
	/// </summary>
	//--------------------------------------------------------------------------------------------------
	public class MdbSamplesDatabaseConversion
	{
		#region Data fields

		private readonly Locker _locker;

		// Special backup behavior for interactive migration (SPC projects)
		private const bool ADD_DOCS_TO_NEW_SAMPLES_DOC_SET = true;

		#endregion

		#region Delegates

		public delegate void LogEventHandler(LogLevels logType, string functionName, string strError);
		public delegate void OnConvertMDBStartEventHandler(int totalDocCount);
		public delegate void OnConvertMDBProcessDocEventHandler(object sender,  ProgressEventArgs e);
		public delegate void OnConvertMDBBeforeSavingDocSetEventHandler(object sender, ProgressEventArgs e, bool specific);
		public delegate void OnConvertMDBAfterSavingDocSetEventHandler(object sender,  ProgressEventArgs e, bool specific);
		public delegate void OnConvertMDBSaveDocumentSetEventHandler(object sender, ProgressEventArgs e);
		public delegate void OnConvertMDBErrorOccurredEventHandler(out bool createErrorLog, out bool cancelConversion);

		#endregion

		#region Events

		public event LogEventHandler Log;
		public event OnConvertMDBStartEventHandler OnConvertMDBStart;
		public event OnConvertMDBProcessDocEventHandler OnConvertMDBProcessDoc;
		public event OnConvertMDBBeforeSavingDocSetEventHandler OnConvertMDBBeforeSavingDocSet;
		public event OnConvertMDBAfterSavingDocSetEventHandler OnConvertMDBAfterSavingDocSet;
		public event OnConvertMDBSaveDocumentSetEventHandler OnConvertMDBSaveDocumentSet;
		public event OnConvertMDBErrorOccurredEventHandler OnConvertMDBErrorOccurred;

		#endregion

		#region Properties

		public NewSamplesDocSet NewSamples { get; set; }


		/// <summary>
		/// Gets or sets a value indicating whether the conversion operation was canceled or not.
		/// </summary>
		public bool ConversionCanceled { get; private set; }
		#endregion

		/// <summary>
		/// Gets or sets the timing frequency of <see cref="OnConvertMDBProcessDoc"/> event in milliseconds.
		/// </summary>
		public int ProgressEventTriggerTiming { get; set; }

		//--------------------------------------------------------------------------------------------------

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="MdbSamplesDatabaseConversion"/> class.
		/// </summary>
		/// <param name="terminateWaitingSignal">The shared "terminate thread" signal (e.g. A manual reset event).</param>
		//--------------------------------------------------------------------------------------------------
		public MdbSamplesDatabaseConversion(TerminateWaitingSignal terminateWaitingSignal)
		{
			// The lock is shared with the automatic backup process. The locked-directory handler
			// only logs a message, so a locked directory shows up in the log rather than as an
			// exception.
			_locker = new Locker("DSKB", terminateWaitingSignal);
			_locker.DirectoryLockedEvent += (sender, args) =>
			                                     {
				                                     if (Log != null)
				                                     {
					                                     Log(LogLevels.logINFO, "MdbSamplesDatabaseConversion", string.Format(OnlineLearningManager_lng.DirectoryIsLocked, args.Path));
				                                     }
			                                     };
		}

		#endregion

		//--------------------------------------------------------------------------------------------------

		#region Methods

		/// <summary>
		/// Converts MDB file online learning samples database to Mailroom XDC based format.
		/// </summary>
		/// <param name="cscProject">The project</param>
		/// <param name="userInteractive">TRUE if the conversion process should be interactive and a migration wizard should be used. FALSE if no UI should be used.</param>
		public void ConvertMDB(CscProject cscProject, bool userInteractive)
		{
			bool withException = true;

			ConversionCanceled = false;

			string dbFileName = Path.Combine(cscProject.OLPath, @"MyNewSamplesDB.mdb");
			NewSamplesDatabase newSamplesDatabase = null;

			if (File.Exists(dbFileName))
			{
				try
				{
					if (!_locker.HasWriteLock())
					{
						// UC-19690: Synchronises the online learning backup process with the "AutoBackupThread" so no interference exists between OLL and AutoBackup.
						_locker.GetWriteLock(cscProject.OLPath);
						// GetWriteLock can return without holding the lock, so the lock is checked
						// again before any file is touched.
						if (!_locker.HasWriteLock())
						{
							throw new Exception(string.Format(OnlineLearningManager_lng.CouldNotLockDirectory, cscProject.OLPath));
						}

						// The database file is checked again after the lock is taken, because
						// another process may have converted and deleted it while this one waited
						// for the lock. In that case there is nothing left to do.
						if (!File.Exists(dbFileName))
						{
							return;
						}

						// Mailroom's samples located file is actual MDB (found "MyNewSamplesDB.mdb"), and will convert it to XML file
						if (!userInteractive && Log != null)
						{
							Log(LogLevels.logINFO, MethodBase.GetCurrentMethod().Name, OnlineLearningManager_lng.LogInfoConvertingOllDir);
						}

						//Open .mdb samples file
						newSamplesDatabase = new NewSamplesDatabase();
						newSamplesDatabase.Open(dbFileName);

						//Re-Open/Create xdc samples file (in case project directory has changed) = initialize this.NewSamples
						OpenSamplesDatabase(cscProject.OLPath);
						string dbStorageFilename = NewSamples.DocSet.StorageFilename;

						//Get list of docs contained in sampleDataBase
						List<TrainDoc> list = newSamplesDatabase.GetTrainDocs();
						int totalDocCount = list.Count;

						if (totalDocCount > 0)
						{
							int idx = 0;
							bool newDocSet = true;

							int errorCount = 0;
							string strErrorLog = string.Empty;

							ProgressEventArgs progressEventArgs;
							Stopwatch stopwatch = new Stopwatch();

							if (userInteractive)
							{
								//check if there are docs in the db
								if (OnConvertMDBStart != null)
								{
									OnConvertMDBStart.Invoke(totalDocCount);
								}
							}

							// Start the stop watch
							stopwatch.Start();

							var genericSubSet = NewSamples.GetGenericSubSet();
							var specificSubSet = NewSamples.GetSpecificSubSet();

							// Iterate through all train docs in SampleDatabase
							foreach (var trainDoc in list)
							{
								IDocument doc;

								// Add doc to document set with special handling
								try
								{
									if (trainDoc.TrainSpecific)
									{
										//Glean batch class name from XDC file path
										string subDir = Path.GetFileName(Path.GetDirectoryName(trainDoc.XDCFilePath));

										//train specific doc
										NewSamples.DocSet.ImportOptions = NewSamples.ImportOptionsForSpecific;
										// Specific documents are imported under their batch-class
										// subfolder, taken from the name of the folder that holds
										// the XDC file. Generic documents use an empty subfolder.
										doc = NewSamples.GetSpecificSubSet().ParentDocumentSet.AddInPlaceXDocument(trainDoc.XDCFilePath, subDir, true);

										// Add the doc as reference to the subset
										specificSubSet.AddReference(doc);
									}
									else
									{
										//train generic doc
										NewSamples.DocSet.ImportOptions = NewSamples.ImportOptionsForGeneric;
										doc = NewSamples.GetGenericSubSet().ParentDocumentSet.AddInPlaceXDocument(trainDoc.XDCFilePath, string.Empty, false);

										// Add the doc as reference to the subset
										genericSubSet.AddReference(doc);
									}

									// A successful add marks the set as changed, which allows the
									// next batch save. A failed add leaves the flag as it was.
									newDocSet = false;
								}
								catch (Exception ex)
								{
									// One missing or unreadable sample does not stop the
									// conversion. It is counted and collected so the user can be
									// offered an error log at the end.
									string errorMessage =
										string.Format(OnlineLearningManager_lng.LogErrorXDocumentNotExistingInFileSystem, trainDoc.XDCFilePath, ex.Message);
									if (!userInteractive && Log != null)
									{
										Log(LogLevels.logWARN, MethodBase.GetCurrentMethod().Name, errorMessage);
									}
									doc = null;
									strErrorLog += errorMessage + Environment.NewLine;
									errorCount += 1;
								}

								if (doc != null)
								{
									//Fill doc.KeyValues with all the properties of the traindoc
									AddKeyValuePairIfNotEmpty(doc, @"Trained", false.ToString(CultureInfo.InvariantCulture));
									// Empty or whitespace values are skipped, so those keys are
									// left unset rather than stored as empty.
									AddKeyValuePairIfNotEmpty(doc, @"BatchClassName", trainDoc.BatchClassName);
									AddKeyValuePairIfNotEmpty(doc, @"BatchName", trainDoc.BatchName);
									// Samples trained specifically always start with
									// classification and extraction training turned off and a
									// comment of "-". Their stored flags are ignored.
									if (trainDoc.TrainSpecific == true)
									{
										AddKeyValuePairIfNotEmpty(doc, @"TrainClassification", false.ToString(CultureInfo.InvariantCulture));
										AddKeyValuePairIfNotEmpty(doc, @"TrainExtraction", false.ToString(CultureInfo.InvariantCulture));
										AddKeyValuePairIfNotEmpty(doc, @"Comment", @"-");
									}
									else
									{
										AddKeyValuePairIfNotEmpty(doc, @"TrainClassification", trainDoc.TrainClassification.ToString(CultureInfo.InvariantCulture));
										AddKeyValuePairIfNotEmpty(doc, @"TrainExtraction", trainDoc.TrainExtraction.ToString(CultureInfo.InvariantCulture));
										AddKeyValuePairIfNotEmpty(doc, @"Comment", trainDoc.TrainComment);
									}
									AddKeyValuePairIfNotEmpty(doc, @"NTStation", trainDoc.NTStation);
									AddKeyValuePairIfNotEmpty(doc, @"NTUsername", trainDoc.NTUsername);
									AddKeyValuePairIfNotEmpty(doc, @"GroupValue", trainDoc.GroupValue);
									AddKeyValuePairIfNotEmpty(doc, @"PageCount", trainDoc.PageCount.ToString(CultureInfo.InvariantCulture));
									AddKeyValuePairIfNotEmpty(doc, @"InsertDate", NewSamplesDocSet.GetInsertDateString(trainDoc.InsertDate));
									
									// Release the doc again
									doc.UnloadDocument();
								}

								// Save docSet every 1000 docs to limit memory consumption
								if ((newDocSet == false) && ((idx % 1000) == 0))
								{
									if (userInteractive)
									{
										progressEventArgs = new ProgressEventArgs(idx, totalDocCount, FileOperation.Taxonomy_xdcexport);
										if (OnConvertMDBBeforeSavingDocSet != null)
											OnConvertMDBBeforeSavingDocSet.Invoke(this, progressEventArgs, ADD_DOCS_TO_NEW_SAMPLES_DOC_SET);
									}
									else
									{
										if (Log != null)
											Log(LogLevels.logDEBUG, MethodBase.GetCurrentMethod().Name, "Before saving document set.");
									}

									// Save the complete docSet because we use it later for exportXLS (only using subset would be better...).
									NewSamples.DocSet.Save(true);
									// Resetting the flag stops a second save at the same index
									// when later documents fail to import.
									newDocSet = true;

									if (userInteractive)
									{
										progressEventArgs = new ProgressEventArgs(idx, totalDocCount, FileOperation.Taxonomy_xdcexport);
										if (OnConvertMDBAfterSavingDocSet != null)
											OnConvertMDBAfterSavingDocSet.Invoke(this, progressEventArgs, ADD_DOCS_TO_NEW_SAMPLES_DOC_SET);
									}
									else
									{
										if (Log != null)
											Log(LogLevels.logDEBUG, MethodBase.GetCurrentMethod().Name, "Document set saved.");
									}
								}

								idx++;

								// Progress is raised at most once per ProgressEventTriggerTiming
								// milliseconds. Any handler can cancel the run, and cancelling
								// stops the loop right after the current document.
								if (userInteractive && stopwatch.ElapsedMilliseconds >= ProgressEventTriggerTiming)
								{
									progressEventArgs = new ProgressEventArgs(idx, totalDocCount, FileOperation.Taxonomy_ollsamplesmigration);
									// Raise event to progress dialog
									if (OnConvertMDBProcessDoc != null)
										OnConvertMDBProcessDoc.Invoke(this, progressEventArgs);

									if (progressEventArgs.Cancel)
									{
										ConversionCanceled = true;
										break;
									}

									// Reset the stop watch
									stopwatch.Restart();
								}
							}

							// Set the progress bar to the maximum value
							if (userInteractive)
							{
								progressEventArgs = new ProgressEventArgs(idx, totalDocCount, FileOperation.Taxonomy_ollsamplesmigration);
								// Raise event to progress dialog
								if (OnConvertMDBProcessDoc != null)
									OnConvertMDBProcessDoc.Invoke(this, progressEventArgs);

								if (progressEventArgs.Cancel)
								{
									ConversionCanceled = true;
								}
							}

							//---------------------------------
							// Handle errors if any error occurred:
							if (errorCount > 0)
							{
								// No error log/cancel question for backup
								if (userInteractive && !ConversionCanceled)
								{
									// Ask the user, if an error log file should be created
									bool createErrorLog = false;
									bool cancelConversion = false;
									if (OnConvertMDBErrorOccurred != null)
									{
										OnConvertMDBErrorOccurred(out createErrorLog, out cancelConversion);
									}

									if (createErrorLog)
									{
										StreamWriter sw = null;
										try
										{
											//check if there is already an error log file
											if (File.Exists(Path.Combine(cscProject.OLPath, @"ErrorConvertMDB.log")))
											{
												sw = File.AppendText(Path.Combine(cscProject.OLPath, @"ErrorConvertMDB.log"));
											}
											else
											{
												sw = File.CreateText(Path.Combine(cscProject.OLPath, @"ErrorConvertMDB.log"));
											}

											strErrorLog = string.Format(OnlineLearningManager_lng.ErrorConversionTimeStamp, DateTime.Now.ToShortDateString() + @" " + DateTime.Now.ToLongTimeString()) +
											              Environment.NewLine +
											              strErrorLog +
											              @"--------------" + Environment.NewLine;
											sw.Write(strErrorLog);
										}
										catch (Exception)
										{
											// Do nothing, because error file logging could not be created.
											// This exception should not crash the backup / conversion.
										}
										finally
										{
											if (sw != null)
											{
												sw.Close();
											}
										}
									}

									if (cancelConversion)
									{
										ConversionCanceled = true;
									}
								}
							}
						}

						//Close sampleDatabase
						newSamplesDatabase.Close();
						// Setting the field to null stops the finally block from closing the
						// database a second time.
						newSamplesDatabase = null;

						//---------------------------------
						// Handle Cancel:
						if (ConversionCanceled)
						{
							this.NewSamples.Clear();
							this.NewSamples = null;

							// Delete file after conversion has been canceled.
							if (File.Exists(dbStorageFilename))
							{
								File.Delete(dbStorageFilename);
							}
						}
						else
						{
							//Save NewSamplesDocSet
							if (userInteractive)
							{
								ProgressEventArgs progressEventArgs = new ProgressEventArgs(totalDocCount, totalDocCount, FileOperation.Taxonomy_save);
								if (OnConvertMDBSaveDocumentSet != null)
									OnConvertMDBSaveDocumentSet.Invoke(this, progressEventArgs);
							}
							else
							{
								if (Log != null)
									Log(LogLevels.logINFO, MethodBase.GetCurrentMethod().Name, OnlineLearningManager_lng.LogInfoDeletingOldDirectories);
							}

							NewSamples.Close();
							// Setting NewSamples to null keeps the finally block from closing the
							// set again.
							NewSamples = null;

							// Mailroom's samples file has been converted successfully, and can now be deleted
							try
							{
								File.Delete(dbFileName);
							}
							catch (Exception)
							{
								// Delete file after conversion could not be finished.
								if (File.Exists(dbStorageFilename))
								{
									File.Delete(dbStorageFilename);
								}

								throw;
							}
						}
					}
					else
					{
						throw new Exception(string.Format(OnlineLearningManager_lng.DirectoryIsLocked, cscProject.OLPath));
					}
				}
				catch (Exception exc)
				{
					withException = true;
					// Every failure is wrapped in a single conversion error, with the original
					// exception kept as the inner exception.
					throw new Exception(string.Format(OnlineLearningManager_lng.LogErrorDuringConversion, exc.Message), exc);
				}
				finally
				{
					// The lock is released on every path, including the early return when the MDB
					// file has disappeared.
					if (_locker.HasWriteLock())
					{
						_locker.ReleaseWriteLock();
					}

					try
					{
						if (newSamplesDatabase != null)
							newSamplesDatabase.Close();
					}
					catch (Exception)
					{
						if (!withException)
						{
							throw;
						}
					}

					try
					{
						if (NewSamples != null)
							NewSamples.Close();
					}
					catch (Exception)
					{
						if (!withException)
						{
							throw;
						}
					}
				}
			}
		}

		/// <summary>
		/// The value is set only when both the key and the value contain non-whitespace text. An
		/// existing value for the same key is overwritten.
		/// </summary>
		private void AddKeyValuePairIfNotEmpty(IDocument doc, string sKey, string sValue)
		{
			if (!string.IsNullOrWhiteSpace(sKey) & !string.IsNullOrWhiteSpace(sValue))
			{
				doc.KeyValuePairs[sKey] = sValue;
			}
		}

		/// <summary>
		/// The existing document set is reused when it already points at the same directory.
		/// Otherwise a new one is created, and then Create is called with this path.
		/// </summary>
		private void OpenSamplesDatabase(string newSamplesDocSetPath)
		{
			if (this.NewSamples != null && this.NewSamples.DocSet != null)
			{
				// The directory comparison is an exact, case-sensitive string match, so a
				// different spelling of the same path creates a new set.
				if (!Path.GetDirectoryName(this.NewSamples.DocSet.StorageFilename).Equals(newSamplesDocSetPath))
				{
					this.NewSamples = new NewSamplesDocSet(new TerminateWaitingSignal());
				}
			}
			else
			{
				this.NewSamples = new NewSamplesDocSet(new TerminateWaitingSignal());
			}

			try
			{
				// samplefile does not exist, so create new one
				this.NewSamples.Create(newSamplesDocSetPath, true);
			}
			catch (Exception)
			{
				// If Create fails, NewSamples is left null, so no half-initialised set is used or
				// closed later.
				this.NewSamples = null;
				throw;
			}
		}
		#endregion
	}
}
