Imports Microsoft.Win32

''' <summary>
''' Keeps a dialog's place and size per user in the registry (HKCU, under the section and sub-section the dialog
''' names), so that it opens where it was closed.
''' </summary>
Friend Class ApplicationSettings

    Public Shared Sub RestoreApplicationSettings(ByVal dialog As Form, ByVal section As String, ByVal subSection As String)
        Using key As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(section & subSection)
            If key Is Nothing Then Return
            Dim bounds As New Rectangle(CInt(key.GetValue("Left", dialog.Left)), CInt(key.GetValue("Top", dialog.Top)),
                                        CInt(key.GetValue("Width", dialog.Width)), CInt(key.GetValue("Height", dialog.Height)))
            ' A place that no screen shows any more (another monitor setup) is not restored.
            If Screen.AllScreens.Any(Function(s) s.WorkingArea.IntersectsWith(bounds)) Then
                dialog.StartPosition = FormStartPosition.Manual
                dialog.Bounds = bounds
            End If
        End Using
    End Sub

    Public Shared Sub SaveApplicationSettings(ByVal dialog As Form, ByVal section As String, ByVal subSection As String)
        If dialog.WindowState <> FormWindowState.Normal Then Return
        Using key As RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(section & subSection)
            key.SetValue("Left", dialog.Left)
            key.SetValue("Top", dialog.Top)
            key.SetValue("Width", dialog.Width)
            key.SetValue("Height", dialog.Height)
        End Using
    End Sub

End Class
