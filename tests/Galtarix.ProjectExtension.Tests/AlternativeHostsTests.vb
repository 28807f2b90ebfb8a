Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension
Imports Infragistics.Win.Misc

' The alternative hosts of a remote fuzzy database (dlgRemoteFuzzyDBAlternativeHosts), opened from its settings dialog
' with the primary host and the alternatives that the database holds; the hosts read back from it after it closes.
Public Class AlternativeHostsTests

    Public Sub New()
        Host.Start()
    End Sub

    <Fact>
    Public Sub AlternativeHostWithItsOwnCredentials_ReadBackAfterTheDialog_KeepsItsCredentials()
        Dim primary As New FuzzyDatabaseHost("primary", 22000, CscRemoteFuzzyDBMode.eRemoteAnyDB, "", New CscNetworkCredentialClass() With {.UserName = "capture"})
        Dim alternative As New FuzzyDatabaseHost("backup", 22001, CscRemoteFuzzyDBMode.eRemoteValidationDB, "", New CscNetworkCredentialClass() With {.UserName = "reader", .Password = "secret"})
        Dim hosts As New List(Of FuzzyDatabaseHost) From {alternative}
        Dim dialog As New dlgRemoteFuzzyDBAlternativeHosts()

        Host.Run(
            Function() dialog.Run(Nothing, "Vendors", primary, hosts),
            Function()
                If Host.Shown(Of dlgRemoteFuzzyDBAlternativeHosts)() Is Nothing Then Return False
                Host.Find(Of UltraButton)(dialog, "btnCancel").PerformClick()
                Return True
            End Function)
        dialog.GetChangedDB(primary, hosts)

        Assert.Equal({"backup"}, hosts.Select(Function(h) h.ServerName).ToArray())
        Assert.Equal("reader", hosts(0).Credentials.UserName)
        Assert.Equal("secret", hosts(0).Credentials.Password)
    End Sub

End Class
