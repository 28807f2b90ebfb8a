// Stand-in for the BPM server behind the SDK's services: the services of this stand-in keep the
// server's data in a folder, named by the "SdkServicesLocation" app setting (a folder path or a
// file: URI). Items are JSON files, one folder per kind; project files and zips are kept as they
// come. A missing folder is a server that cannot be reached.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Linq;
using System.ServiceModel;
using Agility.Sdk.Model.Users;
using Agility.Server.Common.ErrorHandling;
using Newtonsoft.Json;

namespace TotalAgility.Sdk.Capture.Helpers
{
    public static class ServerFolder
    {
        private static readonly JsonSerializerSettings Settings = new JsonSerializerSettings { TypeNameHandling = TypeNameHandling.Auto, Formatting = Formatting.Indented };

        public static string Root
        {
            get
            {
                string location = ConfigurationManager.AppSettings["SdkServicesLocation"];
                string path = Uri.TryCreate(location, UriKind.Absolute, out Uri uri) && uri.IsFile ? uri.LocalPath : location;
                if (string.IsNullOrEmpty(path) || !Directory.Exists(path))
                    throw new EndpointNotFoundException("There was no endpoint listening at " + location + ".");
                return path;
            }
        }

        public static string PathOf(params string[] parts) => Path.Combine(new[] { Root }.Concat(parts).ToArray());

        public static string Folder(params string[] parts) => Directory.CreateDirectory(PathOf(parts)).FullName;

        /// <summary>
        /// A fault as the server sends it: the error code's number is the fault code's name.
        /// </summary>
        public static FaultException Fault(ErrorCode code, string message) =>
            new FaultException(new FaultReason(message), new FaultCode(((int)code).ToString()));

        public static T Read<T>(string file) => JsonConvert.DeserializeObject<T>(File.ReadAllText(file), Settings);

        public static void Write(string file, object item)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            File.WriteAllText(file, JsonConvert.SerializeObject(item, Settings));
        }

        public static void Save(string kind, string id, object item) => Write(Path.Combine(Folder(kind), FileName(id)), item);

        public static T Load<T>(string kind, string id, ErrorCode missing = ErrorCode.BAD_IDENTITY)
        {
            string file = PathOf(kind, FileName(id));
            if (!File.Exists(file))
                throw Fault(missing, kind + " " + id + " does not exist.");
            return Read<T>(file);
        }

        public static T LoadOrDefault<T>(string kind, string id) where T : class
        {
            string file = PathOf(kind, FileName(id));
            return File.Exists(file) ? Read<T>(file) : null;
        }

        public static List<T> All<T>(string kind) =>
            Directory.Exists(PathOf(kind)) ? Directory.GetFiles(PathOf(kind), "*.json").OrderBy(f => f).Select(Read<T>).ToList() : new List<T>();

        public static void Delete(string kind, string id, ErrorCode missing = ErrorCode.BAD_IDENTITY)
        {
            string file = PathOf(kind, FileName(id));
            if (!File.Exists(file))
                throw Fault(missing, kind + " " + id + " does not exist.");
            File.Delete(file);
        }

        public static string NewId() => Guid.NewGuid().ToString("N").ToUpperInvariant();

        /// <summary>
        /// The session of a call; a session that was logged off or never given is refused.
        /// </summary>
        public static Session Check(string sessionId)
        {
            Session session = string.IsNullOrEmpty(sessionId) ? null : LoadOrDefault<Session>("sessions", sessionId);
            if (session == null)
                throw Fault(ErrorCode.CEVO_SESSION_INVALID, "The session is not valid.");
            return session;
        }

        /// <summary>
        /// The server's own settings (server.json): versions, help, limits.
        /// </summary>
        public static ServerInfo Info => File.Exists(PathOf("server.json")) ? Read<ServerInfo>(PathOf("server.json")) : new ServerInfo();

        private static string FileName(string id) => string.Concat(id.Split(Path.GetInvalidFileNameChars())) + ".json";
    }

    public class ServerInfo
    {
        public string ServerId { get; set; }
        public string CurrentTAVersion { get; set; }
        public string MinimumTDVersion { get; set; }
        public string HelpUrl { get; set; }
        public int MaxCaptureProjectSizeMB { get; set; } = 1024;
        public bool Multitenant { get; set; }
        public bool EnableAutomaticDocumentTypeImprovement { get; set; }
    }
}
