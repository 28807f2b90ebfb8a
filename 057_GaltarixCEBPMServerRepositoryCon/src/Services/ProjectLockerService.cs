/*
 * Wraps a capture project service so repository callers can check, take, release and forcibly
 * release locks on projects, turning service faults into repository errors. The constructor stores
 * the session and endpoint configuration and builds the project service once. Each public method
 * first rejects a null session. It then converts the repository ProjectIdentity into the SDK's
 * capture ProjectIdentity, copying Id and casting Version to double, and passes it with the
 * session id to the service. Lock, Unlock and ForceUnlock map faults inline, while IsLocked sends
 * any exception through HandleExceptions, which always rethrows.
 */
using System;
using System.Diagnostics;
using System.Security.Cryptography;
using Agility.Server.Common.ErrorHandling;
using Agility.Server.Integration.Common.ErrorHandling;
using Agility.Sdk.Model.Capture;
using Agility.Sdk.Model.Users;
using Galtarix.CEBPM.Server.Repository.Connector.Diagnostics;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;
using TotalAgility.Sdk.Capture.Helpers;
using ErrorCode = Agility.Server.Common.ErrorHandling.ErrorCode;
using SystemException = Agility.Server.Common.ErrorHandling.SystemException;
using ProjectIdentity = Galtarix.TransConf.Repository.Interface.ProjectIdentity;
namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
   /// <summary>
   /// Holds no mutable state after construction, so a method's outcome depends only on the session,
   /// the identity passed in and the remote service's reply.
   /// </summary>
   class ProjectLockerService : IProjectLockerService
   {
      /// <summary>
      /// May be null; Lock, Unlock, ForceUnlock and IsLocked check for this.
      /// </summary>
      private readonly Session _projectBuilderSession;
      /// <summary>
      /// Used only in the constructor, to obtain the project service.
      /// </summary>
      private readonly TotalAgilityEndpointConfiguration _endpointConfig;
      private readonly ICaptureProjectService _captureProjectService;
      /// <summary>
      /// Shared by all instances. Lock, unlock and force-unlock requests are traced at Information
      /// with event id 1, and failures in HandleExceptions at Error with event id 2.
      /// </summary>
      private static readonly TraceSource TraceSource = Logger.GetTransConfLogger().Source;

      /// <summary>
      /// The session is stored without a null check, so a missing session surfaces only when a
      /// method is called, as ProjectARBACRevoked.
      /// </summary>
      public ProjectLockerService(Session projectBuilderSession, TotalAgilityEndpointConfiguration endpointConfig)
      {
         _projectBuilderSession = projectBuilderSession;
         _endpointConfig = endpointConfig;
         
         // Resolved once here, so every call on this instance goes through the same service built
         // from the given endpoint configuration.
         _captureProjectService = TotalAgilityServiceFactory.GetProjectService(_endpointConfig);
      }

      /// <summary>
      /// Checks if a project already is locked by certain user.Returns an boolean value.
      /// </summary>
      /// <param name="projectIdentity">The projectIdentity object that is to be checked whether it is locked or not</param>
      public bool IsLocked(ProjectIdentity projectIdentity)
      {
         // A null session is reported as ProjectARBACRevoked before any service call is made.
         if (null == _projectBuilderSession)
         {
            throw ErrorHandler.CreateRepositoryException(RepositoryError.ProjectARBACRevoked);
         }
         try
         {
            // Version is cast to double for the SDK identity, so a version of 3 is sent as 3.0.
            var captureProject = _captureProjectService.GetProjectInformation(_projectBuilderSession.SessionId, new Agility.Sdk.Model.Capture.ProjectIdentity()
            {
               Id = projectIdentity.Id,
               Version = (double)projectIdentity.Version
            });
            // Any non-null LockedBy counts as locked whoever holds it, so the result does not show
            // whether this session's user is the holder.
            if (captureProject.LockedBy != null)
            {
               return true;
            }
         }
         catch (Exception exception)
         {
            // HandleExceptions throws on every path, so a failed lookup never falls through to
            // return false.
            HandleExceptions(exception);
         }

         // Reached only when the service answered and LockedBy was null.
         return false;
      }

      /// <summary>
      /// Locks the project for the user, used the session specified.
      /// </summary>
      /// <param name="identity">The ProjectIdentity of the project for which the lock is to be added</param>
      public void Lock(ProjectIdentity identity)
      {
         // Logged before the session check, so the attempt is traced even when it is then
         // rejected.
         TraceSource.TraceEvent(TraceEventType.Information, 1, "Locking project {0} ({1}/{2})", identity.Name, identity.Id, identity.Version);

         if (null == _projectBuilderSession)
         {
            throw ErrorHandler.CreateRepositoryException(RepositoryError.ProjectARBACRevoked);
         }

         // Built outside the try block, so only the service call itself is subject to the fault
         // mapping below.
         var projectIdentity = new Agility.Sdk.Model.Capture.ProjectIdentity()
         {
            Id = identity.Id,
            Version = (double)identity.Version
         };

         try
         {
            // FaultException<T> derives from FaultException, so a typed fault is also caught by
            // the first handler below. Other exception types, apart from the platform
            // SystemException, propagate unchanged.
            _captureProjectService.LockProject(_projectBuilderSession.SessionId, projectIdentity);
         }
         catch (System.ServiceModel.FaultException exception)
         {
            // A fault carrying this code is reported as ProjectAlreadyLocked. Codes are tested in
            // order and the first match wins.
            if (ErrorHandler.Compare(exception, (ErrorCode)(-2147199503)))
            {
               throw ErrorHandler.CreateRepositoryException(RepositoryError.ProjectAlreadyLocked, exception);
            }
            // An invalid session maps to SessionTimeout in all four public methods, letting
            // callers treat it apart from other failures.
            if(ErrorHandler.Compare(exception, ErrorCode.CEVO_SESSION_INVALID))
            {
               throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionTimeout, exception);
            }

            // Any other fault code becomes General, with the original fault passed along to
            // ErrorHandler.
            throw ErrorHandler.CreateRepositoryException(RepositoryError.General, exception);
         }
         catch (SystemException exception)
         {
            // This is the platform's SystemException aliased above, not System.SystemException,
            // and ErrorHandler converts it rather than wrapping it as General.
            throw ErrorHandler.CreateFromSystemException(exception);
         }
      }

      /// <summary>
      /// Unlocks the project for the user, used the session specified.
      /// </summary>
      /// <param name="identity">The ProjectIdentity of the project for which the lock is to be removed</param>
      public void Unlock(ProjectIdentity identity)
      {
         TraceSource.TraceEvent(TraceEventType.Information, 1, "Unlocking project {0} ({1}/{2})", identity.Name, identity.Id, identity.Version);
         if (null == _projectBuilderSession)
         {
            throw ErrorHandler.CreateRepositoryException(RepositoryError.ProjectARBACRevoked);
         }
         var projectIdentity = new Agility.Sdk.Model.Capture.ProjectIdentity()
         {
            Id = identity.Id,
            Version = (double)identity.Version
         };

         try
         {
            _captureProjectService.UnlockProject(_projectBuilderSession.SessionId, projectIdentity);
         }
         catch (System.ServiceModel.FaultException exception)
         {
            // A fault saying no lock exists is surfaced as LockDoesNotExist, so callers can tell
            // it apart from other unlock failures.
            if (ErrorHandler.Compare(exception, ErrorCode.CEVO_ERROR_AWD_PROJ_LOCK_DOES_NOT_EXIST))
            {
               throw ErrorHandler.CreateRepositoryException(RepositoryError.LockDoesNotExist, exception);
            }
            if (ErrorHandler.Compare(exception, ErrorCode.CEVO_SESSION_INVALID))
            {
               throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionTimeout, exception);
            }

            throw ErrorHandler.CreateRepositoryException(RepositoryError.General, exception);
         }
         catch (SystemException exception)
         {
            throw ErrorHandler.CreateFromSystemException(exception);
         }
      }

      /// <summary>
      /// Forcibly unlocks the project for the user, used the session specified. ONLY SYS.ADMIN can remove lock if some other user has locked it.
      /// </summary>
      /// <param name="identity">The ProjectIdentity of the project for which the lock is to be removed</param>
      public void ForceUnlock(ProjectIdentity identity)
      {
         // Unlike Unlock, this calls ForceUnlockProject. No permission check is made here, so
         // whether another user's lock may be removed is left to the service for this session.
         TraceSource.TraceEvent(TraceEventType.Information, 1, "Unlocking project {0} ({1}/{2}) forcibly", identity.Name, identity.Id, identity.Version);
         if (null == _projectBuilderSession)
         {
            throw ErrorHandler.CreateRepositoryException(RepositoryError.ProjectARBACRevoked);
         }
         
         var projectIdentity = new Agility.Sdk.Model.Capture.ProjectIdentity()
         {
            Id = identity.Id,
            Version = (double)identity.Version
         };
         try
         {
            _captureProjectService.ForceUnlockProject(_projectBuilderSession.SessionId, projectIdentity);
         }
         catch (System.ServiceModel.FaultException exception)
         {
            // A fault with the lock-failed code is reported as WarningProjectUnLockFailed.
            if (ErrorHandler.Compare(exception, ErrorCode.CEVO_ERROR_PROJECT_LOCK_FAILED))
            {
               throw ErrorHandler.CreateRepositoryException(RepositoryError.WarningProjectUnLockFailed, exception);
            }
            if (ErrorHandler.Compare(exception, ErrorCode.CEVO_SESSION_INVALID))
            {
               throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionTimeout, exception);
            }

            throw ErrorHandler.CreateRepositoryException(RepositoryError.General, exception);
         }
         catch (SystemException exception)
         {
            throw ErrorHandler.CreateFromSystemException(exception);
         }
      }

      /// <summary>
      /// Translates any exception from IsLocked into a repository exception and always throws,
      /// never returning normally.
      /// </summary>
      private static void HandleExceptions(Exception exception)
      {
         // The exact-type test matches only a plain FaultException, so derived faults fall through
         // to the checks below.
         if (exception.GetType() == typeof(System.ServiceModel.FaultException))
         {
            var fe = exception as System.ServiceModel.FaultException;
            TraceSource.TraceEvent(TraceEventType.Error, 2, "ProjectRepositoryConnector::GetValidatedProjectIdentity threw fault exception: {0}", fe.Message);
            if (ErrorHandler.Compare(fe, ErrorCode.CEVO_ERROR_ILLEGAL_DELETE))
            {
               throw ErrorHandler.CreateRepositoryException(RepositoryError.ProjectDataInUse, fe);
            }
            if (ErrorHandler.Compare(fe, ErrorCode.CEVO_SESSION_INVALID))
            {
               throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionTimeout, fe);
            }

            throw ErrorHandler.CreateRepositoryException(RepositoryError.General, fe);
         }

         // A typed fault with CustomExceptionDetail is checked separately because the exact-type
         // test above does not match it; the illegal-delete and session-invalid codes are mapped here.
         if (exception.GetType() == typeof(System.ServiceModel.FaultException<CustomExceptionDetail>))
         {
            var fews = exception as System.ServiceModel.FaultException<CustomExceptionDetail>;
            if (ErrorHandler.Compare(fews, ErrorCode.CEVO_ERROR_ILLEGAL_DELETE))
            {
               throw ErrorHandler.CreateRepositoryException(RepositoryError.ProjectDataInUse, fews);
            }
            if (ErrorHandler.Compare(fews, ErrorCode.CEVO_SESSION_INVALID))
            {
               throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionTimeout, fews);
            }

            throw ErrorHandler.CreateRepositoryException(RepositoryError.General, fews);
         }

         // Exact type again, so a subclass of the platform SystemException is not converted here
         // and reaches the final rethrow.
         if (exception.GetType() == typeof(SystemException))
         {
            var se = exception as SystemException;
            TraceSource.TraceEvent(TraceEventType.Error, 2, "ProjectRepositoryConnector::GetValidatedProjectIdentity threw system exception: {0}", se.Message);
            throw ErrorHandler.CreateFromSystemException(se);
         }

         // Anything not matched above is rethrown as the same exception object.
         throw exception;
      }
   }
}
