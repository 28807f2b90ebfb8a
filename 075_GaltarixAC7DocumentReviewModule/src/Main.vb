Imports System.IO
Imports Galtarix.OEM

''' <summary>
''' What the module's dialogs read of its Main (the part holds no Main: its start and window are the older copies of
''' 037's): the product's OEM object, loaded from beside this assembly on first use as 037's Oemization loads it, and
''' the private folder of the help files.
''' </summary>
Friend Module Main

    Friend m_sPrivateFolder As String = String.Empty

    Private _oem As IOEM_DocumentReview

    Friend ReadOnly Property m_IOEM As IOEM_DocumentReview
        Get
            If _oem Is Nothing Then
                _oem = New OemInfo().InitDocumentReviewResources(Path.GetDirectoryName(GetType(Main).Assembly.Location), True)
            End If
            Return _oem
        End Get
    End Property

End Module
