using System;
using System.Collections.Generic;
using System.IO;
using System.Threading;
using Galtarix.Cascade.Image;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Extensions
{
    public static class HighAvailability
    {
        /// <summary>
        /// Writes the settings that TryFileOperation later reads back through a fresh
        /// CscHighAvailabilityClass, so call this before any retried operation.
        /// </summary>
        public static void Initialize(bool useHighAvailability, int maxRetrySeconds, int maxMillSecondsBetweenRetries)
        {
            var highAvailability = new CscHighAvailabilityClass();
            highAvailability.Initialize(useHighAvailability, maxRetrySeconds, maxMillSecondsBetweenRetries);
        }

        /// <summary>
        /// Executes the given boolean returning function within the high availability. The method repeats
        /// the function passed while it returns false or an exception occurs until either the function
        /// return true or the defined high availability time span has elapsed.
        /// </summary>
        /// <param name="fileOperationReturningBool">The function to execute</param>
        /// <returns>The result of the called function</returns>
        public static bool TryFileOperation(Func<bool> fileOperationReturningBool)
        {
            // Settings are read once per call, so a change made during a retry loop takes effect
            // only on the next call.
            var highAvailabilitySettings = new CscHighAvailabilityClass();
            var highAvailalabilityIsActive = highAvailabilitySettings.IsActive;
            var maxRetrySeconds = highAvailabilitySettings.MaxRetrySeconds;
            var retryDelay = highAvailabilitySettings.MilliSecondsBetweenRetries;
            var startTime = DateTime.Now;
            double elapsedTime;
            do
            {
                try
                {
                    if (fileOperationReturningBool())
                    {
                        return true;
                    }

                    // A false result uses the same time limit as an exception, so the function
                    // keeps being called until it returns true or the time runs out.
                    elapsedTime = GetElapsedTime(startTime);
                }
                catch (Exception)
                {
                    elapsedTime = GetElapsedTime(startTime);
                    // With high availability off, the first exception ends the call with false
                    // instead of propagating.
                    if (!highAvailalabilityIsActive || elapsedTime >= maxRetrySeconds)
                    {
                        return false;
                    }
                }

                // With high availability off, a false result is not retried and no sleep happens.
                if (!highAvailalabilityIsActive) break;
                Thread.Sleep(retryDelay);
            } while (elapsedTime <= maxRetrySeconds);

            return false;
        }

        /// <summary>
        /// Executes the given function returning a value and takes two parameters within the high availability. The method repeats
        /// the function passed while it throwing an exception and the defined high availability time span has not elapsed.
        /// </summary>
        /// <typeparam name="T1">The type of the first function parameter</typeparam>
        /// <typeparam name="T2">The type of the second function parameter</typeparam>
        /// <typeparam name="TResult">The type of the result value</typeparam>
        /// <param name="fileOperationReturningValueThrowingException">The function to execute</param>
        /// <param name="parameter1">The first parameter</param>
        /// <param name="parameter2">The second parameter</param>
        /// <returns>The result of the called function</returns>
        public static TResult TryFileOperation<T1, T2, TResult>(Func<T1, T2, TResult> fileOperationReturningValueThrowingException, T1 parameter1, T2 parameter2)
        {
            // Resolves to the Func<T> overload, so exceptions are retried and the last one is
            // rethrown; a false result is returned, not retried.
            return TryFileOperation(() => fileOperationReturningValueThrowingException(parameter1, parameter2));
        }

        /// <summary>
        /// Executes the given function returning a value and taking one parameter within the high availability. The method repeats
        /// the function passed while it throwing an exception and the defined high availability time span has not elapsed.
        /// </summary>
        /// <typeparam name="T">The type of the function parameter</typeparam>
        /// <typeparam name="TResult">The type of the result value</typeparam>
        /// <param name="fileOperationReturningValueThrowingException">The function to execute</param>
        /// <param name="parameter">The parameter</param>
        /// <returns>The result of the called function</returns>
        public static TResult TryFileOperation<T, TResult>(Func<T, TResult> fileOperationReturningValueThrowingException, T parameter)
        {
            return TryFileOperation(() => fileOperationReturningValueThrowingException(parameter));
        }

        /// <summary>
        /// Executes the given function returning a value within the high availability. The method repeats
        /// the function passed while it throwing an exception and the defined high availability time span has not elapsed.
        /// </summary>
        /// <typeparam name="T">The type of the result value</typeparam>
        /// <param name="fileOperationReturningValueThrowingException">The function to execute</param>
        /// <returns>The result of the called function</returns>
        public static T TryFileOperation<T>(Func<T> fileOperationReturningValueThrowingException)
        {
            var highAvailabilitySettings = new CscHighAvailabilityClass();
            var highAvailalabilityIsActive = highAvailabilitySettings.IsActive;
            var maxRetrySeconds = highAvailabilitySettings.MaxRetrySeconds;
            var retryDelay = highAvailabilitySettings.MilliSecondsBetweenRetries;
            var startTime = DateTime.Now;
            double elapsedTime;
            Exception lastException;
            do
            {
                try
                {
                    // Only an exception causes a retry; any returned value, including null or
                    // default, ends the loop at once.
                    return fileOperationReturningValueThrowingException();
                }
                catch (Exception ex)
                {
                    elapsedTime = GetElapsedTime(startTime);
                    if (!highAvailalabilityIsActive || elapsedTime >= maxRetrySeconds)
                    {
                        // Rethrows with the original stack trace when high availability is off or
                        // the time is used up. For example, with MaxRetrySeconds 10 and 500 ms
                        // between retries, there are roughly 20 attempts.
                        throw;
                    }

                    lastException = ex;
                }

                Thread.Sleep(retryDelay);
            } while (elapsedTime <= maxRetrySeconds);

            // Reached only if the time runs out after a sleep, between the catch check and the
            // loop condition; the rethrow loses the original stack trace.
            throw lastException;
        }

        /// <summary>
        /// Executes the given function returning no value and taking two parameters within the high availability. The method repeats
        /// the function passed while it throwing an exception and the defined high availability time span has not elapsed.
        /// </summary>
        /// <typeparam name="T1">The type of the first function parameter</typeparam>
        /// <typeparam name="T2">The type of the second function parameter</typeparam>
        /// <param name="fileOperationReturningNoValueThrowingException">The function to execute</param>
        /// <param name="parameter1">The first parameter</param>
        /// <param name="parameter2">The second parameter</param>
        public static void TryFileOperation<T1, T2>(Action<T1, T2> fileOperationReturningNoValueThrowingException, T1 parameter1, T2 parameter2)
        {
            TryFileOperation(() => fileOperationReturningNoValueThrowingException(parameter1, parameter2));
        }

        /// <summary>
        /// Executes the given function returning no value and taking one parameter within the high availability. The method repeats
        /// the function passed while it throwing an exception and the defined high availability time span has not elapsed.
        /// </summary>
        /// <typeparam name="T">The type of the function parameter</typeparam>
        /// <param name="fileOperationReturningNoValueThrowingException">The function to execute</param>
        /// <param name="parameter">The parameter</param>
        public static void TryFileOperation<T>(Action<T> fileOperationReturningNoValueThrowingException, T parameter)
        {
            TryFileOperation(() => fileOperationReturningNoValueThrowingException(parameter));
        }

        /// <summary>
        /// Executes the given function returning no value within the high availability. The method repeats
        /// the function passed while it throwing an exception and the defined high availability time span has not elapsed.
        /// </summary>
        /// <param name="fileOperationReturningNoValueThrowingException">The function to execute</param>
        public static void TryFileOperation(Action fileOperationReturningNoValueThrowingException)
        {
            // Wraps the action so that it uses the exception-retrying overload instead of the
            // Func<bool> one, whose false result would be retried.
            TryFileOperation<bool>(() =>
            {
                fileOperationReturningNoValueThrowingException();
                return true;
            });
        }

        private static double GetElapsedTime(DateTime startTime)
        {
            // Uses wall-clock time, so changing the system clock during a retry shortens or
            // stretches the retry window.
            return (DateTime.Now - startTime).TotalSeconds;
        }

        public static class Custom
        {
            /// <summary>
            /// Save an given XDocument of an CscXDocInfo using TryfileOperations.
            /// Keeps the possibility of the XDocument bulk save.
            /// </summary>
            /// <param name="docInfo">The CscXDocInfo containing the XDocument</param>
            /// <param name="defaultFilename">The filename specified within the DocTypeSettings</param>
            public static void TrySaveXDocumentToFile(CscXDocInfo docInfo, string defaultFilename)
            {
                var oldFilename = docInfo.FileName;
                // A case-insensitive comparison, because Windows paths that differ only in case
                // name the same file.
                var filenameHasChangedByDti = string.Compare(defaultFilename, oldFilename, StringComparison.OrdinalIgnoreCase) != 0;
                // Reading XDocument can touch the file system, so it is retried too.
                var document = TryFileOperation(() => docInfo.XDocument);
                if (filenameHasChangedByDti)
                {
                    // Renaming before Save makes the save write to the new name, which leaves the
                    // old file behind.
                    document.FileName = defaultFilename;
                }

                // The old file is deleted only after a successful save, so a failed save never
                // loses the document.
                TryFileOperation(() => document.Save());

                if (filenameHasChangedByDti)
                {
                    TryFileOperation(() => File.Delete(oldFilename));
                }
            }

            /// <summary>
            /// Copy an image using TryFileOperations.
            /// Split a tif image into single pages.
            /// </summary>
            /// <param name="source">Filename of the source image</param>
            /// <param name="destination">Filename for the destination image</param>
            /// <param name="copied">List containing the filenames of the single pages</param>
            /// <returns>True if the file is an tif image</returns>
            public static bool TryCopyTiffImage(string source, string destination, ref IList<string> copied)
            {
                var image = new CscImageClass();

                try
                {
                    // A load failure means the file is not a readable image; false tells the
                    // caller to handle the copy itself.
                    image.Load(source, 0);
                }
                catch (Exception)
                {
                    return false;
                }

                // Formats without multiple pages return false, so the caller copies them by other
                // means.
                if (!image.SupportsMultiplePages) return false;

                var numberOfPages = image.StgFilterControl(
                    CscImageFileFormat.CICF_TIFF, CscStgControlOptions.CISTGC_GETPAGECOUNT, source, 0, 0);

                // A single-page TIFF is copied as is; copied stays unchanged in that case.
                if (numberOfPages > 1)
                {
                    copied = new List<string>();
                    // The storage filter is opened once for all page loads and closed with FINISH
                    // afterwards, also when a page throws.
                    image.StgFilterControl(image.FileFormat, CscStgControlOptions.CISTGC_OPEN, source, 0, 0);
                    try
                    {
                        for (var i = 0; i < numberOfPages; i++)
                        {
                            if (i == 0)
                            {
                                // Page 0 is already loaded by the first Load, so it is saved directly
                                // under the requested name.
                                image.Save(destination, CscImageFileFormat.CICF_AUTO_DETECT);
                                copied.Add(destination);
                            }
                            else
                            {
                                // Later pages get a _0, _1, … suffix; for example, a.tif gives a_0.tif
                                // and a_1.tif once a.tif exists.
                                var pageDestination = CreateUniqueFilename(destination);
                                image.Load(source, i);
                                image.Save(pageDestination, CscImageFileFormat.CICF_AUTO_DETECT);
                                copied.Add(pageDestination);
                            }
                        }
                    }
                    finally
                    {
                        image.StgFilterControl(image.FileFormat, CscStgControlOptions.CISTGC_FINISH, source, 0, 0);
                    }
                }
                else
                {
                    // File.Copy without overwrite fails on an existing destination, and the retry
                    // keeps trying until time runs out.
                    TryFileOperation(() => File.Copy(source, destination));
                }

                return true;
            }

            private static string CreateUniqueFilename(string filename)
            {
                // Returns the name unchanged when it is free, so the first page's name is reused
                // only if nothing was saved there yet.
                if (!File.Exists(filename)) return filename;

                var path = Path.GetDirectoryName(filename);
                // GetDirectoryName returns an empty string for a bare file name, which Path.Combine
                // leaves as a name relative to the current directory.
                var prefix = Path.Combine(path, Path.GetFileNameWithoutExtension(filename));
                var suffix = Path.GetExtension(filename);
                var suffixNumber = 0;
                string newFilename;

                do
                {
                    newFilename = prefix + "_" + (suffixNumber++) + suffix;
                } while (File.Exists(newFilename));

                return newFilename;
            }
        }
    }
}
