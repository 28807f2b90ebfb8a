' Describes a source folder of documents: its path, the extensions to read, document-type flags
' and two recursion flags. It round-trips through a pipe-separated string: ToString writes
' "path|exts|doctype|recursive|asFolders", and the string constructor or FromString parses it
' back, also accepting older layouts. Setting DocType rebuilds Extensions from the flags, while
' setting Extensions directly leaves DocType unchanged. ResolveAutomaticDocType looks at the files
' on disk to choose the flags.
Option Strict On
Option Explicit On

Imports System.IO

Public Class clsTestFolder

    ''' <summary>
    ''' Each value is its own bit, so types combine; ftSource is 8 Or 16 Or 32 = 56. ftAuto maps to
    ''' no extension.
    ''' </summary>
    <Flags()> _
    Friend Enum eFileType
        ftNone = 0
        ftTIF = 8
        ftTXT = 16
        ftPDF = 32
        ftXDC = 64
        ftXFD = 128
        ftAuto = 256

        ftSource = ftTIF Or ftTXT Or ftPDF
    End Enum

    Private m_Path As String
    Private m_Extensions As String()
    Private m_DocType As eFileType
    Private m_bReadRecursive As Boolean
    Private m_bReadRecursiveAsFolders As Boolean

    ''' <summary>
    ''' DocType starts as ftNone, and Path and Extensions stay Nothing until they are assigned.
    ''' </summary>
    Public Sub New(bReadRecursive As Boolean, bReadRecursiveAsFolders As Boolean)
        m_bReadRecursive = bReadRecursive
        m_bReadRecursiveAsFolders = bReadRecursiveAsFolders
    End Sub

    Public Sub New(sReg As String)
        InitFromRegEntry(sReg)
    End Sub

    ''' <summary>
    ''' Booleans are written through CInt, so True becomes -1, e.g. "C:\Docs|tif,pdf|40|-1|0";
    ''' parsing "-1" and "0" back as Boolean gives True and False.
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim values As New List(Of String)()
        values.Add(m_Path)
        values.Add(String.Join(",", m_Extensions))
        values.Add(CStr(CInt(m_DocType)))
        values.Add(CInt(m_bReadRecursive).ToString())
        values.Add(CInt(m_bReadRecursiveAsFolders).ToString())
        Return String.Join("|", values.ToArray())
    End Function

#Region "Properties"

    Friend Property Path() As String
        Get
            Return m_Path
        End Get
        Set(Value As String)
            m_Path = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives, for example, "*.tif, *.pdf" for {"tif","pdf"} and an empty string for an empty array.
    ''' </summary>
    Friend ReadOnly Property FileMask() As String
        Get
            Dim sFileMask As [String] = String.Empty

            For i As Integer = 0 To m_Extensions.Length - 1
                If i > 0 Then
                    sFileMask += ", "
                End If
                sFileMask += [String].Format("*.{0}", m_Extensions(i))
            Next
            Return sFileMask
        End Get
    End Property

    Friend Property Extensions() As String()
        Get
            Return m_Extensions
        End Get

        Set(Value As String())
            m_Extensions = Value
        End Set
    End Property

    Friend Property DocType() As eFileType
        Get
            Return m_DocType
        End Get

        Set(Value As eFileType)
            m_DocType = Value

            ' Extensions always come out in the order tif, txt, pdf, xdc, xfd; for example 40 (8
            ' Or 32) gives {"tif","pdf"}, while ftNone or ftAuto gives an empty array.
            Dim strings As New List(Of String)()
            If (m_DocType And eFileType.ftTIF) = eFileType.ftTIF Then
                strings.Add("tif")
            End If
            If (m_DocType And eFileType.ftTXT) = eFileType.ftTXT Then
                strings.Add("txt")
            End If
            If (m_DocType And eFileType.ftPDF) = eFileType.ftPDF Then
                strings.Add("pdf")
            End If
            If (m_DocType And eFileType.ftXDC) = eFileType.ftXDC Then
                strings.Add("xdc")
            End If
            If (m_DocType And eFileType.ftXFD) = eFileType.ftXFD Then
                strings.Add("xfd")
            End If
            m_Extensions = strings.ToArray()
        End Set
    End Property

    ''' <summary>
    ''' Read the structure of the source folder.
    ''' </summary>
    Public Property ReadRecursive() As Boolean
        Get
            Return m_bReadRecursive
        End Get
        Set(Value As Boolean)
            m_bReadRecursive = Value
        End Set
    End Property

    ''' <summary>
    ''' Add a folder to the training set for every folder in the folder structure.
    ''' </summary>
    Public Property ReadRecursiveAsFolders() As Boolean
        Get
            Return m_bReadRecursiveAsFolders
        End Get
        Set(Value As Boolean)
            m_bReadRecursiveAsFolders = Value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Automatically set DocType based on the which files exist in the path.
    ''' If no files can be used by the project, the DocType property is undefined and the function returns false.
    ''' </summary>
    Public Function ResolveAutomaticDocType() As Boolean
        If String.IsNullOrEmpty(m_Path) Then
            Return False
        End If

        If Not Directory.Exists(m_Path) Then
            Return False
        End If

        ' The field is cleared directly so that the Or steps below start from no flags; each step
        ' goes through the setter and so rebuilds Extensions.
        m_DocType = eFileType.ftNone

        ' XFD files take precedence, are looked for only in the top folder, and switch both
        ' recursion flags off.
        If Directory.GetFiles(m_Path, "*.xfd").Length > 0 Then
            ReadRecursive = False
            ReadRecursiveAsFolders = False
            DocType = eFileType.ftXFD
        Else
            Dim opt As SearchOption

            If ReadRecursive = True Then
                opt = SearchOption.AllDirectories
            Else
                opt = SearchOption.TopDirectoryOnly
            End If

            ' If any XDC file exists, TIF, TXT and PDF are not considered; otherwise those three
            ' can combine, e.g. TIF and PDF files give 40.
            If Directory.GetFiles(m_Path, "*.xdc", opt).Length > 0 Then
                DocType = DocType Or eFileType.ftXDC
            Else
                If Directory.GetFiles(m_Path, "*.tif", opt).Length > 0 Then
                    DocType = DocType Or eFileType.ftTIF
                End If
                If Directory.GetFiles(m_Path, "*.txt", opt).Length > 0 Then
                    DocType = DocType Or eFileType.ftTXT
                End If
                If Directory.GetFiles(m_Path, "*.pdf", opt).Length > 0 Then
                    DocType = DocType Or eFileType.ftPDF
                End If
            End If
        End If

        ' When nothing matches, DocType still ends up ftTIF with Extensions {"tif"}, but the
        ' result is False.
        If DocType = eFileType.ftNone Then
            DocType = eFileType.ftTIF
            Return False
        End If

        Return True
    End Function

    Private Sub InitFromRegEntry(sReg As String)
        ' These defaults remain for every field that the entry string does not supply.
        m_Path = [String].Empty
        m_Extensions = New String(-1) {}
        m_DocType = eFileType.ftTIF
        m_bReadRecursive = False
        m_bReadRecursiveAsFolders = False

        If sReg.Contains("\*.") Then
            ' fix old style of extension definition: "C:\*.tif;*.xdc"
            sReg = sReg.Replace("\*.", "|")
            ' For example "C:\*.tif;*.xdc" becomes "C:|tif;*.xdc", splits at index 2 into "C:|"
            ' and "tif;*.xdc", and ends as "C:|tif,xdc".
            Dim i As Integer = sReg.IndexOf("|")
            Dim s As String = sReg.Substring(0, i + 1)
            Dim ext As String = sReg.Substring(i + 1)
            sReg = s & ext.Replace(";*.", ",").Replace(";", ",")
        End If

        Dim aParts As String() = sReg.Split("|"c)

        If aParts.Length >= 1 Then
            m_Path = aParts(0)
        End If

        If aParts.Length >= 2 Then
            m_Extensions = aParts(1).Split(","c)
        End If

        If aParts.Length >= 3 Then
            ' The third field is numeric text, e.g. "40" gives ftTIF Or ftPDF.
            m_DocType = CType(aParts(2), eFileType)
        End If

        If aParts.Length >= 4 Then
            m_bReadRecursive = CType(aParts(3), Boolean)
        End If

        If aParts.Length >= 5 Then
            m_bReadRecursiveAsFolders = CType(aParts(4), Boolean)
        End If

        ' Older single-type codes 1, 2, 4, 5 and 6 are mapped to flags; none of them equals a
        ' current flag value, which starts at 8.
        If m_DocType = CType(1, eFileType) Then
            m_DocType = eFileType.ftTIF
        ElseIf m_DocType = CType(2, eFileType) Then
            m_DocType = eFileType.ftTXT
        ElseIf m_DocType = CType(4, eFileType) Then
            m_DocType = eFileType.ftXDC
        ElseIf m_DocType = CType(5, eFileType) Then
            m_DocType = eFileType.ftXFD
        ElseIf m_DocType = CType(6, eFileType) Then
            m_DocType = eFileType.ftAuto
        End If
    End Sub

    Friend Shared Function FromString(Value As String) As clsTestFolder
        Return New clsTestFolder(Value)
    End Function

    Friend Function AreExtensionsEqual(Other As clsTestFolder) As Boolean
        ' The comparison is by position, so {"tif","pdf"} and {"pdf","tif"} count as different.
        If m_Extensions.Length <> Other.Extensions.Length Then
            Return False
        End If

        For i As Integer = 0 To m_Extensions.Length - 1
            If m_Extensions(i) <> Other.Extensions(i) Then
                Return False
            End If
        Next
        Return True
    End Function

End Class
