/*
 * Produces file names that do not collide with existing ones by passing a base name, an extension
 * and an optional directory to ExclusiveFilename.GetUniqueFilename, together with a predicate that
 * reports whether a candidate name is taken. The overloads differ in where that predicate looks:
 * the documents of a subset, the added rows of a documents DataTable (optionally skipping given
 * rows), or a folder tree searched recursively.
 */
using System;
using System.Collections.Generic;
using System.IO;

using Galtarix.Cascade.XDoc;

using Galtarix.Shared.WPF;

using System.Data;


using Galtarix.Transformation.Interfaces;
using System.Linq;


namespace Galtarix.Transformation
{
    /// <summary>
    /// Creates a unique XDoc file name, which isn't already used in a certain DocumentSet.
    /// </summary>
    public class NewXDocFilenameCreator
    {
        public static string GetUniqueXDocFilenameInDocSet(IDocumentSubSet documentSubSet, string fileName)
        {
            // The lambda is called with each candidate name; the directory argument is null and
            // the extension passed is xdc.
            string newName = ExclusiveFilename.GetUniqueFilename(fileName,
                                                                 s => FindFilenameInDocSubSet(documentSubSet, s),
                                                                 null,
                                                                 "xdc");

            return newName;
        }

        private static bool FindFilenameInDocSubSet(IDocumentSubSet allDocumentsSubSet, string newFilename) {
            bool filenameExists = false;

            // The foreach casts each entry to Document, and the match ignores case under the
            // current culture, so report.xdc and REPORT.xdc count as the same name.
            foreach (Document doc in allDocumentsSubSet.Documents) {
                if (doc.FileName.Equals(newFilename, StringComparison.CurrentCultureIgnoreCase)) {
                    filenameExists = true;
                    break;
                }
            }
            return filenameExists;
        }

        //used by documentsets not in document repository
        public static string GetUniqueXDocFilenameInDocSet(DataTable documentsTable, string backendBaseDir, string docSubDir, string fileName)
        {
            string newName = ExclusiveFilename.GetUniqueFilename(fileName, s => FindFilenameInDocSubSet(documentsTable, backendBaseDir, s ), docSubDir, "xdc");

            return newName;
        }

        //used by documentsets in document repository
        public static string GetUniqueXDocFilenameInDocSet(DataTable documentsTable, string backendBaseDir, string docSubDir, string fileName, List<DataRow> docRowsToIgnore)
        {
            // Works like the previous overload, except that rows listed in docRowsToIgnore are
            // skipped and never mark a name as taken.
            string newName = ExclusiveFilename.GetUniqueFilename(fileName, s => FindFilenameInDocSubSet(documentsTable, backendBaseDir, s, docRowsToIgnore), docSubDir, "xdc");

            return newName;
        }

        private static bool FindFilenameInDocSubSet(DataTable documentsTable, string backendSubDir, string newFilename, List<DataRow> docRowsToIgnore = null)
        {
            bool filenameExists = false;

            // The candidate is turned into the relative-path form kept in the Filename column, so
            // it is compared with the stored values rather than with bare names.
            string strXdcNameInDB = BackendShared.GenerateRelativePath(backendSubDir, newFilename);
            
            DataRowCollection row = documentsTable.Rows;
            foreach (DataRow r in row) {
                // Only rows in the Added state are compared; unchanged, modified and deleted rows
                // never mark a name as taken.
                if (r.RowState != DataRowState.Deleted && r.RowState == DataRowState.Added)
                {
                    if (docRowsToIgnore == null || docRowsToIgnore.Contains(r) == false)
                    {
                        string strRowXdcName = r[Constants.Col_Document_Filename] as string;
                        // Plain string equality, so this comparison is case-sensitive, unlike the
                        // subset search above.
                        if (strRowXdcName == strXdcNameInDB)
                        {
                            filenameExists = true;
                            break;
                        }
                    }
                }
            }
            return filenameExists;
        }

        public static string GetUniqueSourceFilename(string fileName)
        {
            return GetUniqueSourceFilename(null, fileName);
        }

        public static string GetUniqueSourceFilename(string targetPath, string fileName)
        {
            // No predicate is supplied, so any collision check is left to GetUniqueFilename and
            // targetPath, which is null when this is called from the one-argument overload.
            string extension = Path.GetExtension(fileName);
            string justFilename = Path.GetFileName(fileName);
            string newName = ExclusiveFilename.GetUniqueFilename(justFilename,
                null,
                targetPath,
                extension);

            return newName;
        }

        public static string GetUniqueXdcFileNameInFolder(string filename, CscXFolder xFolder)
        {
            var newFolderName = ExclusiveFilename.GetUniqueFilename(
                                    filename,
                                    s => FindFilenameInXFolderStructure(s, xFolder),
                                    null,
                                    "xdc");

            return newFolderName;
        }

        /// <summary>
        /// Depth-first search: the folder's own DocInfos are checked with case-sensitive Equals,
        /// subfolders are searched only when there is no direct match, and the search stops at the
        /// first hit.
        /// </summary>
        private static bool FindFilenameInXFolderStructure(string filename, CscXFolder folder)
        {
            var hasFound = false;

            for (var i = 0; i < folder.DocInfos.Count; i++)
            {
                if (folder.DocInfos[i].FileName.Equals(filename))
                {
                    hasFound = true;
                    break;
                }
            }

            if (!hasFound)
            {
                for (var i = 0; i < folder.Folders.Count; i++)
                {
                    if (FindFilenameInXFolderStructure(filename, folder.Folders[i]))
                    {
                        hasFound = true;
                        break;
                    }
                }
            }


            return hasFound;
        }
    }
}
