// Stand-in for the BPM server SDK's data model (Agility.Sdk.Model.*): the data objects that the
// repository connector sends to and gets from the server's services, with the members it uses.
using System;
using System.Collections.Generic;
using System.IO;

namespace Agility.Sdk.Model.Users
{
    public class Session
    {
        public string SessionId { get; set; }
        public string UserId { get; set; }
        public string DisplayName { get; set; }
        public string ResourceId { get; set; }
        public bool IsValid { get; set; }
    }

    public class UserIdentity
    {
        public string UserId { get; set; }
        public bool UnconditionalLogOn { get; set; }
        public short LogOnProtocol { get; set; }
    }

    public class UserIdentityWithPassword : UserIdentity
    {
        public string Password { get; set; }
    }
}

namespace Agility.Sdk.Model.Resources
{
    public class ResourceIdentity
    {
        public string Id { get; set; }
        public string Name { get; set; }
    }
}

namespace Agility.Sdk.Model.Categories
{
    public class CategoryIdentity
    {
        public string Id { get; set; }
        public string Name { get; set; }
    }

    public class Category
    {
        public CategoryIdentity Identity { get; set; } = new CategoryIdentity();
        public CategoryIdentity ParentCategory { get; set; }
        public string Description { get; set; }
    }

    public class CategorySummary
    {
        public CategoryIdentity Identity { get; set; } = new CategoryIdentity();
        public CategoryIdentity ParentCategory { get; set; }
    }

    public class CategorySummaryCollection : List<CategorySummary> { }

    /// <summary>
    /// CategoryLevel: 0 the top categories, 1 the immediate subcategories of ParentCategory, 2 all
    /// categories (under ParentCategory when given).
    /// </summary>
    public class CategoryFilter
    {
        public short CategoryLevel { get; set; }
        public CategoryIdentity ParentCategory { get; set; }
        public bool CheckAccess { get; set; }
    }
}

namespace Agility.Sdk.Model.Capture
{
    using Agility.Sdk.Model.Categories;

    public class ProjectIdentity
    {
        public string Id { get; set; }
        public double Version { get; set; }
    }

    public class LicenseIdentity
    {
        public int Id { get; set; }
        public string Name { get; set; }
    }

    public class LicenseIdentityCollection : List<LicenseIdentity> { }

    public class VersionCollection : List<double> { }

    /// <summary>
    /// The project states of Status: under development (saved) or released (checked in).
    /// </summary>
    public enum ProjectState
    {
        Saved = 0,
        CheckedIn = 1
    }

    public class ProjectInfo
    {
        public ProjectIdentity Identity { get; set; } = new ProjectIdentity();
        public string Name { get; set; }
        public string Description { get; set; }
        public CategoryIdentity Category { get; set; } = new CategoryIdentity();
        public short Status { get; set; }
        public short ProjectType { get; set; }
        public short UsedLicenseFeatures { get; set; }
        public bool DoUpgrade { get; set; }
        public double CustomVersion { get; set; }
        public string ConfigurationSet { get; set; }
        public string QuickClassificationBaseDocTypeId { get; set; }
        public bool IsSimpleProject { get; set; }
        public LicenseIdentityCollection RequiredLicenses { get; set; }
        public short GenerativeAIClassificationType { get; set; }
        public string LockedBy { get; set; }
        public bool IsReadOnly { get; set; }
        public bool IsLimitedToOnlineLearning { get; set; }
        public DateTime LastModifiedProjectFile { get; set; }
        public bool IsCaptureSolutionProject { get; set; }
        public short SourceControlStatus { get; set; }
        public string OnlineLearningFolderId { get; set; }
    }

    public class ProjectInfoCollection : List<ProjectInfo> { }

    public class ProjectDefinition
    {
        public byte[] ProjectFile { get; set; }
        public ProjectInfo Info { get; set; }
        public ProjectIdentity Identity => Info?.Identity;
        public string Name => Info?.Name;
    }

    /// <summary>
    /// A project upload: the project file and information, and the zip of the project folder.
    /// </summary>
    public class ProjectData
    {
        public string SessionId { get; set; }
        public ProjectDefinition ProjectDefinition { get; set; }
        public short Status { get; set; }
        public Stream ProjectFolderZipStream { get; set; }
    }

    public class TrainingSetData
    {
        public string SessionId { get; set; }
        public ProjectIdentity ProjectIdentity { get; set; }
        public Stream TrainingSetZip { get; set; }
    }

    /// <summary>
    /// A benchmark set upload: a named zip, kept as an asset of a category.
    /// </summary>
    public class BenchmarkSetData
    {
        public string SessionId { get; set; }
        public string Id { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }
        public string CategoryId { get; set; }
        public bool Overwrite { get; set; }
        public Stream BenchmarkSetZip { get; set; }
    }
}
