Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
Imports Galtarix.Capture.BatchData
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Logger

Namespace Galtarix.Capture.Mailroom.BatchData
Partial Public Class MailroomBatch
    Inherits ACBatch

    ''' <summary>
    ''' Delegate function for Log.
    ''' </summary>
    Public Delegate Sub LogEventHandler(ByVal eType As LogLevels, ByVal strFunction As String, ByVal strError As String, ByVal bShowOnUi As Boolean)

    ''' <summary>
    ''' Delegate function to handle the request of application initialization.
    ''' </summary>
    ''' <param name="oRootXFolder">XFolder object to which the documents will be imported.</param>
    Public Delegate Sub RequestApplicationInitializeBatchEventHandler(oRootXFolder As CscXFolder)

    ''' <summary>
    ''' Describes the type of application.
    ''' </summary>
    Public Enum eModuleType
        ''' <summary>
        ''' Members take implicit values from their order, 0 through 6, so inserting or reordering
        ''' one shifts the numeric value of every later member. Server1 is 0, the default of an
        ''' unset variable.
        ''' </summary>
        Server1
        Validation
        KBModule
        Server2
        Correction
        DocumentReview
        Verification
        ''' <summary>The name under which document review (037) reports its module.</summary>
        Review = DocumentReview
    End Enum

    ''' <summary>
    ''' Enumeration of Web Client types.
    ''' </summary>
    Public Enum WebClientType
        ''' <summary>
        ''' Each value is a distinct power of two, so roles can be combined with Or and tested with
        ''' And. A new role needs the next unused bit, 16. Zero, the default, names no role.
        ''' </summary>
        WebValidation = 1
        WebVerification = 2
        WebCorrection = 4
        WebDocumentReview = 8
    End Enum

    ''' <summary>
    ''' Delegate function declaration for raising CscBatchClose event handler of Runtime Mailroom Legacy.
    ''' </summary>
    ''' <param name="oMailroomBatch">An object of subtype class inheriting class MailroomBatch.</param>
    ''' <param name="CloseMode">We get to know what type of closure type, that is whether it is to be completed or discarded.</param>
    ''' <param name="oModifiedInfo">Object of ModifiedInfo object filled with information about modifications during the batch close.</param>
    ''' <param name="bBatchError">Whether the batch is in error or not.</param>
    ''' <param name="sErrorMessage">Error message.</param>
    Public Delegate Sub DelegateRaiseEventBatchCloseEventHandler(ByVal oMailroomBatch As MailroomBatch, ByVal CloseMode As CscBatchCloseMode, ByRef oModifiedInfo As ModifiedInfo, ByRef bBatchError As Boolean, ByRef sErrorMessage As String)

    ''' <summary>Asks the host of the batch (the server mailroom) to run a batch close of this batch.</summary>
    Public Event DelegateRaiseEventBatchClose As DelegateRaiseEventBatchCloseEventHandler
End Class
End Namespace
