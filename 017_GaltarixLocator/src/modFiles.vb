' File-system helpers for the locator: probing whether a location is writable, rejecting names
' with reserved path characters, deleting and creating folder trees, copying files, mirroring a
' folder tree into project classes, and building temp or collision-free filenames. The routines
' share no state; each works only from its arguments and the disk, and the second unique-name
' variant also consults the documents of an XFolder.
Option Explicit On
Option Strict On

Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports System.IO

Public Module modFiles

    Public Const TIF As String = "tif"
    Public Const TXT As String = "txt"
    Public Const XDC As String = "xdc"
    Public Const XFD As String = "xfd"

    ''' <summary>
    ''' The dotted forms match what IO.Path.GetExtension returns, while the bare forms above lack
    ''' the dot.
    ''' </summary>
    Public Const DOT_TIF As String = ".tif"
    Public Const DOT_TXT As String = ".txt"
    Public Const DOT_XDC As String = ".xdc"
    Public Const DOT_XFD As String = ".xfd"

    Public Function IsPathWriteable(Fullname As String) As Boolean
    Dim test As String
    Dim i As Integer
    Dim len As Integer
    Dim Sw As StreamWriter = Nothing

        ' Everything from the last dot onward is replaced with ".tst", so "C:\out\a.tif" is probed
        ' as "C:\out\a.tst", in the same folder as the real target.
        i = Fullname.LastIndexOf(".")
        len = Fullname.Length() - i
        test = Fullname.Remove(i, len) & ".tst"

        ' Any failure to create the probe, such as a missing folder or denied access, returns
        ' False; Sw is still Nothing when CreateText throws, hence the guard before Close.
        Try
            Sw = File.CreateText(test)
        Catch ex As Exception
            Try
                If Sw IsNot Nothing Then
                Sw.Close()
            End If
            Catch ex1 As Exception
            End Try
            Return False
        End Try

        ' The probe is closed before deletion so its own handle cannot block the delete; a failed
        ' delete is ignored and the result stays True.
        Sw.Close()
        If File.Exists(test) Then
            Try
                File.Delete(test)
            Catch ex As Exception
            End Try
        End If

        Return True

    End Function

    ''' <summary>
    ''' Rejects a name containing any of \ / : * ? " &lt; &gt; |; InStr returns 0 when absent, so an
    ''' empty string passes.
    ''' </summary>
    Public Function IsValidFilename(f As String) As Boolean

        If InStr(f, "\") > 0 Then
            Return False
        End If
        If (InStr(f, "/") > 0) Then
            Return False
        End If
        If (InStr(f, ":") > 0) Then
            Return False
        End If
        If (InStr(f, "*") > 0) Then
            Return False
        End If
        If (InStr(f, "?") > 0) Then
            Return False
        End If
        If (InStr(f, """") > 0) Then
            Return False
        End If
        If (InStr(f, "<") > 0) Then
            Return False
        End If
        If (InStr(f, ">") > 0) Then
            Return False
        End If
        If (InStr(f, "|") > 0) Then
            Return False
        End If

        Return True

    End Function

    Public Sub DeleteFolderRecursive(path As String, ByRef DeleteBaseFolder As Boolean)
    Dim di, d As DirectoryInfo
    Dim fi As FileInfo

        ' Paths of three characters or fewer, such as "C:\", return without touching anything, so
        ' a drive root is never emptied.
        If (Len(path) <= 3) Then
            Return
        End If

        di = New DirectoryInfo(path)
        For Each d In di.GetDirectories()
            ' Subfolders are always removed along with their contents; only the top-level folder
            ' honours DeleteBaseFolder.
            DeleteFolderRecursive(d.FullName, True)
        Next
        For Each fi In di.GetFiles()
            fi.Delete()
        Next
        If DeleteBaseFolder Then
            di.Delete()
        End If

    End Sub

    Public Sub CopyFileWithoutAttributes(sSource As String, sTarget As String)
        File.Copy(sSource, sTarget, True)
        Dim fi As FileInfo = New FileInfo(sTarget)
        ' The copy overwrites any existing target; if it arrives read-only, its attributes are
        ' reset to Normal, which clears every other attribute too.
        If (fi.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
            fi.Attributes = FileAttributes.Normal
        End If
    End Sub

    Public Sub CreatePathRecursive(ByRef path As String)
    Dim parent As DirectoryInfo

        If Directory.Exists(path) Then
            Return 
        End If

        ' Recursion climbs to the nearest existing ancestor, then each missing level is created on
        ' the way back down.
        parent = Directory.GetParent(path)
        If parent Is Nothing Then
           Directory.CreateDirectory(path)
        End If
        CreatePathRecursive(parent.FullName)
        Directory.CreateDirectory(path)

    End Sub

    ''' <summary>
    ''' Each subfolder name becomes a class whose parent is its containing folder's class (RootClass
    ''' at the top); names already defined are not added again but their subfolders are still
    ''' walked, and the count sums new classes at every depth.
    ''' </summary>
    Public Function AddClassesFromDir(ByRef BaseFolder As String, ByRef Project As CscProject, ByRef RootClass As String) As Integer
    Dim RootClass1 As String
    Dim DefinedClass1 As CscClass
    Dim di, d As DirectoryInfo
    Dim Count As Integer

        Count = 0
        di = New DirectoryInfo(BaseFolder)
        For Each d In di.GetDirectories()
            RootClass1 = d.Name
            On Error Resume Next
            DefinedClass1 = Project.get_ClassByName(RootClass1)
            If DefinedClass1 Is Nothing Then
                Project.AddClass(RootClass1, RootClass)
                Count = Count + 1
            End If
            Count = Count + AddClassesFromDir(d.FullName, Project, RootClass1)
        Next

        Return Count

    End Function

    Public Function CreateTempFilename(ByVal OrgFilename As String) As String

        ' The result keeps the original file name but places it in the temp folder, without
        ' checking whether that file already exists.
        CreateTempFilename = IO.Path.GetTempPath()
        CreateTempFilename = CreateTempFilename & "\" & IO.Path.GetFileName(OrgFilename)

    End Function

    Public Function CreateUniqueFilename(ByVal Filename As String) As String
    Dim Count As Integer = 0
    Dim sPotentialFilename As String, sExtension As String, sNameWithoutExt As String

        If Not IO.File.Exists(Filename) Then
            Return Filename
        End If

        ' For an existing "C:\d\scan.tif" the candidates are "C:\d\scan_0.tif", "C:\d\scan_1.tif"
        ' and so on, and the first one not on disk is returned.
        sNameWithoutExt = IO.Path.GetDirectoryName(Filename) & CType(IO.Path.DirectorySeparatorChar, String) & IO.Path.GetFileNameWithoutExtension(Filename)
        sExtension = IO.Path.GetExtension(Filename)
        Do
            sPotentialFilename = sNameWithoutExt & "_" & Count.ToString() & sExtension
            Count = Count + 1
        Loop While (IO.File.Exists(sPotentialFilename))

        Return sPotentialFilename
    End Function

    Public Function CreateUniqueFilename(ByVal Filename As String, ByVal XRootFolder As CscXFolder) As String
        Dim Count As Integer = 0
        Dim sPotentialFilename As String, sExtension As String, sNameWithoutExt As String

        ' A name counts as taken when it exists on disk or matches the FileName of any document in
        ' XRootFolder.
        If (Not IO.File.Exists(Filename)) AndAlso (Not FilenameExistsInFolder(Filename, XRootFolder)) Then
            Return Filename
        End If

        sNameWithoutExt = IO.Path.GetDirectoryName(Filename) & CStr(IO.Path.DirectorySeparatorChar) & IO.Path.GetFileNameWithoutExtension(Filename)
        sExtension = IO.Path.GetExtension(Filename)
        Do
            sPotentialFilename = sNameWithoutExt & "_" & Count.ToString() & sExtension
            Count = Count + 1
        Loop While (IO.File.Exists(sPotentialFilename)) OrElse (FilenameExistsInFolder(sPotentialFilename, XRootFolder))

        Return sPotentialFilename
    End Function

    Public Function FilenameExistsInFolder(ByVal Filename As String, ByVal XRootFolder As CscXFolder) As Boolean
        ' Documents are scanned by global index from 0 to the total count minus one, comparing
        ' full names with case-sensitive string equality.
        For Count As Integer = 0 To XRootFolder.GetTotalDocumentCount() - 1 Step 1
            If XRootFolder.GetDocInfoByGlobalIndex(Count).FileName = Filename Then
                Return True
            End If
        Next
        Return False
    End Function


End Module
