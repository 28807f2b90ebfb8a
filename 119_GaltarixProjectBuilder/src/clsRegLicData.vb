' Holds one license record (owner name, company, MAC address list and a LicenseData50 block) and
' converts it to and from a single delimited text line. ReadFromString accepts two layouts: a
' semicolon-separated one starting with "0;" and a tab-separated one. It records which layout was
' parsed in m_DongleType and wipes the fields whenever parsing fails. WriteToString always
' produces the tab-separated layout with version 2, so its output is accepted again by the tab
' branch of the reader.
Option Strict Off
Option Explicit On

Imports Galtarix.Mailroom.Licensing

Public Class clsRegLicData
    Private Enum eDongleType
        DongleTypeUnknown
        DongleTypeAC
        DongleTypeSAL
    End Enum

    Public Name As String
    Public Company As String
    Public MacAddresses As String
    Public Valid As Boolean

    ''' <summary>
    ''' Holds expiry, dongle number, license type and feature flags; it is created once and changed
    ''' in place by Clear, SetToDemo and the reader.
    ''' </summary>
    Public LD As New LicenseData50()

    ''' <summary>
    ''' Stays Unknown until a parse branch or one of the IsDongle setters assigns it; Clear does not
    ''' reset it.
    ''' </summary>
    Private m_DongleType As eDongleType = eDongleType.DongleTypeUnknown

    Public Sub New()
        Clear(True)
    End Sub

    ''' <summary>
    ''' Passing False keeps Name and Company and resets only the license values and MAC list;
    ''' Expires gets a fixed past date rather than an empty string.
    ''' </summary>
    Public Sub Clear(ByVal ClearNameCompany As Boolean)
        If (ClearNameCompany) Then
            Name = ""
            Company = ""
        End If

        MacAddresses = ""
        Valid = False

        LD.DongleNumber = ""
        LD.Expires = "2000-01-01"
        LD.LicType = 0
    End Sub

    ''' <summary>
    ''' Expires is stored as given, without the date check the reader applies.
    ''' </summary>
    Public Sub SetToDemo(ByVal Expires As String)
        Name = "DEMO"
        Company = "DEMO"
        LD.DongleNumber = ""
        LD.Expires = Expires
        LD.LicType = LicenseType.LicenseDemo
        Valid = True

        With LD
            .LocA2iAField = True
            .LocA2iACheck = True
            .LocA2iADocument = True
            .LocTable = True
            .LocLineItemMatching = True
        End With
    End Sub

    ''' <summary>
    ''' The internal parser may assign some fields before it fails, so Clear(True) wipes them and
    ''' leaves no half-read record; ErrorMessage then holds the reason.
    ''' </summary>
    Public Function ReadFromString(ByVal LicString As String, ByRef ErrorMessage As String) As Boolean
        If (ReadFromStringInternal(LicString, ErrorMessage)) Then
            Return True
        Else
            Clear(True)
            Return False
        End If
    End Function

    Private Function ReadFromStringInternal(ByVal LicString As String, ByRef ErrorMessage As String) As Boolean
        Dim LicValues() As String
        Dim Version As Integer
        Dim Offset As Integer

        If LicString.StartsWith("0;") Then
            Offset = 7

            Try
                LicValues = Split(LicString, ";")

                ' Exactly 19 semicolon-separated fields are required, and only indices 0 to 9 are
                ' read below.
                If (LicValues.Length <> 19) Then
                    ErrorMessage = "Parsing of license failed (wrong number of values)."
                    Return False
                End If

                Version = Integer.Parse(LicValues(0))

                If (Version <> 0) Then
                    ErrorMessage = "The license version is wrong (Expected: 0 Read: " & LicValues(0) & ")."
                    Return False
                End If
            Catch ex As Exception
                ErrorMessage = "Parsing of license failed."
                Return False
            End Try

            ' Offset 7 puts the ArabicOcr flag at index 8 and the end marker at index 9.
            m_DongleType = eDongleType.DongleTypeSAL
        Else
            Offset = 6

            Try
                LicValues = Split(LicString, vbTab)

                ' The nine tab fields are: version, name, company, expiry, dongle number, license
                ' type, MACs, ArabicOcr and the end marker.
                If (LicValues.Length <> 9) Then
                    ErrorMessage = "Parsing of license failed (wrong number of values)."
                    Return False
                End If

                Version = Integer.Parse(LicValues(0))

                ' Any integer up to 2 passes here, including 0 and 1.
                If (Version > 2) Then
                    ErrorMessage = "The license version is wrong (Expected: 1 Read: " & LicValues(0) & ")."
                    Return False
                End If
            Catch ex As Exception
                ErrorMessage = "Parsing of license failed."
                Return False
            End Try

            m_DongleType = eDongleType.DongleTypeAC
        End If

        Try
            Name = LicValues(1)
            Company = LicValues(2)

            LD.Expires = LicValues(3)
            LD.DongleNumber = LicValues(4)
            ' A non-numeric type or a flag that is not "True"/"False" throws and is caught by the
            ' outer handler.
            LD.LicType = CInt(LicValues(5))
            MacAddresses = LicValues(6)

            With LD
                .ArabicOcr = Boolean.Parse(LicValues(Offset + 1))
            End With

            ' With Offset 6 this checks index 8; with Offset 7 it checks index 9.
            If (LicValues(Offset + 2) <> "END_OF_LICENSE") Then
                ErrorMessage = "Parsing of license failed (end of license not found)."
                Return False
            End If

            ' An empty expiry is accepted; the parse only checks the format, and the parsed value
            ' is not kept.
            If (Len(LD.Expires) > 0) Then
                Dim d As DateTime
                Try
                    d = DateTime.Parse(LD.Expires)
                Catch ex As Exception
                    ErrorMessage = "Parsing of expiration date failed."
                    Return False
                End Try
            End If
        Catch ex As Exception
            ErrorMessage = "Parsing of license failed."
            Return False
        End Try

        Return True
    End Function

    Public Function WriteToString() As String
        Dim Version As String

        Version = "2"

        ' Tabs are removed from the Name and Company fields themselves, so the object changes as a
        ' side effect of writing.
        Name = Replace(Name, vbTab, "")
        Company = Replace(Company, vbTab, "")

        WriteToString = Version & vbTab & Name & vbTab & Company
        WriteToString = WriteToString & vbTab & LD.Expires
        WriteToString = WriteToString & vbTab & LD.DongleNumber
        ' LicType is written as its integer value, which the reader converts back with CInt.
        WriteToString = WriteToString & vbTab & CInt(LD.LicType).ToString()
        WriteToString = WriteToString & vbTab & MacAddresses
        With LD
            WriteToString = WriteToString & vbTab & .ArabicOcr.ToString()
        End With
        WriteToString = WriteToString & vbTab & "END_OF_LICENSE"
    End Function

    ''' <summary>
    ''' True after a tab-layout parse or after this property is assigned.
    ''' </summary>
    Public Property IsDongleAC() As Boolean
        Get
            Return (m_DongleType = eDongleType.DongleTypeAC)
        End Get
        Set(ByVal Value As Boolean)
            m_DongleType = eDongleType.DongleTypeAC
        End Set
    End Property

    ''' <summary>
    ''' True after a semicolon-layout parse or after this property is assigned.
    ''' </summary>
    Public Property IsDongleSAL() As Boolean
        Get
            Return (m_DongleType = eDongleType.DongleTypeSAL)
        End Get
        Set(ByVal Value As Boolean)
            m_DongleType = eDongleType.DongleTypeSAL
        End Set
    End Property
End Class
