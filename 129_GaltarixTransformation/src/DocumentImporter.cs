using System;
using System.Collections.Generic;
using System.IO;
using System.Data;
using System.Linq;
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.Image;
using Galtarix.Cascade.XDoc;
using Galtarix.Shared.WPF;
using Galtarix.Transformation.Interfaces;
using Galtarix.Transformation.Shared.IO;

namespace Galtarix.Transformation
{
	/// <summary>
	/// This allows the importation of documents from the outside into a training set.
	/// </summary>
	public class DocumentImporter
	{
		//misc
		/// <summary>
		/// If TRUE, we will not raise any events in TrainingSet.
		/// </summary>
		public bool IgnoreOnRaiseDocumentsAdded { get; set; }
		/// <summary>
		/// Options for importing and copying, recommended green-box values are set.
		/// </summary>
		public ImportOptions ImportOptions { get; set; }
		/// <summary>
		/// Holds every sequence number in use. Only Max is read, to derive the next one.
		/// </summary>
		private SortedSet<long> SequenceNumbers { get; set; }

		//references
		private readonly DataTable _classesTable;
		private readonly DataTable _documentsTable;
		private readonly DataTable _pagesTable;
		private readonly DataTable _keyValuesTable;
		private readonly DataTable _keyValuesMappingTable;

		//references to shared objects with TrainingSetImpl
		private readonly IDocumentSetBackend _backend;
		private readonly IParagraphDetectionParams _paragraphDetectionParams;

		/// <summary>
		/// A table name missing from the dataset leaves its field null. The constructor only checks
		/// paragraphDetectionParams for null.
		/// </summary>
		public DocumentImporter( DataSet dataset, IDocumentSetBackend backend, IParagraphDetectionParams paragraphDetectionParams )
		{
			_classesTable = dataset.Tables[ Constants.TableName_Classes ];
			_documentsTable = dataset.Tables[ Constants.TableName_Document ];
			_pagesTable = dataset.Tables[ Constants.TableName_PageInfo ];
			_keyValuesTable = dataset.Tables[ Constants.TableName_KeyValues ];
			_keyValuesMappingTable = dataset.Tables[ Constants.TableName_KeyValuesMappings ];
			_backend = backend;
			_paragraphDetectionParams = paragraphDetectionParams ?? throw new ArgumentNullException( nameof (paragraphDetectionParams) );

			ImportOptions = new ImportOptions( _backend.BaseDir );

			SequenceNumbers = new SortedSet<long>();
			//Collect all existing sequence numbers.
			//We also want encode the order of the documents in the document set,
			//order them using the_DOCUMENT.SequenceNumber values.
			foreach( DataRow row in _documentsTable.Rows )
			{
				SequenceNumbers.Add( row.Field<long>( Constants.Col_Document_SequenceNumber ) );
			}

			//if the document set is new, add the -Constants.SequenceStepSize so that the first sequence nr will become 0
			if( SequenceNumbers.Count == 0 )
				SequenceNumbers.Add( -Constants.SequenceStepSize );
		}

		/// <summary>
		/// Get a unique name for an xdoc file that will be copied to a path in the specified document due to the import.
		/// The filename will be unique in the document.
		/// </summary>
		/// <param name="absoluteFilename">The absolute filename of the xdoc file to be copied.</param>
		/// <returns>The absolute filename with a unique filename.</returns>
		private string GetUniqueXDocFilename( string absoluteFilename )
		{
			// Uniqueness is checked in the folder of the proposed target file.
			return NewXDocFilenameCreator.GetUniqueXDocFilenameInDocSet( _documentsTable, _backend.BaseDir, Path.GetDirectoryName(absoluteFilename), absoluteFilename );
		}

		/// <summary>
		/// Add an xDoc to the training set from memory.
		/// </summary>
		/// <param name="newXDoc">The XDoc from memory to add </param>
		/// <param name="className">The name of the class the document should have</param>
		/// <param name="confirmDocument">A indicator if the documen shoudl be confirmed</param>
		/// <param name="copyDocument">Specifies whether to copy all referenced images and xdoc to the document set</param>
		/// <returns>A DataRow representing the added xDoc.</returns>
		private DataRow InternalAddXDocFromMemory( CscXDocument newXDoc, string className, bool confirmDocument, bool copyDocument )
		{
			//if the document set is running without any storage, no data will be copied as there is no
			//location to copy the data to. We can only store the document in the document set data
			if( _backend.HasStorage == false )
			{
				// Without storage only the rows are added. No files exist, so nothing needs
				// cleaning up on failure.
				DataRow addedDocumentRow = AddXDocToDataSet( newXDoc, className, confirmDocument );
				return addedDocumentRow;
			}

			// Whatever this list holds when adding the rows fails is deleted in the catch below.
			// When copyDocument is true, the list is replaced by the files that
			// CopyXDocToDocumentSet created.
			IEnumerable<string> copiedFiles = new List<string>(); //save all filenames here, in case we need to delete after an abort

			if( copyDocument )
			{
				string targetFolder = GetTargetPath( _backend.BaseDir, className, ImportOptions );
				// The original file name is kept here. Uniqueness is settled inside
				// CopyXDocToDocumentSet.
				string targetFilename = Path.Combine( targetFolder, Path.GetFileName( newXDoc.FileName ));

				//as the given xdoc, and the ones that it contains might live in different folders,
				//copies are made to a local calculated destination.
				copiedFiles = CopyXDocToDocumentSet( newXDoc, targetFilename, ImportOptions.ImageHandling, GetUniqueXDocFilename ); //copy all images
			}

			//create a new datarow, update the DataTable, classTable, pages table, optionally add the file to a each filelist of the pages as a sourcefile
			try
			{
				// The copy above has to run before the rows are built. It rewrites xDoc.FileName
				// and the source file names, and the new rows record those rewritten names.
				DataRow addedDocumentRow = AddXDocToDataSet( newXDoc, className, confirmDocument ); //copy all advanced xdoc data
				return addedDocumentRow;
			}
			catch( Exception )
			{
				//due to errors, remove any created files
				foreach( string copiedFile in copiedFiles )
				{
					// Delete failures are swallowed so that the original exception is the one
					// rethrown.
					try
					{
						if( File.Exists( copiedFile ))
							File.Delete( copiedFile );
					}
					catch( Exception ) { }
				}

				throw;
			}
		}


		/// <summary>
		/// Add an entire XDoc + image/text files to the datatables.
		/// </summary>
		/// <param name="xDoc">an open XDoc to add</param>
		/// <param name="className"></param>
		/// <param name="confirmDocument">True to confirm the document.</param>
		/// <returns></returns>
		private DataRow AddXDocToDataSet( CscXDocument xDoc, string className, bool confirmDocument = false )
		{
			// A document without a class can never be stored as confirmed.
			if( string.IsNullOrEmpty( className ))
				confirmDocument = false;

			//create a new document row
			DataRow docRow = CreateDocumentDataRow( xDoc, _documentsTable, _backend.BaseDir, className, _classesTable, confirmDocument );

			//copy all pages
			Document.AddXDocPages( xDoc, 0, xDoc.CDoc.Pages.Count, docRow, _pagesTable, _backend.BaseDir );

			return docRow;
		}

		/// <summary>
		/// Create a new document data row.
		/// </summary>
		/// <param name="xDoc"></param>
		/// <param name="docTable"></param>
		/// <param name="docSetBaseDir"></param>
		/// <param name="className"></param>
		/// <param name="classesTable"></param>
		/// <param name="confirmDocument"></param>
		/// <returns></returns>
		private DataRow CreateDocumentDataRow( CscXDocument xDoc, DataTable docTable, string docSetBaseDir, string className, DataTable classesTable, bool confirmDocument )
		{
			DataRow row = docTable.NewRow();
			int pageCount = xDoc.CDoc.Pages.Count;

			//These are the same scheme as PTK format
			row[ Constants.Col_Document_ClassID ] = BackendShared.GetClassIdOrCreateNew( className, classesTable );
			row[ Constants.Col_Document_PageCount ] = pageCount;
			// The stored name is relative to the base directory, so xDoc.FileName must already
			// point at its final place.
			row[ Constants.Col_Document_Filename ] = GenerateRelativePath( docSetBaseDir, xDoc.FileName );
			row[ Constants.Col_Document_ParentFolderID ] = Constants.RootFolderID;

			// The next number is always the current maximum plus one step, so numbers only grow
			// and gaps are never reused. For existing numbers 0 and S, with a step of S, the next
			// is 2S. In a new set the seeded -S makes the first number 0.
			long seq = SequenceNumbers.Max + Constants.SequenceStepSize;
			row[ Constants.Col_Document_SequenceNumber ] = seq;
			SequenceNumbers.Add( seq );

			row[ Constants.Col_Document_Confirmed ] = confirmDocument;
			row[ Constants.Col_Document_ReadOnly ] = false;
			row[ Constants.Col_Document_Encrypted ] = false;
			// The representation is computed against the base directory, like the filename.
			row[ Constants.Col_Document_XmlRepr ] = Document.GetXmlRepresentation( xDoc, docSetBaseDir );

			docTable.Rows.Add( row ); //now the GlobalDocID has been set

			return row;
		}

		/// <summary>
		/// Converts an absolute filename into a relative path to the given base directory.
		/// </summary>
		/// <param name="baseDirectory">Base directory to which the path shall be relative.</param>
		/// <param name="filename">The absolute filename of a file</param>
		/// <returns>Relative path to the given base directory, or the absolute filename if
		/// no base directory is given, or filename is absolute and not parent of the base
		/// directory.</returns>
		public static string GenerateRelativePath( string baseDirectory, string filename )
		{
			// Both paths are made full first so that "..", "." and relative input do not affect
			// the comparison.
			filename = Path.GetFullPath( filename );
			// With no base directory the full absolute path is stored instead of a relative one.
			if( string.IsNullOrEmpty( baseDirectory ))
				return filename;

			baseDirectory = Path.GetFullPath( baseDirectory );
			return BackendShared.GenerateRelativePathOfExistingFile( baseDirectory, filename );
		}

		/// <summary>
		/// Copies an XDoc and all its files and images to the document set.
		/// This is done regardless of the current representation of the file in memory.
		/// This supports both in-place and importing outside the doc.
		/// </summary>
		/// <param name="xDoc">An xdoc to copy.</param>
		/// <param name="destinationFilename">A destination of where to copy the xdoc and images/texts to, this will also be used to derived the base filename for the images/texts (filename + image extension).</param>
		/// <param name="imageHandling">How will we copy the images of the xdoc?</param>
		/// <param name="getUniqueXDocFilename">A function that returns a unique xDoc filename, for the xdoc.</param>
		public static IEnumerable<string> CopyXDocToDocumentSet( CscXDocument xDoc, string destinationFilename, ImportOptions.eImageHandling imageHandling, Func<string, string> getUniqueXDocFilename )
		{
			List<string> copiedFiles = new List<string>(); //out parameter, here first so we can do error handling better
			if( xDoc == null || xDoc.CDoc == null || string.IsNullOrEmpty( destinationFilename ))
			{
				string errorMessage = string.Format( DocumentSetException_lng.BadParameters, nameof( xDoc ) );
				throw new DocumentSetException( errorMessage );
			}

			string targetPath = Path.GetDirectoryName( destinationFilename );

			//get a unique xdoc filename for the xdoc file to be copied
			string uniqueXDocFilename = getUniqueXDocFilename.Invoke( destinationFilename );
			string uniqueBasicFilename = Path.GetFileName( uniqueXDocFilename );
			//calculate the copied filename
			string copiedXdocBaseName = Path.GetFileNameWithoutExtension( uniqueBasicFilename );
			try
			{
				//make a shortcut name for the xdocument
				CscCDocument cDoc = xDoc.CDoc;
				CscCDocSourceFiles sourceFiles = cDoc.SourceFiles;
				CscCDocPages pages = cDoc.Pages;

				//we require to copy the xdoc to the document set NOW, because we require to calculate the uniqueness of other imagefiles/textfile
				//this will normally result in the xdoc filename being something like: 1.xdoc
				//we will have to deal with the images and other text files now, and we will set the new xdoc file in between, so to be sure,
				//that different xdoc save calls are not interfering with each other
				if( imageHandling == ImportOptions.eImageHandling.LeaveAsIs || cDoc.ReadOnly )
				{
					//write all the filenames in the xdocument to an aray
					string[] sourceFileNames = new string[ sourceFiles.Count ];
					// The source names are captured before xDoc.FileName changes. The copies below
					// read from this array, while sourceFiles[i].FileName is overwritten inside
					// the loop.
					for( int i = 0; i < sourceFiles.Count; i++ )
						sourceFileNames[i] = sourceFiles[i].FileName;

					xDoc.FileName = uniqueXDocFilename; //remember a xdoc can be saved multiple times, so just set the filename here (in case someone saves the xdoc later on)  ...

					//copy all sourcefiles to the destination, save the first xdoc throuhg a callback (via the getUniqueXDocFilename), i.e. create unique filenames
					for( int i = 0; i < sourceFiles.Count; i++ )
					{
						// Every copy takes the extension of page 0's source file, not its own.
						// GetUniqueSourceFilename supplies the distinct names.
						string createdNameBase = copiedXdocBaseName + Path.GetExtension( pages[0].SourceFileName ); //all source files will have the same name, but with an increasing index (this is important for multi-tiff)
						string targetImageFilename = NewXDocFilenameCreator.GetUniqueSourceFilename( targetPath, createdNameBase );

						CscCDocSourceFile sourceFile = sourceFiles[i];
						HighAvailability.TryFileOperation( () => System.IO.File.Copy( sourceFileNames[i], targetImageFilename ));
						copiedFiles.Add( targetImageFilename );

						//make sure we can overwrite the targetfile afterwards
						try
						{
							// A copy whose read-only attribute cannot be cleared is kept anyway.
							FileFunctions.RemoveReadOnlyAttributes( targetImageFilename, true, false );
						}
						catch
						{ }

						sourceFile.FileName = targetImageFilename;
					} //for each sourcefile
				}
				else if( imageHandling == ImportOptions.eImageHandling.MergeIntoMultiTiff )
				{
					string createdNameBase = copiedXdocBaseName + Path.GetExtension( pages[0].SourceFileName ); //all source files will have the same name, but with an increasing index (this is important for multi-tiff)

					//The XDOC only contains one page, or the source files in the XDoc is allready multipage TIFF, so we can simply copy the image file
					if( pages.Count == 1 || sourceFiles.Count == 1 )
					{
						string targetImageFilename = NewXDocFilenameCreator.GetUniqueSourceFilename( targetPath, createdNameBase );

						CscCDocSourceFile sourceFile = sourceFiles[0];
						HighAvailability.TryFileOperation( () => System.IO.File.Copy( sourceFile.FileName, targetImageFilename ));
						copiedFiles.Add( targetImageFilename );

						// Unlike the plain-copy branch, a failure here is not swallowed. It goes
						// to the catch, which removes the copied image.
						FileFunctions.RemoveReadOnlyAttributes( targetImageFilename, false );

						xDoc.FileName = uniqueXDocFilename; //remember a xdoc can be saved multiple times, so just set the filename here (in case someone saves the xdoc later on)  ...
						sourceFile.FileName = targetImageFilename; //update the filename
					}
					//In the case that we are loading multiple source files (that are TIFF files or the like) we multi-file TIFF instead
					else
					{
						CscImage tiff = new CscImage();
						string targetImageFilename = NewXDocFilenameCreator.GetUniqueSourceFilename( targetPath, createdNameBase );
						// The page Save calls between this call and the closing StgFilterControl
						// call all write into this one target file.
						tiff.StgFilterControl( CscImageFileFormat.cscIFTIFFMULTIHC, CscStgControlOptions.cscSTPMultipage1, targetImageFilename, 0, 0 );

						//save all pages to the tiff
						for( int i = 0; i < pages.Count; i++ )
						{
							CscCDocPage page = pages[i];

							//Load the page
							tiff.Load( page.SourceFileName, page.SourceFileIndex );
							// The format is chosen per page. A 1-bit page is saved as TIFF and an
							// 8- or 24-bit page as JPEG. Any other depth throws, which aborts the
							// import and deletes the partial TIFF.
							tiff.Save( targetImageFilename, GetSaveableImageFormat( tiff ));

							// Every page goes to the same file, so it is listed only once.
							if( copiedFiles.Contains( targetImageFilename ) == false )
								copiedFiles.Add( targetImageFilename );
						}

						//close tiff, and update the xdoc file
						tiff.StgFilterControl( CscImageFileFormat.cscIFNone, CscStgControlOptions.cscSTPMultipage2, targetImageFilename, 0, 0 );

						//change the filename of the xdoc file, and add a source file referencing the local tiff file
						sourceFiles.Clear(); //remove all references to the previous images
						xDoc.FileName = uniqueXDocFilename; //saveable place where the xdoc will live in the future
						sourceFiles.AppendFile( targetImageFilename, "TIFF" ); //source file is allways a TIFF file
					} //if only one source file / one page
				} //if i/o type

				//we can not destinct between if we are saving to a new place and copying the xdoc, or saving it, so we just assume that we are saving it ...
				//save changes to the new location
				HighAvailability.TryFileOperation(() => xDoc.Save() );
				// The XDoc is listed only after a successful save, so a failed save never deletes
				// a file it did not write.
				copiedFiles.Add(xDoc.FileName);
			}
			catch( Exception )
			{
				// Only files are undone. The in-memory xDoc keeps the FileName and source file
				// names set above.
				foreach( string copiedFile in copiedFiles ) //since there was an error save, just remove all files created
				{
					if( !File.Exists( copiedFile ))
						continue;

					try
					{ 
						File.Delete( copiedFile );
					}
					catch {}
				}

				throw; //rethrow the exception ...
			}

			return copiedFiles;
		}

		/// <summary>
		/// Select and/or create a target path that takes the ImportOptions into account.
		/// </summary>
		/// <param name="targetPath">The target path.</param>
		/// <param name="className"></param>
		/// <param name="importOptions">Import options.</param>
		/// <returns>A full targetPath that specifies a directory that exists (is create if not existing).</returns>
		public static string GetTargetPath( string targetPath, string className, ImportOptions importOptions )
		{
			// The base directory must already exist. Only the subfolders are created.
			if( Directory.Exists( targetPath ) == false )
				throw new DirectoryNotFoundException ();

			//Create possible subfolders
			if(( importOptions.DestinationDirHandling & ImportOptions.eDestinationDir.SpecifiedSubDir) == ImportOptions.eDestinationDir.SpecifiedSubDir )
			{
				// The specified subfolder comes before the class folder, giving
				// base\DestinationDirName\className when both flags are set.
				targetPath = Path.Combine( targetPath, importOptions.DestinationDirName );
				if( Directory.Exists( targetPath ) == false )
					Directory.CreateDirectory( targetPath );
			} //if created complex sub dir requested

			//Create possible subfolders
			if(( importOptions.DestinationDirHandling & ImportOptions.eDestinationDir.Classname) == ImportOptions.eDestinationDir.Classname )
			{
				// An empty className leaves the path unchanged, since Path.Combine ignores an
				// empty part. A null className makes Path.Combine throw.
				targetPath = Path.Combine( targetPath, className );
				if( Directory.Exists( targetPath ) == false )
					Directory.CreateDirectory( targetPath );
			} //if created complex sub dir requested

			return targetPath;
		}

		/// <summary>
		/// Determines a file format that is saveable for file save...
		/// </summary>
		/// <param name="image"></param>
		/// <returns></returns>
		private static CscImageFileFormat GetSaveableImageFormat( CscImage image )
		{
			// For example, 8 bits × 3 samples = 24 (RGB) gives JPEG, and 1 × 1 = 1 gives TIFF. A
			// 16-bit grayscale image gives 16 and throws NotSupportedException.
			int imgTotalBits = image.BitsPerSample * image.SamplesPerPixel;
			switch( imgTotalBits )
			{
			case 1: //binary
				return CscImageFileFormat.cscIFTIFFHC;
				
			case 24: //RGB
			case 8: //grayscale
				return CscImageFileFormat.cscIFJPEG;

			default:
				throw new NotSupportedException();
			}
		}

		/// <summary>
		/// Add an XDoc file to the Document Set (in-place).
		/// </summary>
		/// <remarks>
		/// Streamlines the creation of a CscXDocument from the CSCXDoc library to import an XDoc into the document set.
		///
		/// The document needs to be stored in the TrainingSets.BaseDir directory.
		/// </remarks>
		/// <param name="xDocument">An instance of a CscXDocument. This can be in any state.</param>
		/// <param name="className"></param>
		/// <param name="confirmDocument"></param>
		/// <returns>The globalDocID of the added document.</returns>
		public long AddXDocument( CscXDocument xDocument, string className = "", bool confirmDocument = false )
		{
			if( xDocument == null || string.IsNullOrEmpty( xDocument.FileName ))
			{
				string errorMessage = string.Format( DocumentSetException_lng.BadParameters, "xDocument" );
				throw new DocumentSetException( errorMessage );
			}

			// Make a copy of the xDocument (CscXDocument). Doing it this way
			// prevents the XDoc to get a reference of the new instance.
			CscXDocument xDoc = new CscXDocumentClass();
			// The string round-trip gives an independent copy, so the renames done during the copy
			// do not touch the caller's XDoc.
			xDoc.LoadFromString( xDocument.SaveToString() );
			xDoc.FileName = xDocument.FileName; //xDoc object created within Cascade library might have empty filename (this is a work-around for that)

			// Here copyDocument is always true, so the XDoc and its images are copied into the
			// set.
			DataRow row = InternalAddXDocFromMemory( xDoc, className, confirmDocument, true );
			long globalDocId = (long)row[ Constants.Col_Document_GlobalDocID ];
			return globalDocId;
		}

		/// <summary>
		/// Create a new document of type IDocument inside the document set.
		/// </summary>
		/// <param name="doc"></param>
		/// <param name="confirmDocument"></param>
		/// <param name="className"></param>
		/// <param name="useRelativePath"></param>
		/// <returns></returns>
		private DataRow AddDocumentToDataSet( IDocument doc, bool confirmDocument, string className, bool useRelativePath = false )
		{
			if( string.IsNullOrEmpty( className ))
				confirmDocument = false;

			//create a new document row
			DataRow docRow = _documentsTable.NewRow();

			//These are the same scheme as PTK format
			docRow[ Constants.Col_Document_ClassID ] = BackendShared.GetClassIdOrCreateNew( className, _classesTable );
			docRow[ Constants.Col_Document_PageCount ] = doc.Pages.Count;
			string absoluteFilename = string.Empty;

			if( useRelativePath == false )
				absoluteFilename = GenerateRelativePath( _backend.BaseDir, doc.AbsoluteFilename );
			else
				absoluteFilename = doc.RelativeFilename;

			docRow[ Constants.Col_Document_Filename ] = absoluteFilename;
			docRow[ Constants.Col_Document_ParentFolderID ] = Constants.RootFolderID;

			long seq = SequenceNumbers.Max + Constants.SequenceStepSize;
			docRow[ Constants.Col_Document_SequenceNumber ] = seq;
			SequenceNumbers.Add( seq );

			docRow[ Constants.Col_Document_Confirmed ] = confirmDocument;
			docRow[ Constants.Col_Document_ReadOnly ] = false;
			docRow[ Constants.Col_Document_Encrypted ] = false;
			//note that there is no XMLfilename for IDocuments!

			_documentsTable.Rows.Add( docRow ); //now the GlobalDocID has been set

			// Page rows and key-value mappings need the GlobalDocID, which exists only after the
			// Rows.Add above.
			long globalDocId = docRow.Field<long>( Constants.Col_Document_GlobalDocID );

			//copy all pages
			for( int i = 0; i < doc.Pages.Count; i++ )
			{
				DataRow pageRow = _pagesTable.NewRow();

				pageRow[ Constants.Col_PageInfo_GlobalDocID ] = globalDocId;
				pageRow[ Constants.Col_PageInfo_PageIndex ] = i;

				pageRow[ Constants.Col_PageInfo_Rotation ] = doc.Pages[i].Rotation;
				pageRow[ Constants.Col_PageInfo_Ignore ] = false;
				pageRow[ Constants.Col_PageInfo_IsBitonalInitialized ] = false;

				pageRow[ Constants.Col_PageInfo_BitonalImageFilename ] = string.Empty; //For add document we exclude bitonal images, as they are generated by BuildMetafiles stage where required

				//this file always exists, either placed in [docset]\_MetaText\[document_ID]\[document_ID_pagenumber].txt
				if( doc.Pages.Count > i && string.IsNullOrEmpty( doc.Pages[i].AbsoluteTextFilename ) == false &&
					doc.Pages[i].RelativeTextFilename.StartsWith( Constants.TrainingSetTxtMetaFileSubDirectory + Path.DirectorySeparatorChar ) == false )
				{
					absoluteFilename = string.Empty;
					if( useRelativePath == false )
						absoluteFilename = GenerateRelativePath( _backend.BaseDir, doc.Pages[i].AbsoluteTextFilename );
					else
						absoluteFilename = doc.Pages[i].RelativeTextFilename;

					pageRow[ Constants.Col_PageInfo_TextFilename ] = absoluteFilename;
				}

				//the imagefilename is optional, since the image could ONLY live in the base document, as a combined file
				if( doc.Pages.Count > i &&
					string.IsNullOrEmpty( doc.Pages[i].AbsoluteImageFilename ) == false )
				{
					absoluteFilename = string.Empty;
					if( useRelativePath == false )
						absoluteFilename = GenerateRelativePath( _backend.BaseDir, doc.Pages[i].AbsoluteImageFilename );
					else
						absoluteFilename = doc.Pages[i].RelativeImageFilename;

					pageRow[ Constants.Col_PageInfo_ImageFilename ] = absoluteFilename;
					// The image index is set only together with an image filename.
					pageRow[ Constants.Col_PageInfo_ImageFileIndex ] = doc.Pages[i].ImageFileIndex;
				}

				//the resolution tells us something about the page, BitsPerPixel (can be 1) and ImageWidth tells us a bit more
				pageRow[ Constants.Col_PageInfo_XResolution ] = doc.Pages[i].XResolution;
				pageRow[ Constants.Col_PageInfo_YResolution ] = doc.Pages[i].YResolution;

				//we also set the image sizes, for overviews & such that might need this data without loading the image
				pageRow[ Constants.Col_PageInfo_ImageWidth ] = doc.Pages[i].ImageWidth;
				pageRow[ Constants.Col_PageInfo_ImageHeight ] = doc.Pages[i].ImageHeight;
				pageRow[ Constants.Col_PageInfo_BitsPerPixel ] = doc.Pages[i].BitsPerPixel;

				_pagesTable.Rows.Add( pageRow );
			}

			//Add key-values
			foreach( IKeyValuePair kv in doc.KeyValuePairs )
			{
				long keyValueId;

				//if the key value does not exist, add it to the KeyValues table
				if( BackendShared.KeyValuesTableContains( _keyValuesTable, kv.Key, out keyValueId ) == false )
					keyValueId = BackendShared.KeyValuesTableAdd( _keyValuesTable, kv.Key );

				//now add the mapping
				BackendShared.KeyValuesMappingsTableAdd( _keyValuesMappingTable, globalDocId, keyValueId, kv.Value );
			}

			return docRow;
		}

		/// <summary>
		/// Copies the source documents files of the given source document to the specificed target directory in the training set document.
		/// This updates the target document to point to the corect non-conflicting file names.
		/// </summary>
		/// <param name="sourceDoc">The document whos source files we will copy.</param>
		/// <param name="targetRelativeFolder">The base folder for the training set, i.e. where the document will live inside.</param>
		/// <param name="targetDocumentRow">The target document row that was previously inserted into the datatable, if the targetRelativeFolder is null or string.Empty, this need not be set.</param>
		internal void CopyDocumentFilesToLocation( IDocument sourceDoc, string targetRelativeFolder, DataRow targetDocumentRow )
		{
			CscXDocument xDocument;
			string targetFolder = Path.Combine( _backend.BaseDir, targetRelativeFolder );
			// Without a target row nothing is copied and the method returns quietly.
			if( string.IsNullOrEmpty( targetFolder ) || targetRelativeFolder == null || targetDocumentRow == null )
				return;

			// Both the existence check and the creation are retried through HighAvailability.
			if( HighAvailability.TryFileOperation(() => !Directory.Exists( targetFolder )) )
				HighAvailability.TryFileOperation(() => Directory.CreateDirectory( targetFolder ));

			List<Tuple<string, string, string>> filesToCopy = new List<Tuple<string, string, string>>();
			Dictionary<string, string> updateNames = new Dictionary<string, string>();

			string xdocFilename = Path.GetFileName( sourceDoc.RelativeFilename );
			if( xdocFilename == null )
			{
				string errorMessage = string.Format( DocumentSetException_lng.FileNotFound, sourceDoc.RelativeFilename );
				throw new DocumentSetException( errorMessage );
			}

			//get a unique xdoc filename for the xdoc file to be copied
			string targetFilename = Path.Combine( targetFolder, xdocFilename );
			List<DataRow> rows = new List<DataRow>{ targetDocumentRow }; //Note the document itself is added, but, the pages have _not_ been added yet ...
			string uniqueXDocFilename = NewXDocFilenameCreator.GetUniqueXDocFilenameInDocSet( _documentsTable, _backend.BaseDir, targetFolder, targetFilename, rows );
			string uniqueXDocFilenameRelative = BackendShared.GenerateRelativePath( _backend.BaseDir, uniqueXDocFilename );

			//update the datarow (note that it is allready inserted into the talbe for movement purposes, i.e. the relative paths, needs setting to be correct,
			//except for images and text files, because the way DataRow.Update work
			targetDocumentRow[ Constants.Col_Document_Filename ] = uniqueXDocFilenameRelative;

			//copy the sourcefiles
			Dictionary<string, List<IPageInfo>> sourceFiles = sourceDoc.GetSourceFiles( true, false );
			foreach( KeyValuePair<string, List<IPageInfo>> entry in sourceFiles )
			{
				string sourceFilename = entry.Key;
				string filename = Path.GetFileName( sourceFilename );
				if( filename == null )
				{
					string errorMessage = string.Format(DocumentSetException_lng.FileNotFound, sourceFilename);
					throw new DocumentSetException( errorMessage );
				}
				string newFilename = Path.Combine( targetFolder, filename );
				
				//get a unique xdoc filename for the xdoc file to be copied
				var alreadyAdded = filesToCopy.Select( tuple => tuple.Item3 ).ToList();
				string uniqueFilename = ExclusiveFilename.GetUniqueFilename(filename, targetFolder, "", alreadyAdded );
				string uniqueBasicFilename;
				// Only renamed files go into updateNames. The key is the first page's relative
				// image name, or its text name when the page has no image. The value is the bare
				// new file name.
				if( uniqueFilename != newFilename )
				{
					// Record new filename only if it differs from original
					uniqueBasicFilename = Path.GetFileName( uniqueFilename );

					//we will use this filename when we update the root xdocument.fileinformation
					IPageInfo info = entry.Value[0]; //get the first page to know what the images relative filename was
					string imageOrTextFilename = string.IsNullOrEmpty( info.RelativeImageFilename ) ? info.RelativeTextFilename : info.RelativeImageFilename;
					// The key is the source's relative name, the same form the page rows hold when
					// added with useRelativePath.
					updateNames.Add( imageOrTextFilename, uniqueBasicFilename );
				}
				else
				{
					uniqueBasicFilename = filename;
				}

				//add the file to the sourcefiles to be copied
				filesToCopy.Add(new Tuple<string, string, string>(sourceFilename, uniqueFilename, uniqueBasicFilename));
			}

			//all pages in the target document has to be referenced to the new location now
			DataRow[] rows2 = targetDocumentRow.GetChildRows( Constants.TableRelationPages );
			foreach( DataRow row in rows2 )
			{
				//check if the imagefilename or the text filename is used
				string sourceImageFilename = row.Field<string>( Constants.Col_PageInfo_ImageFilename );
				if (string.IsNullOrEmpty( sourceImageFilename ) == false )
				{
					string filename;
					if( updateNames.TryGetValue( sourceImageFilename, out filename ) == false )
						filename = Path.GetFileName( sourceImageFilename );

					string fullyQualifiedFilename = Path.Combine( targetRelativeFolder, filename );
					row[ Constants.Col_PageInfo_ImageFilename ] = fullyQualifiedFilename;
				}
				else //there is no image, it must be a text file ...
				{
					string sourceTextFilename = row.Field<string>( Constants.Col_PageInfo_TextFilename );
					string filename;
					if( updateNames.TryGetValue( sourceTextFilename, out filename ) == false )
						filename = Path.GetFileName( sourceTextFilename );

					string fullyQualifiedFilename = Path.Combine( targetRelativeFolder, filename );
					row[ Constants.Col_PageInfo_TextFilename ] = fullyQualifiedFilename;
				}
			}

			//We need to take an xdocument copy from the source document which is either loaded as a CscXDocument or as hidden memory stream (encrypted)
			if( sourceDoc.IsDocumentLoaded )
				xDocument = sourceDoc.XDocument.Clone();
			else
			{
				xDocument = new CscXDocumentClass();
				xDocument.Load( sourceDoc.AbsoluteFilename ); //load from file, it is probably not in memory anyway
				xDocument.RefreshGuid();
			}

			//we need to merge the filenames from the xdocument with the updatenames
			xDocument.FileName = sourceDoc.AbsoluteFilename; //reset the filename so the document will point to the original images until we decide to change it ...
			if( updateNames.Count > 0 )
			{
				//there should be a complete one to one mapping ...
				Dictionary<string, int> allFilenames = new Dictionary<string, int>();
				for( int i = 0; i < xDocument.CDoc.SourceFiles.Count; i++ )
				{
					string fullyQualifiedFilename = xDocument.CDoc.SourceFiles[i].FileName;
					string relativePath = GenerateRelativePath( sourceDoc.OwnerDocumentSet.BaseDir, fullyQualifiedFilename );
					// Source files are indexed by their path relative to the source document set,
					// the same form as the updateNames keys.
					allFilenames.Add( relativePath, i );
				}

				//update all mapped files, changing their names in both the CDoc of the xdocument, but also in the datatable ...
				foreach( KeyValuePair<string, string> kvp in updateNames )
				{
					string sourceImageFilename = kvp.Key;
					string newSourceFilename = kvp.Value;

					// A relative name in updateNames that is not among the XDoc's source files
					// throws KeyNotFoundException here. This is still before the try block, so no
					// file has been copied yet and there is nothing to clean up.
					int index = allFilenames[sourceImageFilename];
					xDocument.CDoc.SourceFiles[index].FileName = newSourceFilename;
				}
			}

			//Start writing soon, so we can see what is a duplicate, prepare all write ahead though --->
			List<string> copiedXDocument = new List<string>(); //all files copied into the document, written to avoid duplicates
			try
			{
				//The files are copied one by one ...
				foreach( Tuple<string, string, string> t in filesToCopy )
				{
					string sourceImageFilename, newSourceFilename;
					t.Deconstruct(out sourceImageFilename, out newSourceFilename, out _);
					// Targets come from the unique-name step, and File.Copy without overwrite
					// fails if a file already exists there.
					HighAvailability.TryFileOperation(File.Copy, sourceImageFilename, newSourceFilename); //HA file operations...
					copiedXDocument.Add( newSourceFilename ); //can be removed upon error ...
					FileFunctions.RemoveReadOnlyAttributes( newSourceFilename );
				}

				// The filename is switched only after every image copy succeeded, so the save
				// below writes the XDoc into the target folder.
				xDocument.FileName = uniqueXDocFilename;

				HighAvailability.TryFileOperation( () => { xDocument.Save(); } );

				FileFunctions.RemoveReadOnlyAttributes( uniqueXDocFilename );

				// The representation is taken after the save, from the XDoc that now carries the
				// new file names.
				targetDocumentRow[ Constants.Col_Document_XmlRepr ] = Document.GetXmlRepresentation( xDocument, _backend.BaseDir );
				System.Runtime.InteropServices.Marshal.ReleaseComObject( xDocument );
			}
			catch( Exception )
			{
				//normally you would rollback the changes here by delete targetDocumentRow from rows, however, further up call tree 
				//(BuildMetafileStage.Execute()) this is actually already handled 

				foreach( string file in copiedXDocument )
				{
					try
					{
						File.Delete( file );
					}
					catch {}
				}

				throw; //rethrow the exception ...
			}
		}

		/// <summary>
		/// Add an XDoc file to the Document Set.
		/// </summary>
		/// <remarks>
		/// Streamlines the creation of a CscXDocument from the XDOC Object Model API to import an XDoc into the document set.
		///
		/// The document needs to be stored in the TrainingSets.BaseDir directory, or in a subdirectory.
		/// </remarks>
		/// <param name="xDocFilename">The file name that identifyies the xdoc that will be imported.</param>
		/// <param name="className"></param>
		/// <param name="confirmDocument"></param>
		/// <returns>The unique global DocID that the training set uses internally to identify this document.</returns>
		public long AddInPlaceXDocument( string xDocFilename, string className = "", bool confirmDocument = false )
		{
			string targetFolder = GetTargetPath( _backend.BaseDir, className, ImportOptions );
			// The XDoc must lie inside the target folder computed from the class and the import
			// options.
			if( BackendShared.FileIsInDirectory( targetFolder, xDocFilename, true ) == false )
			{
				string errorMessage = string.Format( DocumentSetException_lng.FileNotFound, xDocFilename );
				throw new DocumentSetException( errorMessage );
			}

			//copy the document into a possible complex structure ...
			CscXDocument newXDoc = HighAvailability.TryFileOperation(() =>
				{
					CscXDocument document = new CscXDocumentClass();
					document.Load( xDocFilename );
				return document;
				});


			// Nothing is copied. The row references the XDoc where it already lives. GetTargetPath
			// may have created the subfolders even when the check above throws.
			DataRow row = AddXDocToDataSet( newXDoc, className, confirmDocument );
			long globalDocId = (long)row[ Constants.Col_Document_GlobalDocID ];
			return globalDocId;
		}

		/// <summary>
		/// Add a TrainingSetDocument to the current document set.
		/// </summary>
		/// <param name="sourceDoc">The TrainingSetDocument that will be added to this document set.</param>
		/// <param name="className">The document class name</param>
		/// <param name="confirmDocument">Confirm or unconfirm a document (typically false)</param>
		/// <param name="sourceDocId">The source document id</param>
		/// <returns>The newly added document's GlobalDocId</returns>
		public long AddDocument( IDocument sourceDoc, string className = "", bool confirmDocument = false, long sourceDocId = 0 )
		{
			if( sourceDoc == null )
				throw new DocumentSetException( "Internal error: missing parameter" );

			if( _backend.HasStorage == false )
			{
				// Without storage no files are copied. Paths are resolved from the source's
				// absolute names against the base directory.
				DataRow row = AddDocumentToDataSet( sourceDoc, confirmDocument, className );
				return (long)row[ Constants.Col_Document_GlobalDocID ];
			}

			//since we are actually supporting storage, we are going to insert a document,
			//if all goes well, copy the files, if not we abort ...
			DataRow addedDocumentRow = AddDocumentToDataSet( sourceDoc, confirmDocument, className, true );
			try
			{
				//delete also the source filename (a image)
				CopyDocumentFilesToLocation( sourceDoc, className, addedDocumentRow );
			}
			catch( Exception )
			{
				//remove the row that has been added, unless it has been marked as detached, should not be possible, but to be sure:
				addedDocumentRow.Delete();
				if( addedDocumentRow.RowState != DataRowState.Detached )
					addedDocumentRow.AcceptChanges();

				throw; //rethrow the exception ...
			}

			//we can now read back the globaldocid from the db
			long globalDocId = addedDocumentRow.Field<long>( Constants.Col_Document_GlobalDocID );

			return globalDocId;
		}

		/// <summary>
		/// Add a document to the current document set using a cross system parameter.
		/// </summary>
		/// <param name="newXDoc">The new xDoc file</param>
		/// <param name="classname">The document class name</param>
		/// <param name="documentType">The document type</param>
		/// <param name="confirmDocument">Confirm or unconfirm a document (typically false)</param>
		/// <returns>The newly added document's GlobalDocId</returns>
		public long AddXDocument( CscXDocument newXDoc, string classname, Shared.DocumentType documentType, bool confirmDocument = false )
		{
			// No files are copied. The row records the XDoc's current file name relative to the
			// base directory.
			DataRow row = AddXDocToDataSet( newXDoc, classname, confirmDocument );
			long id = row.Field<long>( Constants.Col_Document_GlobalDocID );

			//to save memory, we can unload all the images in the xdocument that we have created (note, this function is used by the trainingset + the test wizard), i.e. images are only in memory while being concurrently tested
			//by the user
			if( documentType == Shared.DocumentType.DocumentTypePdfCdocImageOnly )
			{
				// ReSharper disable once SuspiciousTypeConversion.Global
				newXDoc.CDoc.UnloadImages();
			}

			//keep the COM object alive up to this point
			GC.KeepAlive( newXDoc );

			return id;
		}

		/// <summary>
		/// Create a XDocument object from a generic external file type (cross interface).
		/// </summary>
		/// <param name="filePath">The path to the document to be imported.</param>
		/// <param name="classname"></param>
		/// <param name="documentType">The <see cref="Shared.DocumentType">DocumentType</see> of the document to import.</param>
		/// <returns>The CscXDocument of the document imported.</returns>
		public CscXDocument CreateCscXDocument( string filePath, string classname, Shared.DocumentType documentType )
		{
			string targetFolder = GetTargetPath( _backend.BaseDir, classname, ImportOptions );

			//copy the document into a possible complex structure ...
			string targetFilename = ExclusiveFilename.GetUniqueFilename( filePath, targetFolder );

			HighAvailability.TryFileOperation( () => File.Copy( filePath, targetFilename ));
			// File.Copy keeps the source's attributes, so a read-only original would otherwise
			// stay read-only in the set.
			HighAvailability.TryFileOperation( () => FileFunctions.RemoveReadOnlyAttributes( targetFilename, false, true ));

			//import the document format from an external application...
			CscXDocument newXDoc = new CscXDocumentClass();
			try
			{
				HighAvailability.TryFileOperation(() => newXDoc.Import( targetFilename, Document.GetXdocSourceFileTypeByDocumentType( documentType )));

				//additional data will be generated for image-only PDF documents
				if( documentType == Shared.DocumentType.DocumentTypePdfCdocImageOnly )
				{
					newXDoc.Representations.CreateFromPDF( string.Empty );

					// Paragraph analysis runs only for image-only PDFs, and only when it is
					// enabled.
					if( _paragraphDetectionParams.IsParagraphDetectionEnabled )
						newXDoc.Representations.Default.AnalyzeParagraphs( _paragraphDetectionParams.GetParagraphDetectionParams() );
				}
				
				// The XDoc name is derived from the copied file's name and made unique among the
				// documents in the set.
				newXDoc.FileName = NewXDocFilenameCreator.GetUniqueXDocFilenameInDocSet( _documentsTable, _backend.BaseDir, targetFolder, targetFilename );

				//save the newly imported document
				HighAvailability.TryFileOperation(() => newXDoc.Save());
			}
			catch( Exception )
			{
				try
				{
					// Only the copied source file is removed. If the save failed, no XDoc file was
					// written.
					HighAvailability.TryFileOperation(() => File.Delete( targetFilename ));
				}
				catch( Exception ) { }

				throw; //rethrow the exception ...
			}

			return newXDoc;
		}

		/// <summary>
		/// Add a new xDoc from an existing xDoc which is not located in the document set.
		/// </summary>
		/// <param name="newXDoc">The new xDoc file which will be copied and load into the document set</param>
		/// <returns></returns>
		public long AddXDocFromMemory( CscXDocument newXDoc )
		{
			// The document gets no class and is not confirmed, and no files are copied.
			DataRow row = InternalAddXDocFromMemory( newXDoc, "", false, false );
			long globalDocId = (long)row[ Constants.Col_Document_GlobalDocID ];
			return globalDocId;
		}
	}
}
