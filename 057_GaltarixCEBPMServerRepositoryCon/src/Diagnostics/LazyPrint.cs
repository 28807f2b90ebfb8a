/*
 * Builds deferred text for diagnostics: each method returns a Func<string> that formats
 * capture-model identities, document types or project infos only when it is invoked. Null or empty
 * input is checked when the function is created and gives a function that returns an empty string.
 * Otherwise the collection is captured and read only at call time, so later changes to it show up
 * in the output. List methods put one entry per line, joined with Environment.NewLine.
 */
using Agility.Server.Core.Model.Capture;
using Agility.Server.Core.Model.Capture.Projects;
using System;
using System.Linq;

namespace Galtarix.CEBPM.Server.Repository.Connector.Diagnostics
{
    internal static class LazyPrint
    {
        /// <summary>
        /// Each read of this property creates a new delegate returning the platform line separator,
        /// so it can sit between other deferred pieces.
        /// </summary>
        public static Func<string> NewLine => () => Environment.NewLine;

        public static Func<string> ListDocumentTypeIdentities(DocumentTypeIdentityCollection documentTypeIdentities)
        {
            if (documentTypeIdentities == null || documentTypeIdentities.Count == 0)
            {
                return () => string.Empty;
            }

            return () => string.Join(Environment.NewLine, documentTypeIdentities.Select(x => string.Format("{0} - {1}", x.Id, x.Version)));
        }

        public static Func<string> ListDocumentTypes(DocumentTypeCollection documentTypes)
        {
            if (documentTypes == null || documentTypes.Count == 0)
            {
                return () => string.Empty;
            }

            // The name comes first, then the id and version taken from its Identity, e.g. a type
            // named Invoice with id 12 and version 3 prints as Invoice (12/3).
            return () => string.Join(Environment.NewLine, documentTypes.Select(x => string.Format("{0} ({1}/{2})", x.Name, x.Identity.Id, x.Identity.Version)));
        }

        public static Func<string> PrintDocumentGroupInfo(DocumentGroupIdentity documentGroupIdentity)
        {
            // The F3 specifier prints a numeric version with three decimals, so a version of 2
            // shows as 2.000.
            return () => string.Format("'{0}' ({1}/{2:F3})", documentGroupIdentity.Name, documentGroupIdentity.Id, documentGroupIdentity.Version);
        }

        public static Func<string> ListDocumentGroupIdentities(System.Collections.Generic.IEnumerable<DocumentGroupIdentity> documentGroupIdentities)
        {
            // Any() enumerates the sequence once here, and the returned function enumerates it
            // again each time it runs.
            if (documentGroupIdentities == null || !documentGroupIdentities.Any())
            {
                return () => string.Empty;
            }

            return () => string.Join(Environment.NewLine, documentGroupIdentities.Select(x => string.Format("{0} - {1}", x.Id, x.Version)));
        }

        public static Func<string> ListClassificationGroupIdentities(ClassificationGroupIdentityCollection classificationGroupIdentityCollection)
        {
            if (classificationGroupIdentityCollection == null || classificationGroupIdentityCollection.Count == 0)
            {
                return () => string.Empty;
            }

            return () => string.Join(Environment.NewLine, classificationGroupIdentityCollection.Select(x => string.Format("{0} - {1}", x.Id, x.Version)));
        }

        public static Func<string> ListFolderTypeIdentities(FolderTypeIdentityCollection folderTypeIdentityCollection)
        {
            if (folderTypeIdentityCollection == null || folderTypeIdentityCollection.Count == 0)
            {
                return () => string.Empty;
            }

            return () => string.Join(Environment.NewLine, folderTypeIdentityCollection.Select(x => string.Format("{0} - {1}", x.Id, x.Version)));
        }

        public static Func<string> ListProjectInfos(System.Collections.Generic.IEnumerable<ProjectInfo> projectInfos)
        {
            if (projectInfos == null || !projectInfos.Any())
            {
                return () => string.Empty;
            }

            // Each project becomes one labelled line, which also carries its ProjectType.
            return () => string.Join(Environment.NewLine, projectInfos.Select(p => string.Format("Name:{0}, Id: {1}, Version: {2}, Type: {3}", p.Name, p.Identity.Id, p.Identity.Version, p.ProjectType)));
        }
    }
}
