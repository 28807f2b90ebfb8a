''' <summary>
''' The tools of the registry licence: its encryption, the network adapters' MAC addresses that bind it to this
''' machine, and the licence dongle. The licence's key and the dongle driver are the maker's and are not here: no
''' licence text can be decrypted (the licence check refuses) and no dongle is found.
''' </summary>
Public Module modRegLicTools

    ''' <summary>Decrypts a licence value in place; without the maker's key nothing decrypts, so it refuses.</summary>
    Public Function Decrypt(ByRef Text As String) As Boolean
        Return False
    End Function

    ''' <summary>Encrypts a licence value in place; without the maker's key the value stays as it is.</summary>
    Public Sub Encrypt(ByRef Text As String)
    End Sub

    ''' <summary>The MAC addresses of this machine's network adapters (loopback left out), separated by ";".</summary>
    Public Function GetMacAddresses() As String
        Dim Addresses As New List(Of String)
        For Each Adapter As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            If Adapter.NetworkInterfaceType <> System.Net.NetworkInformation.NetworkInterfaceType.Loopback Then
                Dim sMac As String = Adapter.GetPhysicalAddress().ToString()
                If sMac.Length > 0 AndAlso Not Addresses.Contains(sMac) Then Addresses.Add(sMac)
            End If
        Next
        Return String.Join(";", Addresses)
    End Function

    ''' <summary>True where one of the licence's MAC addresses is one of this machine's.</summary>
    Public Function CheckMacAddresses(ByVal LicenceMacs As String, ByVal CurrentMacs As String) As Boolean
        Dim Current As String() = CurrentMacs.Split(";"c)
        Return LicenceMacs.Split(";"c).Any(Function(m) m.Length > 0 AndAlso Current.Contains(m))
    End Function

    ''' <summary>Reads the licence dongle into the licence data; no dongle is here, so nothing is read.</summary>
    Public Sub GetDongleInfo(ByVal RegLicData As clsRegLicData)
    End Sub

End Module
