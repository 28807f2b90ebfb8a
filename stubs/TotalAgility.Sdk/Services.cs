// Stand-in for the BPM server SDK's service clients (TotalAgility.Sdk): each call that the repository
// connector makes is served from the server folder (see ServerFolder) instead of the server's web
// services; the binding that a client is built with is kept and not used.
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.ServiceModel.Channels;
using System.ServiceModel.Description;
using System.Security.Principal;
using Agility.Sdk.Model.AIProxyServices;
using Agility.Sdk.Model.Assets;
using Agility.Sdk.Model.BusinessRules;
using Agility.Sdk.Model.Capture;
using Agility.Sdk.Model.Capture.Formatting;
using Agility.Sdk.Model.Capture.Validation;
using Agility.Sdk.Model.Categories;
using Agility.Sdk.Model.Client;
using Agility.Sdk.Model.Integration.GenerativeAI;
using Agility.Sdk.Model.Integration.OCR;
using Agility.Sdk.Model.License;
using Agility.Sdk.Model.Lookups;
using Agility.Sdk.Model.Processes;
using Agility.Sdk.Model.Resources;
using Agility.Sdk.Model.Server;
using Agility.Sdk.Model.SourceControl;
using Agility.Sdk.Model.Users;
using Agility.Sdk.Model.Variables;
using Agility.Server.Common.ErrorHandling;
using TotalAgility.Sdk.Capture.Helpers;
using static TotalAgility.Sdk.Capture.Helpers.ServerFolder;

namespace TotalAgility.Sdk
{
    /// <summary>
    /// Each service answers in the calling process from files under ServerFolder.Root, and nearly
    /// every call first passes its session id to Check, so a logged-off or empty session fails
    /// before anything is read or written. Binding is only stored here; unlike the SDK's clients,
    /// which send each call through their binding to the server, no service here opens a channel on
    /// it.
    /// </summary>
    public abstract class SdkService
    {
        protected SdkService() { }

        protected SdkService(Binding binding)
        {
            Binding = binding;
        }

        public Binding Binding { get; }
    }

    /// <summary>
    /// Log-on and sessions: users/NAME.txt holds a user's password; a session is sessions/ID.json.
    /// </summary>
    public class UserService : SdkService
    {
        public UserService() { }
        public UserService(Binding binding) : base(binding) { }

        public Session LogOnWithPassword(UserIdentityWithPassword userIdentityWithPassword)
        {
            string passwordFile = PathOf("users", userIdentityWithPassword.UserId + ".txt");
            if (!File.Exists(passwordFile))
                throw Fault(ErrorCode.AuthenticationFailure, "Unknown user " + userIdentityWithPassword.UserId + ".");
            if (File.ReadAllText(passwordFile).Trim() != userIdentityWithPassword.Password)
                throw Fault(ErrorCode.InvalidPassword, "The password is not valid.");
            return StartSession(userIdentityWithPassword.UserId, userIdentityWithPassword.UnconditionalLogOn);
        }

        public Session LogOnWithWindowsAuthentication(short logOnProtocol, bool unconditionalLogOn)
        {
            return StartSession(WindowsIdentity.GetCurrent().Name, unconditionalLogOn);
        }

        public void LogOff(string sessionId)
        {
            Delete("sessions", Check(sessionId).SessionId, ErrorCode.CEVO_SESSION_INVALID);
        }

        public Session ValidateSession(string sessionId)
        {
            return (string.IsNullOrEmpty(sessionId) ? null : LoadOrDefault<Session>("sessions", sessionId))
                ?? new Session { SessionId = sessionId, IsValid = false };
        }

        /// <summary>
        /// A user has one session: an unconditional log-on ends the one that is open, else it is refused.
        /// </summary>
        private static Session StartSession(string userId, bool unconditional)
        {
            foreach (Session open in All<Session>("sessions").Where(s => s.UserId == userId))
            {
                if (!unconditional)
                    throw Fault(ErrorCode.UserAccountCurrentlyUnavailable, userId + " is logged on already.");
                Delete("sessions", open.SessionId);
            }
            var session = new Session { SessionId = NewId(), UserId = userId, DisplayName = userId, ResourceId = "R" + userId, IsValid = true };
            Save("sessions", session.SessionId, session);
            return session;
        }
    }

    public class ResourceService : SdkService
    {
        public ResourceService() { }
        public ResourceService(Binding binding) : base(binding) { }

        /// <summary>
        /// The category that a resource works in: the first top category.
        /// </summary>
        public Agility.Sdk.Model.Categories.CategoryIdentity GetWorkingCategory(string sessionId, ResourceIdentity resourceIdentity)
        {
            Check(sessionId);
            CategorySummary top = All<CategorySummary>("categories").FirstOrDefault(c => c.ParentCategory == null);
            return top?.Identity ?? throw Fault(ErrorCode.BAD_IDENTITY, "There is no category.");
        }
    }

    /// <summary>
    /// The category tree: categories/ID.json, each with its parent.
    /// </summary>
    public class CategoryService : SdkService
    {
        public CategoryService() { }
        public CategoryService(Binding binding) : base(binding) { }

        public CategorySummaryCollection GetCategories(string sessionId, CategoryFilter categoryFilter)
        {
            Check(sessionId);
            List<CategorySummary> all = All<CategorySummary>("categories");
            string parent = categoryFilter.ParentCategory?.Id;
            IEnumerable<CategorySummary> result;
            switch (categoryFilter.CategoryLevel)
            {
                case 0:
                    result = all.Where(c => c.ParentCategory == null);
                    break;
                case 1:
                    result = all.Where(c => c.ParentCategory?.Id == parent);
                    break;
                default:
                    result = parent == null ? all : all.Where(c => IsBelow(all, c, parent));
                    break;
            }
            var collection = new CategorySummaryCollection();
            collection.AddRange(result);
            return collection;
        }

        public CategorySummaryCollection GetImmediateSubcategories(string sessionId, Agility.Sdk.Model.Categories.CategoryIdentity parentCategoryIdentity)
        {
            return GetCategories(sessionId, new CategoryFilter { CategoryLevel = 1, ParentCategory = parentCategoryIdentity });
        }

        public Category GetCategory(string sessionId, Agility.Sdk.Model.Categories.CategoryIdentity categoryIdentity)
        {
            Check(sessionId);
            CategorySummary summary = Load<CategorySummary>("categories", categoryIdentity.Id);
            return new Category { Identity = summary.Identity, ParentCategory = summary.ParentCategory };
        }

        public Agility.Sdk.Model.Categories.CategoryIdentity AddCategory(string sessionId, Category category)
        {
            Check(sessionId);
            var identity = new Agility.Sdk.Model.Categories.CategoryIdentity { Id = string.IsNullOrEmpty(category.Identity.Id) ? NewId() : category.Identity.Id, Name = category.Identity.Name };
            Save("categories", identity.Id, new CategorySummary { Identity = identity, ParentCategory = category.ParentCategory });
            return identity;
        }

        public void DeleteCategory(string sessionId, Agility.Sdk.Model.Categories.CategoryIdentity category)
        {
            Check(sessionId);
            Delete("categories", category.Id);
        }

        private static bool IsBelow(List<CategorySummary> all, CategorySummary category, string ancestor)
        {
            for (CategorySummary c = category; c?.ParentCategory != null; c = all.FirstOrDefault(p => p.Identity.Id == c.ParentCategory.Id))
            {
                if (c.ParentCategory.Id == ancestor)
                    return true;
            }
            return false;
        }
    }

    /// <summary>
    /// Projects: projects/ID/VERSION/ holds info.json, project.fpr and the zips of the project
    /// folder, training sets and benchmark set; projects/ID/lock.json is the lock of a project.
    /// A released project gets the next whole version, a saved one the next thousandth.
    /// </summary>
    public class CaptureProjectService : SdkService
    {
        public CaptureProjectService() { }
        public CaptureProjectService(Binding binding) : base(binding) { }

        public VersionCollection GetProjectVersions(string sessionId, Agility.Sdk.Model.Capture.ProjectIdentity projectIdentity)
        {
            Check(sessionId);
            var versions = new VersionCollection();
            versions.AddRange(Versions(projectIdentity.Id));
            if (versions.Count == 0)
                throw Fault(ErrorCode.ProjectNotFound, "Project " + projectIdentity.Id + " does not exist.");
            return versions;
        }

        public void SaveCaptureProject(ProjectData projectData)
        {
            Session session = Check(projectData.SessionId);
            Agility.Sdk.Model.Capture.ProjectInfo info = projectData.ProjectDefinition.Info;
            if (string.IsNullOrEmpty(info.Identity.Id))
                info.Identity.Id = NewId();
            Session holder = LockHolder(info.Identity.Id);
            if (holder != null && holder.SessionId != session.SessionId)
                throw Fault(ErrorCode.ProjectAlreadyLocked, "Project " + info.Identity.Id + " is locked by " + holder.DisplayName + ".");
            double latest = Versions(info.Identity.Id).DefaultIfEmpty(0).Max();
            info.Identity.Version = projectData.Status == (short)ProjectState.CheckedIn ? Math.Floor(latest) + 1 : Math.Round(latest + 0.001, 3);
            info.LastModifiedProjectFile = DateTime.Now;
            string folder = VersionFolder(info.Identity);
            Write(Path.Combine(folder, "info.json"), info);
            File.WriteAllBytes(Path.Combine(folder, "project.fpr"), projectData.ProjectDefinition.ProjectFile);
            SaveStream(projectData.ProjectFolderZipStream, Path.Combine(folder, "folder.zip"));
        }

        public void SaveTrainingSets(TrainingSetData trainingSetData)
        {
            Check(trainingSetData.SessionId);
            SaveStream(trainingSetData.TrainingSetZip, Path.Combine(ExistingVersionFolder(trainingSetData.ProjectIdentity), "trainingsets.zip"));
        }

        /// <summary>
        /// A benchmark set is kept as benchmarks/ID.zip with its description in benchmarks/ID.json.
        /// </summary>
        public void SaveBenchmarkSet(BenchmarkSetData benchmarkSetData)
        {
            Check(benchmarkSetData.SessionId);
            string zip = Path.Combine(Folder("benchmarks"), benchmarkSetData.Id + ".zip");
            if (File.Exists(zip) && !benchmarkSetData.Overwrite)
                throw Fault(ErrorCode.CAPTURE_BENCHMARK_IN_USE, "Benchmark set " + benchmarkSetData.Name + " exists.");
            SaveStream(benchmarkSetData.BenchmarkSetZip, zip);
            Save("benchmarks", benchmarkSetData.Id, new BenchmarkSetData { Id = benchmarkSetData.Id, Name = benchmarkSetData.Name, Description = benchmarkSetData.Description, CategoryId = benchmarkSetData.CategoryId });
        }

        public Agility.Sdk.Model.Capture.ProjectInfo GetProjectInformation(string sessionId, Agility.Sdk.Model.Capture.ProjectIdentity projectIdentity)
        {
            Check(sessionId);
            return ReadInfo(ExistingVersionFolder(projectIdentity));
        }

        public ProjectInfoCollection GetProjectInformationCollection(string sessionId, bool getProjectDetails)
        {
            Check(sessionId);
            var collection = new ProjectInfoCollection();
            if (Directory.Exists(PathOf("projects")))
            {
                foreach (string project in Directory.GetDirectories(PathOf("projects")).OrderBy(p => p))
                {
                    string id = Path.GetFileName(project);
                    collection.Add(ReadInfo(VersionFolder(new Agility.Sdk.Model.Capture.ProjectIdentity { Id = id, Version = Versions(id).Max() })));
                }
            }
            return collection;
        }

        public ProjectDefinition GetCaptureProject(string sessionId, Agility.Sdk.Model.Capture.ProjectIdentity projectIdentity)
        {
            Check(sessionId);
            string folder = ExistingVersionFolder(projectIdentity);
            return new ProjectDefinition { Info = ReadInfo(folder), ProjectFile = File.ReadAllBytes(Path.Combine(folder, "project.fpr")) };
        }

        public Stream GetProjectFolderZip(string sessionId, Agility.Sdk.Model.Capture.ProjectIdentity projectIdentity) => OpenZip(sessionId, projectIdentity, "folder.zip");

        public Stream GetTrainingSets(string sessionId, Agility.Sdk.Model.Capture.ProjectIdentity projectIdentity) => OpenZip(sessionId, projectIdentity, "trainingsets.zip");

        public void LockProject(string sessionId, Agility.Sdk.Model.Capture.ProjectIdentity projectIdentity)
        {
            Session session = Check(sessionId);
            ExistingVersionFolder(projectIdentity);
            Session holder = LockHolder(projectIdentity.Id);
            if (holder != null && holder.SessionId != session.SessionId)
                throw Fault(ErrorCode.ProjectAlreadyLocked, "Project " + projectIdentity.Id + " is locked by " + holder.DisplayName + ".");
            Write(PathOf("projects", projectIdentity.Id, "lock.json"), session);
        }

        public void UnlockProject(string sessionId, Agility.Sdk.Model.Capture.ProjectIdentity projectIdentity)
        {
            Session session = Check(sessionId);
            Session holder = LockHolder(projectIdentity.Id);
            if (holder == null)
                throw Fault(ErrorCode.CEVO_ERROR_AWD_PROJ_LOCK_DOES_NOT_EXIST, "Project " + projectIdentity.Id + " is not locked.");
            if (holder.SessionId != session.SessionId)
                throw Fault(ErrorCode.CEVO_ERROR_PROJECT_LOCK_FAILED, "Project " + projectIdentity.Id + " is locked by " + holder.DisplayName + ".");
            File.Delete(PathOf("projects", projectIdentity.Id, "lock.json"));
        }

        public void ForceUnlockProject(string sessionId, Agility.Sdk.Model.Capture.ProjectIdentity projectIdentity)
        {
            Check(sessionId);
            File.Delete(PathOf("projects", projectIdentity.Id, "lock.json"));
        }

        internal static IEnumerable<double> Versions(string id)
        {
            string project = PathOf("projects", id);
            return Directory.Exists(project)
                ? Directory.GetDirectories(project).Select(v => double.Parse(Path.GetFileName(v), System.Globalization.CultureInfo.InvariantCulture)).OrderBy(v => v)
                : Enumerable.Empty<double>();
        }

        private static Session LockHolder(string id)
        {
            string lockFile = PathOf("projects", id, "lock.json");
            return File.Exists(lockFile) ? Read<Session>(lockFile) : null;
        }

        private static string VersionFolder(Agility.Sdk.Model.Capture.ProjectIdentity identity) =>
            Folder("projects", identity.Id, identity.Version.ToString("0.000", System.Globalization.CultureInfo.InvariantCulture));

        /// <summary>
        /// The folder of a version; a version of 0 or less is the latest one.
        /// </summary>
        private static string ExistingVersionFolder(Agility.Sdk.Model.Capture.ProjectIdentity identity)
        {
            List<double> versions = Versions(identity.Id).ToList();
            double version = identity.Version > 0 ? identity.Version : versions.DefaultIfEmpty(0).Max();
            if (!versions.Any(v => Math.Abs(v - version) < 0.0001))
                throw Fault(ErrorCode.ProjectNotFound, "Project " + identity.Id + " " + version + " does not exist.");
            return VersionFolder(new Agility.Sdk.Model.Capture.ProjectIdentity { Id = identity.Id, Version = version });
        }

        /// <summary>
        /// The stored information with the lock and the source control state as they are now.
        /// </summary>
        private static Agility.Sdk.Model.Capture.ProjectInfo ReadInfo(string folder)
        {
            var info = Read<Agility.Sdk.Model.Capture.ProjectInfo>(Path.Combine(folder, "info.json"));
            info.LockedBy = LockHolder(info.Identity.Id)?.DisplayName;
            info.SourceControlStatus = (short)(File.Exists(PathOf("checkouts", info.Identity.Id + ".json")) ? 2 : 1);
            return info;
        }

        private static Stream OpenZip(string sessionId, Agility.Sdk.Model.Capture.ProjectIdentity projectIdentity, string name)
        {
            Check(sessionId);
            string file = Path.Combine(ExistingVersionFolder(projectIdentity), name);
            if (!File.Exists(file))
                throw Fault(ErrorCode.ServerTrainingSetPathNotFound, name + " of project " + projectIdentity.Id + " does not exist.");
            return File.OpenRead(file);
        }

        private static void SaveStream(Stream stream, string file)
        {
            if (stream == null)
                return;
            using (FileStream target = File.Create(file))
                stream.CopyTo(target);
        }
    }

    /// <summary>
    /// Check-out and check-in of projects: checkouts/ID.json holds the session that checked one out.
    /// </summary>
    public class SourceControlService : SdkService
    {
        public SourceControlService() { }
        public SourceControlService(Binding binding) : base(binding) { }

        public StringCollection GetWorkingFolders(string sessionId)
        {
            Session session = Check(sessionId);
            var folders = new StringCollection();
            if (Directory.Exists(PathOf("checkouts")))
                folders.AddRange(Directory.GetFiles(PathOf("checkouts"), "*.json").Where(f => Read<Session>(f).UserId == session.UserId).Select(Path.GetFileNameWithoutExtension));
            return folders;
        }

        public void CheckoutItem(string sessionId, SourceControlItem item, bool checkoutAssociatedItems)
        {
            Session session = Check(sessionId);
            if (!CaptureProjectService.Versions(item.Identity.Id).Any())
                throw Fault(ErrorCode.ProjectNotFound, "Project " + item.Identity.Id + " does not exist.");
            Session holder = LoadOrDefault<Session>("checkouts", item.Identity.Id);
            if (holder != null)
                throw Fault(ErrorCode.ProjectAlreadyLocked, item.Identity.Id + " is checked out by " + holder.DisplayName + ".");
            Save("checkouts", item.Identity.Id, session);
        }

        public void UndoCheckoutItem(string sessionId, SourceControlItem item, bool force)
        {
            Session session = Check(sessionId);
            Session holder = Load<Session>("checkouts", item.Identity.Id);
            if (!force && holder.UserId != session.UserId)
                throw Fault(ErrorCode.AccessDenied, item.Identity.Id + " is checked out by " + holder.DisplayName + ".");
            Delete("checkouts", item.Identity.Id);
        }

        public void CheckinItem(string sessionId, SourceControlItem item, CheckinOptions checkinOptions)
        {
            UndoCheckoutItem(sessionId, item, false);
        }
    }

    /// <summary>
    /// Online-learning samples, kept in samples/FOLDER/ (a downloaded sample moves to its
    /// downloaded/ folder), and the document groups, classification groups, folder types and field
    /// formatters saved on the server.
    /// </summary>
    public class CaptureConfigurationService : SdkService
    {
        public CaptureConfigurationService() { }
        public CaptureConfigurationService(Binding binding) : base(binding) { }

        public byte[] GetNewSamples(string sessionId, string onlineLearningFolderId)
        {
            return GetNewSampleChunk(sessionId, onlineLearningFolderId, false, int.MaxValue, int.MaxValue);
        }

        /// <summary>
        /// A zip of the samples not yet downloaded, at most maxDocs of them and about maxSize bytes;
        /// restart makes every sample new again first.
        /// </summary>
        public byte[] GetNewSampleChunk(string sessionId, string onlineLearningFolderId, bool restart, int maxSize, int maxDocs)
        {
            if (restart)
                ResetNewSamples(sessionId, onlineLearningFolderId);
            string folder = SampleFolder(sessionId, onlineLearningFolderId);
            string downloaded = Directory.CreateDirectory(Path.Combine(folder, "downloaded")).FullName;
            using (var zip = new MemoryStream())
            {
                using (var archive = new ZipArchive(zip, ZipArchiveMode.Create, true))
                {
                    long size = 0;
                    foreach (string sample in Directory.GetFiles(folder).OrderBy(f => f).Take(maxDocs))
                    {
                        size += new FileInfo(sample).Length;
                        if (size > maxSize && size != new FileInfo(sample).Length)
                            break;
                        archive.CreateEntryFromFile(sample, Path.GetFileName(sample));
                        File.Move(sample, Path.Combine(downloaded, Path.GetFileName(sample)));
                    }
                }
                return zip.ToArray();
            }
        }

        public int AvailableNewSamples(string sessionId, string onlineLearningFolderId) =>
            Directory.GetFiles(SampleFolder(sessionId, onlineLearningFolderId)).Length;

        public int ResetNewSamples(string sessionId, string onlineLearningFolderId)
        {
            string folder = SampleFolder(sessionId, onlineLearningFolderId);
            string[] downloaded = Directory.Exists(Path.Combine(folder, "downloaded")) ? Directory.GetFiles(Path.Combine(folder, "downloaded")) : new string[0];
            foreach (string sample in downloaded)
                File.Move(sample, Path.Combine(folder, Path.GetFileName(sample)));
            return downloaded.Length;
        }

        public int DeleteDownloadedNewSamples(string sessionId, string onlineLearningFolderId)
        {
            string downloaded = Path.Combine(SampleFolder(sessionId, onlineLearningFolderId), "downloaded");
            int count = Directory.Exists(downloaded) ? Directory.GetFiles(downloaded).Length : 0;
            if (Directory.Exists(downloaded))
                Directory.Delete(downloaded, true);
            return count;
        }

        public void UpdateMaxNewSamples(string sessionId, string onlineLearningFolderId, int maxNewSamples)
        {
            File.WriteAllText(Path.Combine(SampleFolder(sessionId, onlineLearningFolderId), "..", onlineLearningFolderId + ".max"), maxNewSamples.ToString());
        }

        public void SaveDocumentGroup(string sessionId, DocumentGroup docGroup, short i) => SaveLocked(sessionId, "documentgroups", docGroup.Identity.Id, docGroup);

        public DocumentGroup GetDocumentGroup(string sessionId, DocumentGroupIdentity documentGroupIdentity) => GetLocked<DocumentGroup>(sessionId, "documentgroups", documentGroupIdentity.Id, g => g.LockedBy = Check(sessionId).UserId);

        public DocumentGroupSummaryCollection GetDocumentGroups(string sessionId, DocumentGroupFilter documentGroupFilter)
        {
            Check(sessionId);
            var groups = new DocumentGroupSummaryCollection();
            groups.AddRange(All<DocumentGroup>("documentgroups").Where(g => documentGroupFilter?.Category == null || g.Category?.Id == documentGroupFilter.Category.Id)
                .Select(g => new DocumentGroupSummary { Identity = g.Identity, Category = g.Category }));
            return groups;
        }

        public void UnlockDocumentGroup(string sessionId, DocumentGroupIdentity documentGroupIdentity) => Unlock<DocumentGroup>(sessionId, "documentgroups", documentGroupIdentity.Id, g => g.LockedBy, g => g.LockedBy = null, false);

        public void ForceUnlockDocumentGroup(string sessionId, DocumentGroupIdentity documentGroupIdentity) => Unlock<DocumentGroup>(sessionId, "documentgroups", documentGroupIdentity.Id, g => g.LockedBy, g => g.LockedBy = null, true);

        public void DeleteDocumentGroup(string sessionId, DocumentGroupIdentity documentGroupIdentity, bool b)
        {
            Check(sessionId);
            Delete("documentgroups", documentGroupIdentity.Id);
        }

        public void SaveClassificationGroup(string sessionId, ClassificationGroup clsGroup, short i) => SaveLocked(sessionId, "classificationgroups", clsGroup.Identity.Id, clsGroup);

        public ClassificationGroup GetClassificationGroup(string sessionId, ClassificationGroupIdentity clsGroupIdentity) => GetLocked<ClassificationGroup>(sessionId, "classificationgroups", clsGroupIdentity.Id, g => g.LockedBy = Check(sessionId).UserId);

        public void UnlockClassificationGroup(string sessionId, ClassificationGroupIdentity classificationGroupIdentity) => Unlock<ClassificationGroup>(sessionId, "classificationgroups", classificationGroupIdentity.Id, g => g.LockedBy, g => g.LockedBy = null, false);

        public void ForceUnlockClassificationGroup(string sessionId, ClassificationGroupIdentity classificationGroupIdentity) => Unlock<ClassificationGroup>(sessionId, "classificationgroups", classificationGroupIdentity.Id, g => g.LockedBy, g => g.LockedBy = null, true);

        public void SaveFolderType(string sessionId, FolderType folderType, short overwrite)
        {
            Check(sessionId);
            if (overwrite == 0 && LoadOrDefault<FolderType>("foldertypes", folderType.Identity.Id) != null)
                throw Fault(ErrorCode.BAD_IDENTITY, "Folder type " + folderType.Identity.Name + " exists.");
            Save("foldertypes", folderType.Identity.Id, folderType);
        }

        public FormatterIdentity AddFieldFormatter(string sessionId, FieldFormatter fieldFormatter)
        {
            Check(sessionId);
            if (string.IsNullOrEmpty(fieldFormatter.Identity.Id))
                fieldFormatter.Identity.Id = NewId();
            Save("formatters", fieldFormatter.Identity.Id, fieldFormatter);
            return fieldFormatter.Identity;
        }

        public FieldFormatter GetFieldFormatter(string sessionId, FormatterIdentity formatterIdentity)
        {
            Check(sessionId);
            return Load<FieldFormatter>("formatters", formatterIdentity.Id);
        }

        public FormatterSummaryCollection GetFieldFormatters(string sessionId, Agility.Sdk.Model.Categories.CategoryIdentity cateogryIdentity)
        {
            Check(sessionId);
            var formatters = new FormatterSummaryCollection();
            formatters.AddRange(All<FieldFormatter>("formatters").Where(f => cateogryIdentity == null || f.Category?.Id == cateogryIdentity.Id)
                .Select(f => new FormatterSummary { Identity = f.Identity, Category = f.Category }));
            return formatters;
        }

        /// <summary>
        /// documenttypes/ID.xml, as the designer saved it.
        /// </summary>
        public string GetDocumentTypeAsXml(string sessionId, Agility.Sdk.Model.Capture.DocumentTypeIdentity documentTypeIdentity)
        {
            Check(sessionId);
            string file = PathOf("documenttypes", documentTypeIdentity.Id + ".xml");
            if (!File.Exists(file))
                throw Fault(ErrorCode.BAD_IDENTITY, "Document type " + documentTypeIdentity.Id + " does not exist.");
            return File.ReadAllText(file);
        }

        private static string SampleFolder(string sessionId, string onlineLearningFolderId)
        {
            Check(sessionId);
            string folder = PathOf("samples", onlineLearningFolderId);
            if (!Directory.Exists(folder))
                throw Fault(ErrorCode.BAD_IDENTITY, "Online learning folder " + onlineLearningFolderId + " does not exist.");
            return folder;
        }

        private static void SaveLocked(string sessionId, string kind, string id, object group)
        {
            Check(sessionId);
            Save(kind, id, group);
        }

        /// <summary>
        /// Getting a group for editing locks it for the session's user.
        /// </summary>
        private static T GetLocked<T>(string sessionId, string kind, string id, Action<T> lockFor)
        {
            Check(sessionId);
            T group = Load<T>(kind, id);
            lockFor(group);
            Save(kind, id, group);
            return group;
        }

        private static void Unlock<T>(string sessionId, string kind, string id, Func<T, string> lockedBy, Action<T> unlock, bool force)
        {
            Session session = Check(sessionId);
            T group = Load<T>(kind, id);
            if (lockedBy(group) == null)
                throw Fault(ErrorCode.CEVO_ERROR_AWD_PROJ_LOCK_DOES_NOT_EXIST, id + " is not locked.");
            if (!force && lockedBy(group) != session.UserId)
                throw Fault(ErrorCode.CEVO_ERROR_PROJECT_LOCK_FAILED, id + " is locked by " + lockedBy(group) + ".");
            unlock(group);
            Save(kind, id, group);
        }
    }

    public class CaptureDocumentService : SdkService
    {
        public CaptureDocumentService() { }
        public CaptureDocumentService(Binding binding) : base(binding) { }
        /// <summary>
        /// The endpoint behavior is dropped, and only the binding reaches the base. A WCF client
        /// built with an endpoint behavior adds it to its endpoint, so any inspector or header that
        /// the behavior would apply has no effect in this stub.
        /// </summary>
        public CaptureDocumentService(Binding binding, IEndpointBehavior endpointBehavior) : base(binding) { }

        /// <summary>
        /// A new online-learning folder, samples/ID/, where new samples arrive.
        /// </summary>
        public string CreateOnlineLearningFolder(string sessionId, int maxSamples)
        {
            Check(sessionId);
            string id = NewId();
            Folder("samples", id);
            File.WriteAllText(PathOf("samples", id + ".max"), maxSamples.ToString());
            return id;
        }

        /// <summary>
        /// Server-side validation runs the document type's scripts, which this stand-in has not: it
        /// checks that the document type exists and gives the document back unchanged.
        /// </summary>
        public string ValidateDocumentData(string sessionId, Agility.Sdk.Model.Capture.DocumentTypeIdentity documentTypeIdentity, string text, List<byte[]> sourceFileBinaries)
        {
            new CaptureConfigurationService().GetDocumentTypeAsXml(sessionId, documentTypeIdentity);
            return text;
        }

        public ValidationExecutionContext GetValidationExecutionContext(string sessionId)
        {
            Check(sessionId);
            return new ValidationExecutionContext { SessionId = sessionId };
        }
    }

    /// <summary>
    /// What the server tells a designer before it logs on, from server.json.
    /// </summary>
    public class ClientService : SdkService
    {
        public ClientService() { }
        public ClientService(Binding binding) : base(binding) { }

        public TDCompatibility GetTDCompatibility() => new TDCompatibility { CurrentTAVersion = Info.CurrentTAVersion, MinimumTDVersion = Info.MinimumTDVersion };

        public int GetMaxCaptureProjectSize(string sessionId)
        {
            Check(sessionId);
            return Info.MaxCaptureProjectSizeMB;
        }

        public string GetHelpURL() => Info.HelpUrl;

        public bool IsMultitenantDeployment() => Info.Multitenant;
    }

    /// <summary>
    /// Server settings (server.json), lookups, server variables and asset data; the AI proxy is a
    /// licensed service, which this server has not.
    /// </summary>
    public class ServerService : SdkService
    {
        public ServerService() { }
        public ServerService(Binding binding) : base(binding) { }

        public string GetServerId(string sessionId)
        {
            Check(sessionId);
            return Info.ServerId ?? Path.GetFileName(Root);
        }

        public Lookup GetLookup(LookupIdentity lookupIdentity) => Load<Lookup>("lookups", lookupIdentity.Id);

        public void AddServerVariable(string sessionId, VariableSummary variableSummary)
        {
            Check(sessionId);
            Save("variables", variableSummary.Name, variableSummary);
        }

        public void DeleteServerVariable(string sessionId, VariableSummary variableSummary)
        {
            Check(sessionId);
            Delete("variables", variableSummary.Name);
        }

        public VariableSummaryCollection GetServerVariables(string sessionId, ServerVariablesFilter serverVariablesFilter)
        {
            Check(sessionId);
            var variables = new VariableSummaryCollection();
            variables.AddRange(All<VariableSummary>("variables").Where(v => string.IsNullOrEmpty(serverVariablesFilter?.Name) || v.Name == serverVariablesFilter.Name));
            return variables;
        }

        public string AddAssetData(string sessionId, string assetName, byte[] assetData)
        {
            Check(sessionId);
            string id = NewId();
            File.WriteAllBytes(Path.Combine(Folder("assetdata"), id), assetData);
            return id;
        }

        public byte[] GetAssetData(string sessionId, string assetId)
        {
            Check(sessionId);
            string file = PathOf("assetdata", assetId);
            return File.Exists(file) ? File.ReadAllBytes(file) : throw Fault(ErrorCode.BAD_IDENTITY, "Asset data " + assetId + " does not exist.");
        }

        public void DeleteAssetData(string sessionId, string assetId)
        {
            GetAssetData(sessionId, assetId);
            File.Delete(PathOf("assetdata", assetId));
        }

        /// <summary>
        /// pendingupgrade.json: the designer version that this server hands out, if any.
        /// </summary>
        public PendingUpgradeConfiguration GetPendingUpgradeConfiguration(string sessionId, string currentClientProductVersion, short clientProductType)
        {
            Check(sessionId);
            return File.Exists(PathOf("pendingupgrade.json")) ? Read<PendingUpgradeConfiguration>(PathOf("pendingupgrade.json")) : null;
        }

        public ServerSettings2 GetServerSettings2(string sessionId) => new ServerSettings2 { ServerEntity = new ServerEntity { EnableAutomaticDocumentTypeImprovement = Info.EnableAutomaticDocumentTypeImprovement } };

        public ServerSettings3 GetServerSettings3(string sessionId, short settingsSection) => new ServerSettings3 { ServerEntity = new ServerEntity { EnableAutomaticDocumentTypeImprovement = Info.EnableAutomaticDocumentTypeImprovement } };

        public AIProxyServiceInfo GetAIProxyServiceInfo(string sessionId, bool refresh)
        {
            Check(sessionId);
            throw Fault(ErrorCode.FeatureNotLicensed, "The AI proxy service is not licensed.");
        }
    }

    /// <summary>
    /// OCR providers configured on the server: ocrproviders/ID.json.
    /// </summary>
    public class OCRService : SdkService
    {
        public OCRService() { }
        public OCRService(Binding binding) : base(binding) { }

        public OCRProviderCollection GetOCRProviders(string sessionId)
        {
            Check(sessionId);
            var providers = new OCRProviderCollection();
            providers.AddRange(All<OCRProvider>("ocrproviders"));
            return providers;
        }

        public OCRProvider GetOCRProviderForExtraction(string sessionId, OCRProviderIdentity ocrProviderIdentity)
        {
            Check(sessionId);
            return Load<OCRProvider>("ocrproviders", ocrProviderIdentity.Id);
        }
    }

    /// <summary>
    /// The generative AI providers set for extraction and classification: aiproviders/extraction.json
    /// and aiproviders/classification.json; none is set when the file is missing.
    /// </summary>
    public class AIService : SdkService
    {
        public AIService() { }
        public AIService(Binding binding) : base(binding) { }

        public AIProvider GetAIProviderForExtraction(string sessionId)
        {
            Check(sessionId);
            return LoadOrDefault<AIProvider>("aiproviders", "extraction");
        }

        public AIProvider GetAIProviderForClassification(string sessionId)
        {
            Check(sessionId);
            return LoadOrDefault<AIProvider>("aiproviders", "classification");
        }
    }

    /// <summary>
    /// The licence server: this server has no licence, so it grants no feature and no volume.
    /// </summary>
    public class LicenseServerService : SdkService
    {
        public LicenseServerService() { }
        public LicenseServerService(Binding binding) : base(binding) { }

        public void SetLicenseName(string sessionId, int licenseId, string name) => Check(sessionId);

        public void ReleaseFeatureLicense(string sessionId, string host, string debugName, int licenseId, long licenseServerKey) => Check(sessionId);

        public void Ping(string sessionId, string host, string debugName, long licenseServerKey) => Check(sessionId);

        public void ClientDispose(string sessionId, string host, string debugName, long licenseServerKey) => Check(sessionId);

        public LicenseServerDetails RequestFeatureLicense(string sessionId, string host, string debugName, int licenseId, int challenge, long licenseServerKey)
        {
            Check(sessionId);
            throw Fault(ErrorCode.FeatureNotLicensed, "Licence " + licenseId + " is not licensed.");
        }

        public SharedLicenseDetails RequestSharedFeatureLicenses(string sessionId, string host, string debugName, int licenseId, long unitsRequested, int challenge, long licenseServerKey)
        {
            Check(sessionId);
            throw Fault(ErrorCode.FeatureNotLicensed, "Licence " + licenseId + " is not licensed.");
        }

        /// <summary>
        /// No volume is left: a check (0 units) answers 0, a use of units is refused.
        /// </summary>
        public VolumeLicenseRolloverDetails UseVolumeLicenseWithRollover(string sessionId, string host, string debugName, int licenseId, long units, int challenge, long licenseServerKey, long transactionId, string cachedVolumeData)
        {
            Check(sessionId);
            if (units > 0)
                throw Fault(ErrorCode.LicenseLimitReached, "Licence " + licenseId + " has no volume.");
            return new VolumeLicenseRolloverDetails();
        }

        public LicenseServerInfo GetServerInfo(string sessionId, bool checkServerAvailability)
        {
            Check(sessionId);
            return new LicenseServerInfo();
        }
    }

    /// <summary>
    /// Assets (assets/ID.json), business rules (businessrules/ID.json) and processes (processes/ID.json).
    /// </summary>
    public class AssetService : SdkService
    {
        public AssetService() { }
        public AssetService(Binding binding) : base(binding) { }

        public AssetIdentity AddAsset(string sessionId, Asset asset)
        {
            Check(sessionId);
            if (string.IsNullOrEmpty(asset.Identity.Id))
                asset.Identity.Id = NewId();
            Save("assets", asset.Identity.Id, asset);
            return asset.Identity;
        }

        public Asset GetAsset(string sessionId, AssetIdentity asset)
        {
            Check(sessionId);
            return Load<Asset>("assets", asset.Id);
        }

        public void DeleteAsset(string sessionId, AssetIdentity asset)
        {
            Check(sessionId);
            Delete("assets", asset.Id);
        }

        public AssetSummaryCollection GetAssetSummaries(string sessionId, Agility.Sdk.Model.Categories.CategoryIdentity categoryIdentity, short assetType)
        {
            Check(sessionId);
            var summaries = new AssetSummaryCollection();
            summaries.AddRange(All<Asset>("assets").Where(a => a.Identity.AssetType == assetType && (categoryIdentity == null || a.Category?.Id == categoryIdentity.Id))
                .Select(a => new AssetSummary { Identity = a.Identity, Category = a.Category }));
            return summaries;
        }

        public void UpdateAsset(string sessionId, Asset asset)
        {
            GetAsset(sessionId, asset.Identity);
            Save("assets", asset.Identity.Id, asset);
        }
    }

    public class BusinessRuleService : SdkService
    {
        public BusinessRuleService() { }
        public BusinessRuleService(Binding binding) : base(binding) { }

        public BusinessRuleSummaryCollection GetBusinessRules(string sessionId, BusinessRuleFilter businessRuleFilter)
        {
            Check(sessionId);
            var rules = new BusinessRuleSummaryCollection();
            rules.AddRange(All<BusinessRule>("businessrules").Where(r => businessRuleFilter?.Category == null || r.Category?.Id == businessRuleFilter.Category.Id)
                .Select(r => new BusinessRuleSummary { Identity = r.Identity, Category = r.Category }));
            return rules;
        }

        public BusinessRule GetBusinessRule(string sessionId, BusinessRuleIdentity businessRuleIdentity)
        {
            Check(sessionId);
            return Load<BusinessRule>("businessrules", businessRuleIdentity.Id);
        }
    }

    public class ProcessService : SdkService
    {
        public ProcessService() { }
        public ProcessService(Binding binding) : base(binding) { }

        public ProcessIdentity SaveProcess(string sessionId, Process process, SaveProcessOptions saveProcessOptions) => SaveProcess2(sessionId, process, saveProcessOptions).Identity;

        public SavedProcess SaveProcess2(string sessionId, Process process, SaveProcessOptions saveProcessOptions)
        {
            Check(sessionId);
            if (string.IsNullOrEmpty(process.Identity.Id))
                process.Identity.Id = NewId();
            Save("processes", process.Identity.Id, process);
            return new SavedProcess { Identity = process.Identity };
        }

        public void DeleteProcess(string sessionId, ProcessIdentity processIdentity)
        {
            Check(sessionId);
            Delete("processes", processIdentity.Id);
        }

        public void UnlockProcess(string sessionId, ProcessIdentity processIdentity, ResourceIdentity resourceIdentity, bool force) => GetProcess(sessionId, processIdentity);

        public Process GetProcess(string sessionId, ProcessIdentity processIdentity)
        {
            Check(sessionId);
            return Load<Process>("processes", processIdentity.Id);
        }
    }
}
