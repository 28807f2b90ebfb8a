Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl
Imports System.Threading
Imports Microsoft.Win32.SafeHandles

Namespace Classes
Public Class DockManagerStream
    Implements IDisposable

    Public Const FILE_ATTRIBUTE_NORMAL As Short = &H80
    Public Const INVALID_HANDLE_VALUE As Short = -1
    Public Const GENERIC_READ As UInteger = &H80000000UI
    Public Const GENERIC_WRITE As UInteger = &H40000000
    '
    ' Creation Disposition
    '
    Public Const CREATE_NEW As UInteger = 1
    Public Const CREATE_ALWAYS As UInteger = 2
    Public Const OPEN_EXISTING As UInteger = 3
    Public Const OPEN_ALWAYS As UInteger = 4
    '
    ' Share Modes
    '
    Public Const FILE_SHARE_READ As UInteger = 1
    Public Const FILE_SHARE_WRITE As UInteger = 2
    '
    ' File Attributes and Flags
    '
    Public Const FILE_FLAG_NO_BUFFERING As UInteger = &H20000000
    Public Const FILE_FLAG_WRITE_THROUGH As UInteger = &H80000000UI

    Private Const MIN_DOCK_FILE_SIZE As Integer = 5120

    Private ReadOnly _handleValue As SafeFileHandle = Nothing
    Private ReadOnly _filename As String
    Private _disposed As Boolean = False
    ''' <summary>
    ''' Call with windows share all
    ''' </summary>
    ''' <param name="lpFileName"></param>
    ''' <param name="dwDesiredAccess"></param>
    ''' <param name="dwShareMode"></param>
    ''' <param name="lpSecurityAttributes"></param>
    ''' <param name="dwCreationDisposition"></param>
    ''' <param name="dwFlagsAndAttributes"></param>
    ''' <param name="hTemplateFile"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DllImport("kernel32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Unicode, SetLastError:=True)> _
    Private Shared Function CreateFile(ByVal lpFileName As String, ByVal dwDesiredAccess As UInteger,
                                        ByVal dwShareMode As UInteger, ByVal lpSecurityAttributes As IntPtr,
                                        ByVal dwCreationDisposition As UInteger, ByVal dwFlagsAndAttributes As UInteger,
                                        hTemplateFile As IntPtr) As SafeFileHandle
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function FlushFileBuffers(hFile As SafeFileHandle) As Boolean
    End Function


    Public Sub New(filePath As String)
        If filePath Is Nothing OrElse filePath.Length = 0 Then
            Throw New ArgumentNullException("filePath")
        Else
            Dim file As New FileInfo(filePath)
            file.Directory.Create()
            _filename = filePath
            _handleValue = CreateFile(filePath, GENERIC_READ Or GENERIC_WRITE, FILE_SHARE_READ Or FILE_SHARE_WRITE _
                , IntPtr.Zero, OPEN_ALWAYS, FILE_FLAG_WRITE_THROUGH, IntPtr.Zero)

            If _handleValue.IsInvalid Then
                Marshal.ThrowExceptionForHR(Marshal.GetHRForLastWin32Error())
            End If
        End If
    End Sub

    Public ReadOnly Property Exists As Boolean
        Get
            Using stream = CreateFileStream()
                Return stream.Length > 0
            End Using
        End Get
    End Property
    ''' <summary>
    ''' Function to load the dock setup
    ''' </summary>
    ''' <param name="loadFromXmlAction">Xml load action</param>
    ''' <remarks></remarks>
    Public Sub Load(ByVal loadFromXmlAction As Action(Of Stream))
        ExecuteWithMutex(Sub() ExecuteLoad(loadFromXmlAction))
    End Sub

    ''' <summary>
    ''' Internal load function to load the dock setup
    ''' </summary>
    ''' <param name="loadFromXmlAction">Xml load action</param>
    ''' <remarks></remarks>
    Private Sub ExecuteLoad(loadFromXmlAction As Action(Of Stream))
        If Exists AndAlso ValidateDockingFile(_filename) Then
            Using stream = Me.CreateFileStream()
                loadFromXmlAction.Invoke(stream)
            End Using
        Else
            Dim bak = GetBackupDockingFilename()
            If File.Exists(bak) Then
                If ValidateDockingFile(bak) Then
                    Using stream = File.OpenRead(bak)
                        loadFromXmlAction.Invoke(stream)
                    End Using
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Used to save dock setup mainly from DockingDialogHandler. Will call ExecuteSave to do the actual save 
    ''' </summary>
    ''' <param name="saveFromXmlAction">Action that will access the layoutManager for the toolWindow</param>
    ''' <param name="backupMode">Save and create backup file mode for in case docking file gets corrupted</param>
    ''' <remarks></remarks>
    Public Sub Save(ByVal saveFromXmlAction As Action(Of Stream), ByVal backupMode As SaveModeEnum)
        ExecuteWithMutex(Sub() ExecuteSave(saveFromXmlAction, backupMode))
    End Sub

    ''' <summary>
    ''' Function to create the docking layout file and save layout from toolWindow
    ''' </summary>
    ''' <param name="saveFromXmlAction">Save action of toolWindows layout</param>
    ''' <param name="backupMode">File save mode - Allows you to create a backup or not</param>
    ''' <remarks></remarks>
    Private Sub ExecuteSave(saveFromXmlAction As Action(Of Stream), backupMode As SaveModeEnum)
        Using stream = Me.CreateFileStream()
            saveFromXmlAction.Invoke(stream)
            stream.SetLength(stream.Position)
        End Using

        FlushFileBuffers(_handleValue)

        ' record on file.
        If backupMode = SaveModeEnum.WithBackup AndAlso ValidateDockingFile(_filename) Then
            Dim bak = GetBackupDockingFilename()
            If File.Exists(bak) Then
                File.Delete(bak)
            End If

            File.Copy(_filename, bak)
        End If
    End Sub

    ''' <summary>
    ''' Function to get the backup file name for the current docking file.
    ''' Backup file is created the first time a valid docking file is created so in failure situation we can use the backup file.
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetBackupDockingFilename() As String
        Return _filename & ".bak"
    End Function

    ''' <summary>
    ''' Creates the file stream to read/write from and resets the cursor location to beginning of the stream 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateFileStream() As FileStream
        If _handleValue.IsInvalid Then
            Marshal.ThrowExceptionForHR(Marshal.GetHRForLastWin32Error())
        End If
        Dim handle As New Microsoft.Win32.SafeHandles.SafeFileHandle(_handleValue.DangerousGetHandle(), False)
        Dim stream As New FileStream(handle, FileAccess.ReadWrite)
        stream.Seek(0, SeekOrigin.Begin)
        Return stream
    End Function
    ''' <summary>
    ''' Function to execute Load function using a Mutex to prevent file from being overwritten while in use
    ''' </summary>
    ''' <param name="x">Execute Load function within an action</param>
    ''' <remarks></remarks>
    Private Sub ExecuteWithMutex(ByVal x As Action)

        Dim mutexSecurity = New MutexSecurity()

        Dim s = New System.Security.Principal.SecurityIdentifier(
                                                            System.Security.Principal.WellKnownSidType.WorldSid,
                                                            Nothing)
        Dim allowEveryoneRule =
                                        New MutexAccessRule(
                                                            s,
                                                            MutexRights.FullControl,
                                                            System.Security.AccessControl.AccessControlType.Allow)

        mutexSecurity.AddAccessRule(allowEveryoneRule)

        Dim mutexName = String.Format("Global\{0}", _filename.Replace("\", "_").Replace(":", "_"))

        Dim isCreated As Boolean
        Using mutex As Mutex = New Mutex(False, mutexName, isCreated, mutexSecurity)

            ' Wait on mutex
            Dim isAquired As Boolean = False
            Try
                Try
                    isAquired = mutex.WaitOne()
                Catch e As AbandonedMutexException
                    isAquired = True
                End Try

                x.Invoke()

            Finally
                If isAquired Then
                    mutex.ReleaseMutex()
                End If
            End Try
        End Using

    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _disposed Then

            If disposing Then
                FlushFileBuffers(_handleValue)
                _handleValue.Dispose()
            End If
            _disposed = True
        End If
    End Sub
    ''' <summary>
    ''' Function to check if a dock file is good or not  by checking size
    ''' </summary>
    ''' <param name="dockFileName">Dock file to validate</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ValidateDockingFile(ByVal dockFileName As String) As Boolean
        Dim info = New FileInfo(dockFileName)
        Return info.Length > MIN_DOCK_FILE_SIZE
    End Function

    Public Enum SaveModeEnum
        WithBackup
        NoBackup
    End Enum


End Class
End Namespace
