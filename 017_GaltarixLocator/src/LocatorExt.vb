''' <summary>Locator specific extensions.</summary>
Public Class LocatorExt

    ''' <summary>'Properties - 'type' 'name'' - caption text for properties dialog which is
    '''     created by Assistant.PropertiesDialog</summary>
    Public Shared ReadOnly Property PropertyDlgCaption(sTypeName As String, sName As String) As String
        Get
            ' sTypeName fills placeholder {0} and sName fills {1} of the localized format; a
            ' translation that drops a placeholder silently leaves that value out.
            Return String.Format(My.Resources.clsLocatorExt_lng.DlgCaptionProperties, sTypeName, sName)
        End Get
    End Property

    ''' <summary>'Properties - 'name'' - caption text for properties dialog which is 
    '''     created by Assistant.PropertiesDialog</summary>
    Public Shared ReadOnly Property PropertyDlgCaption(sName As String) As String
        Get
            ' Only {0} is supplied, so this format must not contain {1}, or String.Format
            ' throws.
            Return String.Format(My.Resources.clsLocatorExt_lng.DlgCaptionPropertiesWithoutType, sName)
        End Get
    End Property
End Class
