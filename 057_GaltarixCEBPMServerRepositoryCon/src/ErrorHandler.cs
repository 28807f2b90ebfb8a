/*
 * Builds RepositoryException instances and logs each one before returning it for the caller to
 * throw. The log records the current call stack and every nested inner exception. A message starts
 * from the error code's name, is replaced by the inner exception's message when that exception is
 * a FaultException, and gets optional extra text appended after a space.
 */
using Agility.Server.Common.ErrorHandling;
using Galtarix.CEBPM.Server.Repository.Connector.Diagnostics;
using Galtarix.TransConf.Repository.Interface;
using System;
using System.ServiceModel;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
  public static class ErrorHandler
  {
    private static readonly Logger Log = Logger.GetTransConfLogger();

    public static RepositoryException CreateFromSystemException(Agility.Server.Common.ErrorHandling.SystemException systemException)
    {
      // Two specific server error codes map to LoginFailed and NoAccessRight; any other code is
      // reported as ServiceUnavailable.
      if ((int) systemException.ErrorCode == -2147199997)
        return ErrorHandler.CreateRepositoryException(RepositoryError.LoginFailed, systemException);
      return (int) systemException.ErrorCode == -2147199306 ? ErrorHandler.CreateRepositoryException(RepositoryError.NoAccessRight, systemException) : ErrorHandler.CreateRepositoryException(RepositoryError.ServiceUnavailable, systemException);
    }

    public static RepositoryException CreateRepositoryException(
      RepositoryError errorCode,
      string additionalText = "")
    {
      string errorString = errorCode.ToString();
      if (!string.IsNullOrWhiteSpace(additionalText))
        errorString = errorString + " " + additionalText;
      return ErrorHandler.GetLoggedRepositoryException(errorCode, errorString);
    }

    public static RepositoryException CreateRepositoryException(
      RepositoryError errorCode,
      Exception innerException,
      string additionalText = "")
    {
      // With no inner exception this delegates to the text-only overload, so the result is the
      // same as calling that overload directly.
      if (innerException == null)
        return ErrorHandler.CreateRepositoryException(errorCode, additionalText);
      string errorString = errorCode.ToString();
      if (innerException is FaultException faultException)
        errorString = faultException.Message;
      if (!string.IsNullOrWhiteSpace(additionalText))
        errorString = errorString + " " + additionalText;
      return ErrorHandler.GetLoggedRepositoryException(errorCode, errorString, innerException);
    }

    public static bool Compare(
      FaultException faultException,
      ErrorCode totalAgilityErrorCode)
    {
      int result;
      // The fault code name is expected to hold a number. A name that is not numeric returns false
      // instead of throwing.
      return int.TryParse(faultException.Code.Name, out result) && result == (int) totalAgilityErrorCode;
    }

    private static RepositoryException GetLoggedRepositoryException(
      RepositoryError errorCode,
      string errorString,
      Exception innerException = null)
    {
      RepositoryException repositoryException = new RepositoryException(errorCode, errorString, innerException);
      // Environment.StackTrace captures where this exception is being created. The inner
      // exceptions' own stacks are logged separately by LogInnerExceptions.
      ErrorHandler.Log.LogError("Throwing RepositoryException: ErrorCode: {1}{0}Message: {2}{0}StackTrace: {3}", (object) Environment.NewLine, (object) errorCode.ToString(), (object) errorString, (object) Environment.StackTrace);
      ErrorHandler.LogInnerExceptions(innerException);
      return repositoryException;
    }

    private static void LogInnerExceptions(Exception exception)
    {
      if (exception == null)
        return;
      ErrorHandler.Log.LogError("  ---- Inner exception thrown: {1}{0}{2}", (object) Environment.NewLine, (object) exception.Message, (object) exception.StackTrace);
      // Recurses down the InnerException chain until it reaches null, logging one entry for each
      // level.
      ErrorHandler.LogInnerExceptions(exception.InnerException);
    }
  }
}
