Imports Galtarix.ConfigSetManager

Public Class ConfigurationSetHelper
   ''' <summary>
   ''' Returns Nothing when no set is specified. When the names differ, ignoring case, isWarning
   ''' becomes True; it is never reset to False.
   ''' </summary>
   Public Shared Function GetConfigSetLogMessage(specifiedConfigSet As String, loadedConfigSet As String, ByRef isWarning As Boolean) As String
      If String.IsNullOrEmpty(specifiedConfigSet) Then
         ' Not applicable (task not configured to use a configuration set)
         Return Nothing
      ElseIf String.IsNullOrEmpty(specifiedConfigSet) AndAlso String.IsNullOrEmpty(loadedConfigSet) Then
         ' Not applicable (the Default configuration set, i.e., the root directory (back compat.)
         Return Nothing
      End If

      If String.IsNullOrEmpty(specifiedConfigSet) Then specifiedConfigSet = ConfigurationSetListManager.DefaultConfigSetName
      ' An empty loaded name is reported as the default set. So specifying the default name while
      ' the root was loaded gives no warning.
      If String.IsNullOrEmpty(loadedConfigSet) Then loadedConfigSet = ConfigurationSetListManager.DefaultConfigSetName

      Dim result = String.Format(My.Resources.ConfigurationSetHelper_lng.LogConfigSetUsed, loadedConfigSet)

      ' Name mismatch is an indication of a program error or an invalid file system state.
      If Not String.IsNullOrEmpty(specifiedConfigSet) AndAlso
            Not String.Compare(specifiedConfigSet, loadedConfigSet, StringComparison.OrdinalIgnoreCase) = 0 Then
         isWarning = True
         result = String.Format(My.Resources.ConfigurationSetHelper_lng.LogConfigSetNotUsed, specifiedConfigSet) + " " + result
      End If

      Return result
   End Function
End Class
