''' <summary>
''' Builds Infragistics tooltip info, wrapping the text in a fixed-width styled paragraph unless the
''' UI culture is Japanese or Simplified Chinese and either language registry value is non-empty.
''' </summary>
Module modMain
    Friend Const ASSEMBLY_NAME As String = "Galtarix.Locator.InvoiceEvaluator"
    ''' <summary>
    ''' Captured once when the module initializes, so later UI culture changes are not seen by
    ''' GetToolTipInfo.
    ''' </summary>
    Private m_sCulture As String = System.Threading.Thread.CurrentThread.CurrentUICulture.Name

    Private m_KeyCH As String = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(
            Galtarix.Transformation.Shared.Registry.eRegistryRoot.MACHINE, HKLM_REG_KEY_LANGUAGES, "zh-CN", String.Empty)
    Private m_KeyJA As String = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(
            Galtarix.Transformation.Shared.Registry.eRegistryRoot.MACHINE, HKLM_REG_KEY_LANGUAGES, "ja", String.Empty)
    ''' <summary>
    ''' Returns the current formatting culture, not the UI culture cached in m_sCulture, so the two
    ''' can differ.
    ''' </summary>
    Public Function GetLanguage() As String
        Return System.Threading.Thread.CurrentThread.CurrentCulture.Name
    End Function

    Friend Function GetToolTipInfo(ByVal sHeader As String, ByVal sText As String) As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        Dim ui As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo()
        ' Len of Nothing is zero, so a null or empty header leaves the title unset.
        If Len(sHeader) > 0 Then
            ui.ToolTipTitle = sHeader
        End If
        ' Either registry value is enough: culture "ja" with only the zh-CN value set still gets
        ' the unwrapped text.
        If (m_sCulture = "ja" OrElse m_sCulture = "zh-CN") And (m_KeyCH <> String.Empty OrElse m_KeyJA <> String.Empty) Then
            ui.ToolTipTextFormatted = sText
        Else
            ui.ToolTipTextFormatted = "<p style=" & """width: 300px; margin-left: 10px; margin-right: 10px;...""" & ">" & sText & "</p>"
        End If
        GetToolTipInfo = ui
    End Function
End Module
