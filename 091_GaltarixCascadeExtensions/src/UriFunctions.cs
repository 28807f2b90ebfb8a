using System;

namespace Galtarix.Cascade.Extensions
{
    /// <summary>
    /// Uri helpers for resources (dictionary and database import files) that may sit in the file system or on a
    /// web or FTP server.
    /// </summary>
    public static class UriFunctions
    {
        /// <summary>
        /// The Uri of a stored import file name: an absolute URI as it stands, a path as a file URI; null for an
        /// empty name.
        /// </summary>
        public static Uri GetUriFromFilename(string filename)
        {
            if (string.IsNullOrEmpty(filename))
            {
                return null;
            }

            Uri uri;
            if (Uri.TryCreate(filename, UriKind.Absolute, out uri) && (uri.IsFile || IsWeb(uri)))
            {
                return uri;
            }

            return new Uri(System.IO.Path.GetFullPath(filename));
        }

        /// <summary>
        /// True for an http, https or ftp Uri (a resource that is fetched over the network, not opened as a file).
        /// </summary>
        public static bool IsWeb(this Uri uri)
        {
            if (uri == null || !uri.IsAbsoluteUri)
            {
                return false;
            }

            return uri.Scheme == Uri.UriSchemeHttp || uri.Scheme == Uri.UriSchemeHttps || uri.Scheme == Uri.UriSchemeFtp;
        }
    }
}
