Imports Galtarix.Shared
Imports Galtarix.Cascade.Project

''' <summary>
''' Property-grid wrapper for one validation field (a text box, combo box or check box on the
''' form): its field name, place, anchoring and font, with the names and descriptions of the
''' field label settings.
''' </summary>
Public Class clsTextboxSettings
    Inherits GlobalizedObject

    Private m_oField As ValField
    Private m_Location As System.Drawing.Point
    Private m_Size As System.Drawing.Size
    Private m_Font As System.Drawing.Font
    Private m_Anchoring As System.Windows.Forms.AnchorStyles

    ''' <summary>
    ''' Set the values shown by the property pages from the stored field and its designer control.
    ''' The viewer, where given, shows the field's default area.
    ''' </summary>
    Public Sub InitFromValidationField(ByVal oProject As CscProject, ByVal oField As ValField, ByVal oViewer As Galtarix.Memphis.Viewer.AxMpsViewer)
        m_oField = oField
        m_Location = oField.Location
        m_Size = oField.Size
        m_Font = modFont.GetFont(oField.GetValidationField().FontDesc)
        m_Anchoring = CType(oField.GetValidationField().Anchoring, System.Windows.Forms.AnchorStyles)
        SetResourceManager(My.Resources.clsFieldLabelSettings_lng.ResourceManager)
    End Sub

    <GlobalizedPropertyAttribute("FieldName", Cat:="KatMisc", Description:="FieldNameDescription")>
    <ComponentModel.ReadOnly(True)>
    Public ReadOnly Property FieldName() As String
        Get
            Return m_oField.GetValidationField().FieldName
        End Get
    End Property

    <GlobalizedPropertyAttribute("Anchoring", Cat:="KatMisc", Description:="AnchoringDescription")>
    Public Property Anchoring() As System.Windows.Forms.AnchorStyles
        Get
            Return m_Anchoring
        End Get
        Set(ByVal Value As System.Windows.Forms.AnchorStyles)
            ' The project value and the designer control's Anchor are set together, so the saved
            ' layout and the preview match.
            m_Anchoring = Value
            m_oField.GetValidationField().Anchoring = Value
            m_oField.Anchor = Value
        End Set
    End Property

    <GlobalizedPropertyAttribute("Font", Cat:="KatMisc", Description:="FontDescription")>
    <System.ComponentModel.TypeConverter(GetType(modGeneral.FilteredFontConverter))>
    Public Property Font() As System.Drawing.Font
        Get
            Return m_Font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            m_Font = Value
            m_oField.GetValidationField().FontDesc = modFont.GetFontDesc(Value)
            m_oField.SetFont(Value, True)
        End Set
    End Property

    <GlobalizedPropertyAttribute("Size", Cat:="KatMisc", Description:="SizeDescription")>
    <ComponentModel.ReadOnly(True)>
    Public Property Size() As System.Drawing.Size
        Get
            Return m_Size
        End Get
        Set(ByVal Value As System.Drawing.Size)
            m_Size = Value
        End Set
    End Property

    <GlobalizedPropertyAttribute("Location", Cat:="KatMisc", Description:="LocationDescription")>
    <ComponentModel.ReadOnly(True)>
    Public Property Location() As System.Drawing.Point
        Get
            Return m_Location
        End Get
        Set(ByVal Value As System.Drawing.Point)
            m_Location = Value
        End Set
    End Property
End Class
