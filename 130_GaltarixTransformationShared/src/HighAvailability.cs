using System;
using System.IO;
using Galtarix.Cascade.Image;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Transformation.Shared.IO;

namespace Galtarix.Transformation.Shared
{
  /// <summary>
  /// Each retry call reads its settings once from a fresh CscHighAvailability, so a change during a
  /// call takes effect only from the next call.
  /// </summary>
  public static class HighAvailability
  {
    /// <summary>
    /// Initializes the High Availability engine.
    /// </summary>
    /// <param name="useHighAvailability">
    /// Specifies whether to activate high availability.<para/>
    /// If set to <code>True</code>, High Availability will be used, and any undefined Maximum Retry settings 
    /// will take on default values.
    /// If set to <code>False</code>, High Availability will not be used.
    /// </param>
    /// <param name="maxRetrySeconds">
    /// Specifies the maximum duration in seconds that the High Availability engine will keep on retrying failed operations.
    /// Only used when UseHighAvailability is set to <code>True</code>.
    /// </param>
    /// <param name="maxMillSecondsBetweenRetries">
    /// Specifies the duration in milliseconds that the High Availability engine will pause between failed operations.
    /// Only used when UseHighAvailability is set to <code>True</code>.
    /// </param>
    public static void Initialize(bool useHighAvailability, int maxRetrySeconds, int maxMillSecondsBetweenRetries)
    {
      ICscHighAvailability hae = new CscHighAvailability();
      hae.Initialize(useHighAvailability, maxRetrySeconds, maxMillSecondsBetweenRetries);
    }

    /// <summary>
    /// Tries to perform a file operation through the High Availability engine.
    /// </summary>
    public static bool TryFileOperation(Func<bool> fileOperationReturningBool)
    {
      var hae = new CscHighAvailability();
      var haIsActive = hae.IsActive;
      var maxRetrySeconds = hae.MaxRetrySeconds;
      var millSecondsBetweenRetries = hae.MilliSecondsBetweenRetries;
      // The retry window starts before the first attempt, so the time spent inside the operation
      // counts against it.
      var startTime = DateTime.Now;
      double elapsedTime;
      do
      {
        try
        {
          // A false result and an exception both count as failure. Exceptions are swallowed, and
          // the caller only sees true or false.
          if (fileOperationReturningBool())
          {
            return true;
          }
          elapsedTime = GetElapsedTime(startTime);
        }
        catch (Exception)
        {
          elapsedTime = GetElapsedTime(startTime);
          if (!haIsActive || elapsedTime >= maxRetrySeconds)
          {
            return false;
          }
        }
        // Without high availability, exactly one attempt is made.
        if (!haIsActive)
        {
          break;
        }
        // The loop test uses the elapsed time measured before this sleep. With 10 seconds and 3000
        // ms, attempts start near 0, 3, 6, 9 and 12 seconds.
        System.Threading.Thread.Sleep(millSecondsBetweenRetries);
      } while (elapsedTime <= maxRetrySeconds);
      return false;
    }

    /// <summary>
    /// Tries to perform a file operation through the High Availability engine.
    /// </summary>
    /// <typeparam name="T1">Any type</typeparam>
    /// <typeparam name="T2">Any type</typeparam>
    /// <typeparam name="TResult">Any type</typeparam>
    /// <param name="fileOperationReturningValueThrowingException">A method that when invoked returns a value</param>
    /// <param name="parameter1">Parameter to be passed to the method by invocation</param>
    /// <param name="parameter2">Parameter to be passed to the method by invocation</param>
    /// <returns>Return value from the method invocation</returns>
    public static TResult TryFileOperation<T1, T2, TResult>(Func<T1, T2, TResult> fileOperationReturningValueThrowingException,
                                                            T1 parameter1, T2 parameter2)
    {
      // This resolves to the Func<T> overload, so a final failure rethrows instead of returning
      // false. Both parameters are captured once and reused on every attempt.
      return TryFileOperation(() => fileOperationReturningValueThrowingException(parameter1, parameter2));
    }

    /// <summary>
    /// Tries to perform a file operation through the High Availability engine.
    /// </summary>
    /// <typeparam name="T">Any type</typeparam>
    /// <typeparam name="TResult">Any type</typeparam>
    /// <param name="fileOperationReturningValueThrowingException">A method that when invoked returns a value</param>
    /// <param name="parameter">Parameter to be passed to the method by invocation</param>
    /// <returns>Return value from the method invocation</returns>
    public static TResult TryFileOperation<T, TResult>(Func<T, TResult> fileOperationReturningValueThrowingException,
                                                       T parameter)
    {
      return TryFileOperation(() => fileOperationReturningValueThrowingException(parameter));
    }

    /// <summary>
    /// Tries to perform a file operation through the High Availability engine.
    /// </summary>
    /// <typeparam name="T">Any type</typeparam>
    /// <param name="fileOperationReturningValueThrowingException">A method that when invoked returns a value</param>
    /// <returns>Return value from the method invocation</returns>
    public static T TryFileOperation<T>(Func<T> fileOperationReturningValueThrowingException)
    {
      var hae = new CscHighAvailability();
      var haIsActive = hae.IsActive;
      var maxRetrySeconds = hae.MaxRetrySeconds;
      var millSecondsBetweenRetries = hae.MilliSecondsBetweenRetries;
      var startTime = DateTime.Now;
      double elapsedTime;
      Exception lastException;
      do
      {
        try
        {
          // Any returned value, including null or false, counts as success; only an exception
          // triggers a retry.
          return fileOperationReturningValueThrowingException();
        }
        catch (Exception e)
        {
          elapsedTime = GetElapsedTime(startTime);
          // When high availability is inactive, the first exception is rethrown with its original
          // stack.
          if (!haIsActive || elapsedTime >= maxRetrySeconds)
          {
            throw;
          }
          // The exception is kept for the case where the loop ends by its own time test instead of
          // from inside catch.
          lastException = e;
        }
        System.Threading.Thread.Sleep(millSecondsBetweenRetries);
      } while (elapsedTime <= maxRetrySeconds);
      throw lastException;
    }

    /// <summary>
    /// Tries to perform a file operation through the High Availability engine.
    /// </summary>
    /// <typeparam name="T1">Any type</typeparam>
    /// <typeparam name="T2">Any type</typeparam>
    /// <param name="fileOperationReturningNoValueThrowingException">A method that when invoked returns void</param>
    /// <param name="parameter1">Parameter to be passed to the method by invocation</param>
    /// <param name="parameter2">Parameter to be passed to the method by invocation</param>
    public static void TryFileOperation<T1, T2>(Action<T1, T2> fileOperationReturningNoValueThrowingException
                                                , T1 parameter1, T2 parameter2)
    {
      // This lambda returns nothing, so it binds to the Action overload and failures rethrow.
      TryFileOperation(() => fileOperationReturningNoValueThrowingException(parameter1, parameter2));
    }

    /// <summary>
    /// Tries to perform a file operation through the High Availability engine.
    /// </summary>
    /// <typeparam name="T">Any type</typeparam>
    /// <param name="fileOperationReturningNoValueThrowingException">A method that when invoked returns void</param>
    /// <param name="parameter">Parameter to be passed to the method by invocation</param>
    public static void TryFileOperation<T>(Action<T> fileOperationReturningNoValueThrowingException
                                           , T parameter)
    {
      TryFileOperation(() => fileOperationReturningNoValueThrowingException(parameter));
    }

    /// <summary>
    /// Tries to perform a file operation through the High Availability engine.
    /// </summary>
    /// <param name="fileOperationReturningNoValueThrowingException">A method that when invoked returns void.</param>
    public static void TryFileOperation(Action fileOperationReturningNoValueThrowingException)
    {
      // The explicit type argument selects the rethrowing generic overload. Without it, the lambda
      // returning true would bind to TryFileOperation(Func<bool>), which swallows exceptions.
      TryFileOperation<bool>(() =>
                         {
                           fileOperationReturningNoValueThrowingException();
                           return true;
                         });
    }

    /// <summary>
    /// Gets the duration in seconds since the specified DateTime using DateTime.Now.
    /// </summary>
    /// <param name="startTime">The starting point of the measurement (an instance of the DateTime class).</param>
    /// <returns>Seconds of duration since the specified duration</returns>
    private static double GetElapsedTime(DateTime startTime)
    {
      // Returns wall-clock seconds as a fraction, so 2500 ms gives 2.5.
      return (DateTime.Now - startTime).TotalSeconds;
    }

    public static class Custom
    {
      /// <summary>
      /// Saves an XDocument to a file through the High Availability Engine.
      /// </summary>
      /// <param name="docInfo">The document to save</param>
      /// <param name="defaultFilename">The path to which to save the document</param>
      public static void TrySaveXDocumentToFile(CscXDocInfo docInfo, string defaultFilename)
      {
        var oldFilename = docInfo.FileName;
        // The comparison is case-insensitive, so C:\A.xdc and c:\a.xdc count as the same file.
        // That way the file just saved is not deleted below.
        var newFilenameProvided = String.Compare(defaultFilename, oldFilename,
                                                 StringComparison.OrdinalIgnoreCase) != 0;
        var document = TryFileOperation(() => docInfo.XDocument);
        if (newFilenameProvided)
        {
          document.FileName = defaultFilename;
        }
        // Saving comes before deleting. If the save fails, the exception propagates and the old
        // file stays in place.
        TryFileOperation(document.Save);
        if (newFilenameProvided)
        {
          TryFileOperation(() => File.Delete(oldFilename));
        }
      }

      /// <summary>
      /// Tries to copy a multi-page TIFF image through the High Availability engine while preserving all pages in the image.
      /// </summary>
      /// <param name="source">The path to the source image</param>
      /// <param name="destination">The path to which to copy the image</param>
      /// <param name="copied">Provides a list of all the successfully copied images</param>
      /// <returns>True if the image was copied succesfully/False otherwise</returns>
      public static bool TryCopyTiffImage(string source, string destination, ref System.Collections.Generic.IList<string> copied)
      {
        // A source that fails to load returns false without any retry, and copied keeps whatever
        // the caller passed in.
        var image = new CscImage();
        try
        {
          image.Load(source);
        }
        catch (Exception)
        {
          return false;
        }
        // A format without multiple pages returns false and nothing is copied.
        if (!image.SupportsMultiplePages)
        {
          return false;
        }
        var pageCount = image.StgFilterControl(CscImageFileFormat.cscImageFileFormatTIFF,
                                               CscStgControlOptions.cscStgControlCountPages, source, 0, 0);
        if (pageCount > 1)
        {
          // The caller's list is replaced, not extended. For a three-page TIFF it ends up with
          // destination followed by two generated names.
          copied = new System.Collections.Generic.List<string>();
          image.StgFilterControl(image.FileFormat, CscStgControlOptions.cscStgControlOpen, source, 0, 0);
          try
          {
            for (var i = 0; i < pageCount; i++)
            {
              // Page 0 reuses the image already loaded and goes to destination itself; each later
              // page is reloaded by index.
              if (i == 0)
              {
                image.Save(destination);
                copied.Add(destination);
              }
              else
              {
                var uniqueDestination = FileFunctions.CreateUniqueFilename(destination);
                image.Load(source, i);
                image.Save(uniqueDestination);
                copied.Add(uniqueDestination);
              }
            }
          }
          finally
          {
            // This closes the storage opened before the page loop, also when a page throws.
            image.StgFilterControl(image.FileFormat, CscStgControlOptions.cscStgControlClose, source, 0, 0);
          }
        }
        else
        {
          // Overwrite is off, so an existing destination throws and is retried until the window
          // ends. This branch does not assign copied.
          Action copyAction = () => File.Copy(source, destination, false);
          TryFileOperation(copyAction);
        }
        // Both branches return true. Errors while saving pages or copying propagate as exceptions
        // instead of becoming false.
        return true;
      }
    }
  }
}
