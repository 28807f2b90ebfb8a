Imports Galtarix.OEM

''' <summary>
''' The correction module's OEM object: the product's correction resources, loaded from a folder, and what the
''' module's windows ask of them (titles, licence, about box, help).
''' </summary>
Public Class Oemization

    Private ReadOnly _OemCorrection As IOEM_Correction

    Public Sub New(ByVal sFolder As String)
        _OemCorrection = New OEMInfo().InitCorrectionResources(sFolder, True)
    End Sub

    Public ReadOnly Property OemCorrection() As IOEM_Correction
        Get
            Return _OemCorrection
        End Get
    End Property

    Public ReadOnly Property License() As Licensing
        Get
            Return _OemCorrection.License
        End Get
    End Property

    Public ReadOnly Property ProductName() As String
        Get
            Return _OemCorrection.ProductName
        End Get
    End Property

    Public ReadOnly Property MsgBoxTitle As String
        Get
            Return _OemCorrection.MsgBoxTitle
        End Get
    End Property

    Public Sub ShowAbout(ByVal owner As Form)
        _OemCorrection.ShowAbout(owner)
    End Sub

    Public Sub ShowHelp(Optional topicId As Integer = 0)
        Call New Galtarix.Transformation.Shared.Help(_OemCorrection.ModuleShortcutName, _OemCorrection.DefaultRootHostedHelp, Function() _OemCorrection.DefaultRootHostedHelp).Show(topicId)
    End Sub

End Class
