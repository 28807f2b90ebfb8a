' Exposes a locator alternatives dialog to COM: ShowDialog copies the two caption properties into
' a new SettingsLocatorAlternatives and passes it, with the given CscXDocField, to
' LookupLocatorAlternativesDialog.Show, returning that call's integer.
Imports Galtarix.Mailroom.Common.DbLookup
Imports Galtarix.Validation
Imports Galtarix.Cascade.XDoc
Imports Microsoft.Win32

<ComClass(LocatorAlternatives.CLASS_ID, LocatorAlternatives.INTERFACE_ID)> _
Public Class LocatorAlternatives

#Region "COM GUIDs"
    Public Const CLASS_ID As String = "5E641A89-2F7D-413e-B09D-E011C26D3274"
    Public Const INTERFACE_ID As String = "0298A61D-E26F-436a-8A61-55C9FA1E77DD"
#End Region

    Private _dialogCaption As String
    Private _groupBoxCaption As String

    Public Property DialogCaption() As String
        Get
            Return _dialogCaption
        End Get
        Set(value As String)
            _dialogCaption = value
        End Set
    End Property

    Public Property GroupBoxCaption() As String
        Get
            Return _groupBoxCaption
        End Get
        Set(value As String)
            _groupBoxCaption = value
        End Set
    End Property

    <CLSCompliant(False)> _
    Public Function ShowDialog(ByVal locatorField As CscXDocField) As Integer
        ' Settings are rebuilt on each call, so caption changes apply from the next call, and
        ' captions never set are passed on as Nothing.
        Dim settings = New SettingsLocatorAlternatives()
        settings.DialogCaption = DialogCaption
        settings.ListCaption = GroupBoxCaption
        Return LookupLocatorAlternativesDialog.Show(locatorField, settings)
    End Function

End Class
