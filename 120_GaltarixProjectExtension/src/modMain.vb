''' <summary>
''' Shared settings and help callbacks for the add-in; the host registers the help actions
''' before any ShowHelp call.
''' </summary>
Public Module modMain
    Friend Const ROOT_NAMESPACE As String = "Galtarix.ProjectExtension"

    Public Property MsgBoxTitle As String
    ''' <summary>
    ''' The host application (the designer's main window), which the host sets at its start.
    ''' </summary>
    Public oIApplication As IApplication

    ''' <summary>The registry root of the add-in's settings: the host application's.</summary>
    Public ReadOnly Property RegRoot As String
        Get
            Return oIApplication.RegRoot
        End Get
    End Property

    Private _showHelpAction As Action(Of Integer)
    Private _showScriptHelpAction As Action(Of Integer)

    Public Sub SetHelpAction(helpAction As Action(Of Integer))
        _showHelpAction = helpAction
    End Sub

    Public Sub ShowHelp(topicId As Integer)
        ' SetHelpAction must run first, otherwise the field is Nothing and Invoke throws.
        _showHelpAction.Invoke(topicId)
    End Sub

    Public Sub SetScriptHelpAction(helpAction As Action(Of Integer))
        _showScriptHelpAction = helpAction
    End Sub

    Public Sub ShowScriptHelp(topicId As Integer)
        _showScriptHelpAction.Invoke(topicId)
    End Sub


#Region "Language Utils"
    ''' <summary>
    ''' The language that the designer shows (the culture name of its user interface, e.g. "en-US").
    ''' </summary>
    Public Function GetLanguage() As String
        Return Threading.Thread.CurrentThread.CurrentUICulture.Name
    End Function

    Public Function GetLangDisplayName(languageId As String) As String
        ' An unknown or malformed language id throws CultureNotFoundException.
        Dim kulture As New Globalization.CultureInfo(languageId)
        Return kulture.DisplayName
    End Function
#End Region

End Module
