/*
 * Describes one repository project: its file, identity, release and lock state, type, license
 * needs and source control status. Properties have private setters or none, so an existing
 * instance changes only through SetCategoryName and SetRequiredLicenseIdentities. Any other change
 * goes through the copy constructor, which builds a new instance from an existing one with
 * selected values replaced. The public full constructor starts a project with neutral defaults,
 * the internal constructor takes every stored value, and CreateForImport prepares a placeholder
 * for a project being imported.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;

namespace Galtarix.TransConf.Repository.Interface
{
    [DebuggerDisplay("Name={Identity.Name}, Version={Identity.Version}, Id={Identity.Id}, Type={ProjectType}, Locked={Locked}")]
    public class ProjectInfo
    {
        #region Constructors

        /// <summary>
        /// Starts the project unlocked and writable, not marked for upgrade, with custom version 0
        /// and LastModified set to local now. TotalProjectSize, IsCaptureSolutionProject,
        /// IsSimpleProject and QuickClassificationBaseClassId keep their type defaults (0, false,
        /// false, null), and SourceControlItemStatus becomes NotInSourceControl.
        /// </summary>
        public ProjectInfo(FileInfo fileInfo, string id, decimal version, bool released, string name,
            CategoryIdentity categoryId,
            ProjectType projectType, ProjectLicenseFeatures licenseFeatures, IList<LicenseIdentity> requiredLicenses = null)
        {
            FileInfo = fileInfo;
            Identity = new ProjectIdentity(id, version, name);
            Released = released;
            CategoryId = categoryId;
            ProjectType = projectType;
            LicenseFeatures = licenseFeatures;
            Locked = false;
            ReadOnly = false;
            LastModified = DateTime.Now;
            DoUpgrade = false;
            CustomVersion = 0;
            LimitedToOnlineLearning = false;
            // A null license list becomes an empty one, so RequiredLicenses is never null after
            // this constructor.
            SetRequiredLicenseIdentities(requiredLicenses ?? new List<LicenseIdentity>());
        }

        /// <summary>
        /// Copies projectInfo and replaces each value whose argument is given; a null projectInfo
        /// throws on its first access.
        /// </summary>
        public ProjectInfo(ProjectInfo projectInfo,
            FileInfo fileInfo = null,
            string id = null,
            decimal? version = null,
            bool? released = null,
            string projectName = null,
            CategoryIdentity categoryId = null,
            ProjectType? projectType = null,
            ProjectLicenseFeatures? licenseFeatures = null,
            long totalSize = 0,
            bool? doUpgrade = null,
            decimal? customVersion = null,
            bool? isCaptureSolutionProject = null,
            string quickClassificationBaseClassId = null,
            SourceControlItemStatus? sourceControlItemStatus = null,
            bool? isSimpleProject = null,
            IList<LicenseIdentity> requiredLicenses = null)
        {
            FileInfo = fileInfo ?? projectInfo.FileInfo;
            // Id and name fall back to the source when the argument is null or empty, so a blank
            // name cannot be set this way; version falls back only when it is null.
            Identity = new ProjectIdentity(string.IsNullOrEmpty(id) ? projectInfo.Identity.Id : id,
                version ?? projectInfo.Identity.Version,
                string.IsNullOrEmpty(projectName) ? projectInfo.Name : projectName);
            Released = released ?? projectInfo.Released;
            CategoryId = categoryId ?? projectInfo.CategoryId;
            ProjectType = projectType ?? projectInfo.ProjectType;
            LicenseFeatures = licenseFeatures ?? projectInfo.LicenseFeatures;
            // Locked, ReadOnly, LastModified and LimitedToOnlineLearning are always copied and
            // cannot be replaced here.
            Locked = projectInfo.Locked;
            ReadOnly = projectInfo.ReadOnly;
            LastModified = projectInfo.LastModified;
            // The size is not inherited like the other values: omitting totalSize leaves it 0 even
            // if the source had a size.
            TotalProjectSize = totalSize;
            DoUpgrade = doUpgrade ?? projectInfo.DoUpgrade;
            CustomVersion = customVersion ?? projectInfo.CustomVersion;
            LimitedToOnlineLearning = projectInfo.LimitedToOnlineLearning;
            IsCaptureSolutionProject = isCaptureSolutionProject ?? projectInfo.IsCaptureSolutionProject;
            // A given id loses its hyphens and is upper-cased, so "ab-12-cd" becomes "AB12CD";
            // without one, the source value is kept as stored.
            QuickClassificationBaseClassId = quickClassificationBaseClassId != null ? quickClassificationBaseClassId.Replace("-", string.Empty).ToUpper() : projectInfo.QuickClassificationBaseClassId;
            SourceControlItemStatus = sourceControlItemStatus ?? projectInfo.SourceControlItemStatus;
            IsSimpleProject = isSimpleProject ?? projectInfo.IsSimpleProject;
            // When neither the argument nor the source has licenses, null reaches
            // SetRequiredLicenseIdentities and becomes an empty array.
            SetRequiredLicenseIdentities(requiredLicenses ?? projectInfo.RequiredLicenses);
        }

        /// <summary>
        /// Takes every stored value explicitly and is limited to this assembly; the upgrade flag
        /// and custom version are reset to false and 0.
        /// </summary>
        internal ProjectInfo(FileInfo fileInfo, string id, decimal version, bool released, string name,
            CategoryIdentity categoryId, bool locked, bool readOnly, bool limitedToOnlineLearning, ProjectType projectType, ProjectLicenseFeatures licenseFeatures,
            DateTime lastModified, long totalProjectSize, bool isCaptureSolutionProject, string quickClassificationBaseClassId, SourceControlItemStatus sourceControlItemStatus, bool isSimpleProject)
        {
            FileInfo = fileInfo;
            Identity = new ProjectIdentity(id, version, name);
            Released = released;
            CategoryId = categoryId;
            Locked = locked;
            ReadOnly = readOnly;
            ProjectType = projectType;
            LicenseFeatures = licenseFeatures;
            LastModified = lastModified;
            TotalProjectSize = totalProjectSize;
            DoUpgrade = false;
            CustomVersion = 0;
            LimitedToOnlineLearning = limitedToOnlineLearning;
            IsCaptureSolutionProject = isCaptureSolutionProject;
            // Normalizes the id the same way as the copy constructor, and a null id stays null.
            QuickClassificationBaseClassId = quickClassificationBaseClassId?.Replace("-", string.Empty).ToUpper();
            SourceControlItemStatus = sourceControlItemStatus;
            IsSimpleProject = isSimpleProject; 
        }
        
        #endregion Constructors

        /// <summary>
        /// Will create a new ProjectInfo instance for importing from the given filename
        /// </summary>
        /// <param name="fileLocation">Filename</param>
        /// <param name="projectName">project name</param>
        /// <param name="categoryIdentity">category identity</param>
        /// <param name="projectType">project type</param>
        /// <returns>ProjectInfo Instance</returns>
        public static ProjectInfo CreateForImport(FileInfo fileLocation, string projectName, CategoryIdentity categoryIdentity, ProjectType projectType)
        {
            // Builds through the private parameterless constructor with an object initializer. The
            // identity has id "none" and version 0, and TotalProjectSize stays 0 because it is
            // get-only.
            return new ProjectInfo
            {
                Released = false,
                Locked = false,
                ReadOnly = false,
                LicenseFeatures = ProjectLicenseFeatures.None,
                LastModified = DateTime.Now,
                FileInfo = fileLocation,
                Identity = new ProjectIdentity("none", 0, projectName),
                CategoryId = categoryIdentity,
                ProjectType = projectType,
                DoUpgrade = false,
                CustomVersion = 0,
                LimitedToOnlineLearning = false,
                IsCaptureSolutionProject = false,
                QuickClassificationBaseClassId = string.Empty
            };
        }

        /// <summary>
        /// Replaces the category with a new one that keeps the old id but has no SubCategories; a
        /// null CategoryId throws.
        /// </summary>
        public void SetCategoryName(string name)
        {
            var id = new CategoryIdentity(CategoryId.Id, name);
            CategoryId = id;
        }

        public void SetRequiredLicenseIdentities(IList<LicenseIdentity> licenses)
        {
            // ToArray copies the list, so later changes to the caller's list do not affect the
            // project.
            RequiredLicenses = licenses != null ? licenses.ToArray() : Array.Empty<LicenseIdentity>();
        }

        /// <summary>
        /// Used only by CreateForImport, which fills the properties through their private setters.
        /// </summary>
        private ProjectInfo() { }

        public long TotalProjectSize { get; }

        public FileInfo FileInfo { get; private set; }

        public ProjectIdentity Identity { get; private set; }

        public string Name => Identity.Name;

        public bool Released { get; private set; }

        public CategoryIdentity CategoryId { get; private set; }

        public bool Locked { get; private set; }

        public bool ReadOnly { get; private set; }

        public ProjectType ProjectType { get; private set; }

        public ProjectLicenseFeatures LicenseFeatures { get; private set; }

        public LicenseIdentity[] RequiredLicenses { get; private set; }

        public DateTime LastModified { get; private set; }

        public bool DoUpgrade { get; private set; }

        public decimal CustomVersion { get; private set; }

        public bool LimitedToOnlineLearning { get; private set; }

        public bool IsCaptureSolutionProject { get; private set; }

        public string QuickClassificationBaseClassId { get; private set; }

        public SourceControlItemStatus SourceControlItemStatus { get; private set; }

        public bool IsSimpleProject { get; private set; }
    }
}
