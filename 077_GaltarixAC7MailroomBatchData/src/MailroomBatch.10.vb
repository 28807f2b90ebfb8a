' Declares a handler signature that takes the root folder, plus two enums used by the batch class.
Option Explicit On 


Imports Galtarix.AC7.BatchData
Imports Galtarix.Cascade.XDoc

Partial Public Class MailroomBatch
    Inherits ACBatch
#Region " Public Enums and Types "
#End Region

    Public Delegate Sub RequestApplicationInitializeBatchEventHandler(ByVal oRootXFolder As CscXFolder)

    ''' <summary>
    ''' Each value is its own bit, so tmWebValidation Or tmWebCorrection gives 5.
    ''' </summary>
    Public Enum WebClientType
        tmWebValidation = 1
        tmWebVerification = 2
        tmWebCorrection = 4
        tmWebDocumentReview = 8
    End Enum


    ''' <summary>
    ''' Unnumbered members count up from 0, so ModuleTypeVerification is 6.
    ''' </summary>
    Public Enum eModuleType As Integer
        ModuleTypeServer1
        ModuleTypeValidation
        ModuleTypeKBModule
        ModuleTypeServer2
        ModuleTypeCorrection
        ModuleTypeDocumentReview
        ModuleTypeVerification
    End Enum
End Class
