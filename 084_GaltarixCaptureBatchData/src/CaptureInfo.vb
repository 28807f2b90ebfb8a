' Loads the Galtarix.SDK.CaptureInfo assembly at runtime and copies its site, path and locale data
' into plain string fields. The constructor runs InitCaptureInfo, which looks for the DLL first
' beside the running assembly and then in the exePath argument. It creates an instance of the
' CaptureInfo type by reflection and reads each supported getter through late binding. The created
' object is kept in m_captureInfo so SetLocale can later forward thread UI language setup to it.
' Load, type lookup and instantiation failures are logged without being thrown, and the affected
' properties stay empty.
Imports System.Reflection
Imports System.Threading

Public Class CaptureInfo
#Region "Fields"
    Private m_ExePath As String = String.Empty
    Private m_LocaleName As String = String.Empty
    Private m_LocalPath As String = String.Empty
    Private m_ServerPath As String = String.Empty
    Private m_SiteID As String = String.Empty
    Private m_SiteName As String = String.Empty
    ''' <summary>
    ''' Typed as Object so members of the dynamically loaded type can be called by late binding. It
    ''' stays Nothing when loading or instantiation fails.
    ''' </summary>
    Private m_captureInfo As Object = Nothing
#End Region
#Region "Constructors"
    ''' <summary>
    ''' The exePath argument only serves as a fallback folder for the DLL; the ExePath property
    ''' reports the value read from the loaded object instead.
    ''' </summary>
    Public Sub New(ByVal exePath As String)
        Mailroom.Logger.ApplicationLogger.LogDebug(NameOf(CaptureInfo), "CTOR", "Initialize Capture Info",
                                                Mailroom.Logger.MethodStartEnd.Start)
        InitCaptureInfo(exePath)
        Mailroom.Logger.ApplicationLogger.LogDebug(NameOf(CaptureInfo), "CTOR",
                         $"Initialize Capture Info;exepath: {exePath}", Mailroom.Logger.MethodStartEnd.[End])
    End Sub
#End Region
#Region "Properties"
    ''' <summary>
    ''' Returns the path where AscentCapture ExePath is installed
    ''' </summary>
    Public ReadOnly Property ExePath() As String
        Get
            Return m_ExePath
        End Get
    End Property

    ''' <summary>
    ''' LocaleName
    ''' </summary>
    Public ReadOnly Property LocaleName() As String
        Get
            Return m_LocaleName
        End Get
    End Property

    ''' <summary>
    ''' Returns the path for the local directory.
    ''' </summary>
    Public ReadOnly Property LocalPath() As String
        Get
            Return m_LocalPath
        End Get
    End Property

    ''' <summary>
    ''' Returns the path for the main shared directory.
    ''' </summary>
    Public ReadOnly Property ServerPath() As String
        Get
            Return m_ServerPath
        End Get
    End Property

    ''' <summary>
    ''' Returns the site ID.
    ''' </summary>
    Public ReadOnly Property SiteID() As String
        Get
            Return m_SiteID
        End Get
    End Property

    ''' <summary>
    ''' Returns the site name.
    ''' </summary>
    Public ReadOnly Property SiteName() As String
        Get
            Return m_SiteName
        End Get
    End Property
#End Region
#Region "Methods"
    ''' <summary>
    ''' Does nothing when the SDK object could not be created. Otherwise the call is resolved at run
    ''' time, and it fails there if the loaded type has no such method.
    ''' </summary>
    Public Sub SetLocale(ByVal thread As Thread)
        If m_captureInfo IsNot Nothing Then
            m_captureInfo.SetThreadUILanguage(thread)
        End If
    End Sub

    Private Sub InitCaptureInfo(ByVal exePath As String)
        Mailroom.Logger.ApplicationLogger.LogDebug(NameOf(CaptureInfo), NameOf(InitCaptureInfo), "Initializing capture info",
                                                Mailroom.Logger.MethodStartEnd.Start)

        ' Takes the folder of the running assembly by cutting the path at its last backslash. For
        ' example, "C:\App\Batch.dll" gives "C:\App".
        Dim s As String = System.Reflection.Assembly.GetExecutingAssembly().Location
        s = s.Substring(0, s.LastIndexOf("\"c))
        ' first try LDM path if we run LDM
        Dim typeName As String = "Galtarix.SDK.CaptureInfo"
        Dim className As String = "CaptureInfo"
        Dim hasError As Boolean = False
        Dim asm As Assembly = Nothing
        ' hasError records whether the first location failed, because that result decides whether
        ' the second location is tried.
        If System.IO.File.Exists(s & "\" & typeName & ".dll") Then
            Try
                Mailroom.Logger.ApplicationLogger.LogDebug(NameOf(CaptureInfo), NameOf(InitCaptureInfo),
                                             $"Loading assembly from rootpath :{s & "\Galtarix.SDK.CaptureInfo.dll"}",
                                             Mailroom.Logger.MethodStartEnd.None)
                asm = Assembly.LoadFrom(s & "\Galtarix.SDK.CaptureInfo.dll")
            Catch ex As Exception
                ' try to load from exe path
                hasError = True
                Mailroom.Logger.ApplicationLogger.LogError(NameOf(CaptureInfo), NameOf(InitCaptureInfo),
                                             $"Failed to load assembly from rootpath :{s & "\Galtarix.SDK.CaptureInfo.dll"}",
                                             Mailroom.Logger.MethodStartEnd.None)
            End Try
        Else
            hasError = True
        End If

        ' then the exePath if it exists
        If hasError AndAlso System.IO.File.Exists(exePath & "\" & typeName & ".dll") Then
            hasError = False
            Try
                Mailroom.Logger.ApplicationLogger.LogDebug(NameOf(CaptureInfo), NameOf(InitCaptureInfo),
                                             $"Loading assembly from exepath :{exePath & "\Galtarix.SDK.CaptureInfo.dll"}",
                                             Mailroom.Logger.MethodStartEnd.None)
                asm = Assembly.LoadFrom(exePath & "\Galtarix.SDK.CaptureInfo.dll")
            Catch ex As Exception
                hasError = True
                Mailroom.Logger.ApplicationLogger.LogError(NameOf(CaptureInfo), NameOf(InitCaptureInfo),
                                             $"Failed to load assembly from exepath :{exePath & "\Galtarix.SDK.CaptureInfo.dll"}",
                                             Mailroom.Logger.MethodStartEnd.None)
            End Try
        End If

        ' Proceeds only after a successful LoadFrom at either location; otherwise every field
        ' keeps its empty default.
        If Not hasError AndAlso asm IsNot Nothing Then
            Dim bLoadCapInfo As Boolean = False
            Dim capInfoAsm As System.Type = Nothing
            Try
                ' The full name is "Galtarix.SDK.CaptureInfo.CaptureInfo". This GetType
                ' overload returns Nothing for a missing type, which the next check handles.
                capInfoAsm = asm.GetType(typeName & "." & className)
            Catch excep As Exception
                ' True here skips instantiation entirely.
                bLoadCapInfo = True
            End Try

            If Not bLoadCapInfo AndAlso capInfoAsm IsNot Nothing Then
                Try
                    ' Uses the type's public parameterless constructor. A failure is logged and
                    ' leaves m_captureInfo as Nothing.
                    m_captureInfo = System.Activator.CreateInstance(capInfoAsm)
                Catch e As Exception
                    m_captureInfo = Nothing
                    Mailroom.Logger.ApplicationLogger.LogError(NameOf(CaptureInfo), NameOf(InitCaptureInfo),
                                                 "Unable to create an instance of CaptureInfo",
                                                 Mailroom.Logger.MethodStartEnd.None)
                End Try

                If m_captureInfo IsNot Nothing Then
                    ' GetMembers lists public members, so each getter is called only if the loaded
                    ' type exposes it as a public property accessor; a missing property leaves its
                    ' field empty. Exceptions from these late-bound calls are not caught here.
                    Dim methods As System.Reflection.MemberInfo() = capInfoAsm.GetMembers()
                    For Each m As MemberInfo In methods
                        Select Case m.Name
                            Case "get_SiteID"
                                m_SiteID = m_captureInfo.get_SiteID()
                            Case "get_SiteName"
                                m_SiteName = m_captureInfo.get_SiteName()
                            Case "get_ExePath"
                                m_ExePath = m_captureInfo.get_ExePath()
                            Case "get_LocaleName"
                                m_LocaleName = m_captureInfo.get_LocaleName()
                            Case "get_LocalPath"
                                m_LocalPath = m_captureInfo.get_LocalPath()
                            Case "get_ServerPath"
                                m_ServerPath = m_captureInfo.get_ServerPath()
                        End Select
                    Next
                End If
            End If
        End If
        ' Logs the final values, empty or not, so a failed load shows up as blank fields in the
        ' debug log.
        Mailroom.Logger.ApplicationLogger.LogDebug(NameOf(CaptureInfo), NameOf(InitCaptureInfo),
                                                $"SiteID: {m_SiteID};SiteName: {m_SiteName};exepath: {m_ExePath};LocaleName: {m_LocaleName};LocalPath: {m_LocalPath};ServerPath: {m_ServerPath}",
                                                Mailroom.Logger.MethodStartEnd.None)
        Mailroom.Logger.ApplicationLogger.LogDebug(NameOf(CaptureInfo), NameOf(InitCaptureInfo), "Initializing capture info",
                                                Mailroom.Logger.MethodStartEnd.[End])
    End Sub
#End Region
End Class
