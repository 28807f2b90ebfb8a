' Backs the property grid for one field label in either the form designer or the folder panel
' designer. One of the two InitFromValidationFieldLabel overloads must run first. It records the
' label control, copies its place, size, font and anchoring into fields, and fetches the
' display-name localizations of the field the label names. The Anchoring and Font setters push
' changes both to the stored label settings and to the on-screen control, while RTL goes straight
' to the stored settings. TranslationsModified marks whichever designer was given as modified and
' then refreshes the label.
Imports Galtarix.Shared
Imports Galtarix.Cascade.Project

Partial Public Class clsFieldLabelSettings
    Inherits GlobalizedObject
    Private m_Location As System.Drawing.Point
    Private m_Size As System.Drawing.Size
    Private m_oFieldLabel As ValFieldLabel
    Private m_Font As System.Drawing.Font
    Private m_Anchoring As System.Windows.Forms.AnchorStyles
    Private m_oDisplayNamesLocalizations As CscLocalizations
    Private m_oFormDesigner As ctlFormDesigner
    Private m_oPanelDesigner As ctlFolderPanelDesigner

    ' ********************************************************************************************************************************
    ' subroutine InitFromValidationFieldLabel
    '
    ' description : Set the values shown by the property pages from CSC cascade settings
    ' ********************************************************************************************************************************
    Public Sub InitFromValidationFieldLabel(ByVal oClass As CscClass, ByVal oDFF As ValFieldLabel, ByVal oDesigner As ctlFormDesigner)
        ' Only the form designer is kept here, and m_oPanelDesigner stays as it was.
        ' TranslationsModified checks both to know which designer to mark.
        m_oFormDesigner = oDesigner
        InternalInitFromValidationFieldLabel(oDFF)

        Dim sFieldName As String = oDFF.GetValidationFieldLabel.FieldName
        ' The localizations come from the class field whose name the label carries, not from the
        ' label itself.
        m_oDisplayNamesLocalizations = oClass.Fields.ItemByName(sFieldName).DisplayNameLocalizations
    End Sub


    ' ********************************************************************************************************************************
    ' subroutine InitFromValidationFieldLabel
    '
    ' description : Set the values shown by the property pages from CSC cascade settings
    ' ********************************************************************************************************************************
    Public Sub InitFromValidationFieldLabel(ByVal oFolderDef As CscFolderDef, ByVal oDFF As ValFieldLabel, ByVal oDesigner As ctlFolderPanelDesigner)
        ' This is the folder-panel counterpart. Only the panel designer is kept, and the field is
        ' looked up among the folder's fields instead of a class's fields.
        m_oPanelDesigner = oDesigner
        InternalInitFromValidationFieldLabel(oDFF)

        Dim sFieldName As String = oDFF.GetValidationFieldLabel.FieldName
        m_oDisplayNamesLocalizations = oFolderDef.FolderFields.ItemByName(sFieldName).DisplayNameLocalizations
    End Sub

    Friend ReadOnly Property DisplayNamesLocalizations() As CscLocalizations
        Get
            Return m_oDisplayNamesLocalizations
        End Get
    End Property

    ''' <summary>
    ''' Takes the label's place, font and anchoring, which both Init overloads share.
    ''' </summary>
    Private Sub InternalInitFromValidationFieldLabel(ByVal oDFF As ValFieldLabel)
        m_oFieldLabel = oDFF
        m_Location = oDFF.Location
        m_Size = oDFF.Size
        m_Font = oDFF.UltraLabel1.Font
        ' The stored anchoring is cast straight to AnchorStyles, so its flags are read as the
        ' WinForms anchor bits. The Anchoring setter writes it back the same way.
        m_Anchoring = CType(oDFF.GetValidationFieldLabel().Anchoring, System.Windows.Forms.AnchorStyles)
        SetResourceManager(My.Resources.clsFieldLabelSettings_lng.ResourceManager)
    End Sub

    ''' <summary>
    ''' Transaltions was modified and we gotta update the label.
    ''' </summary>
    Friend Sub TranslationsModified(ByVal sFieldName As String)
        ' Which designer is set depends on the Init overload that ran, and the other is Nothing.
        ' Each is therefore checked before being marked modified.
        If Not m_oFormDesigner Is Nothing Then
            m_oFormDesigner.SetModified()
        End If

        If Not m_oPanelDesigner Is Nothing Then
            m_oPanelDesigner.SetModified()
        End If

        ' This runs after the designer is flagged. m_oFieldLabel is used unchecked, so one Init
        ' overload must have run first.
        m_oFieldLabel.UpdateFromValidationFieldLabel()
    End Sub

    ' ********************************************************************************************************************************
    ' subroutine Anchoring
    '
    ' description : Which borders in the designer should the label be anchored to ?
    ' ********************************************************************************************************************************
    <GlobalizedPropertyAttribute("Anchoring", Cat:="KatMisc", Description:="AnchoringDescription")>
    Public Property Anchoring() As System.Windows.Forms.AnchorStyles
        Get
            Return m_Anchoring
        End Get
        Set(ByVal Value As System.Windows.Forms.AnchorStyles)
            ' Three copies are kept in step: the cached value the grid reads back, the stored
            ' label settings, and the control's Anchor. Setting Anchor makes the designer apply
            ' the new anchoring at once.
            m_Anchoring = Value

            Dim oFieldLabel As CscValidationFieldLabel
            oFieldLabel = m_oFieldLabel.GetValidationFieldLabel()
            oFieldLabel.Anchoring = Value

            m_oFieldLabel.Anchor = Value
        End Set
    End Property

    <GlobalizedPropertyAttribute("FieldName", Cat:="KatMisc", Description:="FieldNameDescription")> _
    <ComponentModel.ReadOnly(True)> _
    Public ReadOnly Property FieldName() As String
        Get
            ' Read from the stored label on each access rather than cached.
            Return m_oFieldLabel.GetValidationFieldLabel().FieldName
        End Get
    End Property


    ''' <summary>
    ''' The text to show preceding the field.
    ''' </summary>
    <GlobalizedPropertyAttribute("Text", Cat:="KatMisc", Description:="TextDescription"), _
     System.ComponentModel.Editor(GetType(clsLocalizations), _
     GetType(System.Drawing.Design.UITypeEditor))> _
    <ComponentModel.ReadOnly(True)> _
    Public ReadOnly Property Text() As String
        Get
            ' The grid cannot type into this property; the Editor attribute attaches
            ' clsLocalizations as its value editor.
            Return m_oFieldLabel.GetValidationFieldLabel().Text
        End Get
    End Property


    ' ********************************************************************************************************************************
    ' subroutine Size
    '
    ' description : The size of the field
    ' ********************************************************************************************************************************
    <GlobalizedPropertyAttribute("Size", Cat:="KatMisc", Description:="SizeDescription")> _
    <ComponentModel.ReadOnly(True)> _
    Public Property Size() As System.Drawing.Size
        Get
            Return m_Size
        End Get
        Set(ByVal Value As System.Drawing.Size)
            ' Only the cached copy changes. Neither the control nor the stored label settings are
            ' resized here, and the grid shows the property as read-only.
            m_Size = Value
        End Set
    End Property

    ' ********************************************************************************************************************************
    ' subroutine Location
    '
    ' description : The location of the field
    ' ********************************************************************************************************************************
    <GlobalizedPropertyAttribute("Location", Cat:="KatMisc", Description:="LocationDescription")> _
    <ComponentModel.ReadOnly(True)> _
    Public Property Location() As System.Drawing.Point
        Get
            Return m_Location
        End Get
        Set(ByVal Value As System.Drawing.Point)
            ' Like Size, this updates only the cached copy; the control is not moved.
            m_Location = Value
        End Set
    End Property

    ' ********************************************************************************************************************************
    ' subroutine Font
    '
    ' description : The font of the label.
    ' ********************************************************************************************************************************
    <GlobalizedPropertyAttribute("Font", Cat:="KatMisc", Description:="FontDescription")> _
    <System.ComponentModel.TypeConverter(GetType(modGeneral.FilteredFontConverter))> _
    Public Property Font() As System.Drawing.Font
        Get
            Return m_Font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            m_Font = Value

            Dim oFieldLabel As CscValidationFieldLabel
            oFieldLabel = m_oFieldLabel.GetValidationFieldLabel()
            ' The stored settings take a font description built by modFont.GetFontDesc before the
            ' control is touched.
            oFieldLabel.FontDesc = modFont.GetFontDesc(Value)

            ' If applying the font to the control fails, the error is shown in a message box
            ' instead of leaving the setter with an exception. The cached value and stored
            ' description are already updated by then.
            Try
                m_oFieldLabel.SetFont(Value)
            Catch ex As System.Exception
                MsgBox(ex.Message, , m_sMsgBoxTitle)
            End Try

        End Set
    End Property

    ' ********************************************************************************************************************************
    ' subroutine RTL
    '
    ' description : Orientation of text is right to left
    ' ********************************************************************************************************************************
    <GlobalizedPropertyAttribute("RTL", Cat:="KatMisc", Description:="RTLDescription")> _
    Public Property RTL() As Boolean
        Get
            ' There is no cached field. RTL is read from and written to the stored label settings
            ' on each access, and the control is not refreshed here.
            Dim oFieldLabel As CscValidationFieldLabel
            oFieldLabel = m_oFieldLabel.GetValidationFieldLabel()
            RTL = oFieldLabel.RTL
        End Get
        Set(ByVal Value As Boolean)
            Dim oFieldLabel As CscValidationFieldLabel
            oFieldLabel = m_oFieldLabel.GetValidationFieldLabel()
            oFieldLabel.RTL = Value
        End Set
    End Property


End Class
