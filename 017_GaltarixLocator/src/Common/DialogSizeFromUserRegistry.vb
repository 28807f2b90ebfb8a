Imports Galtarix.Transformation.Shared.Registry

Namespace Common
  ''' <summary>Class for persistent dialog location and size.</summary>
  Public Class DialogInfo

    ''' <summary>Location of the dialog.</summary>
    Friend Location As Point

    ''' <summary>Width of the dialog.</summary>
    Friend Width As Integer = -1

    ''' <summary>Height of the dialog.</summary>
    Friend Height As Integer = -1

    ''' <summary>Flag if dialog is maximized or not.</summary>
    Friend WindowMaximized As Boolean = False

    ''' <summary>Separator used in string representation.</summary>
    Private Const SEPARATOR As Char = ";"c

    ''' <summary>Takes size, location and other properties from the dialog and
    ''' returns them in string representation.</summary>
    ''' <returns>String representation of the dialog.</returns>
    Public Function FromDialog(dialog As Form) As String
      Dim bounds As Rectangle = If(dialog.WindowState = FormWindowState.Maximized, dialog.RestoreBounds, dialog.Bounds)
      Location = bounds.Location
      Width = bounds.Width
      Height = bounds.Height
      ' For a maximized dialog its restore bounds are read, so the normal location and size
      ' are kept.
      WindowMaximized = dialog.WindowState = FormWindowState.Maximized

      Return ToString()
    End Function

    ''' <summary>Applies the information from this object to the dialog.</summary>
    ''' <param name="dialog">Dialog to apply information to.</param>
    Public Sub Apply(dialog As Form)
      ' Do not create a dialog with a width or height smaller than its defined minimum size.
      If Height < dialog.MinimumSize.Height Then
        Height = dialog.MinimumSize.Height
      End If

      If Width < dialog.MinimumSize.Width Then
        Width = dialog.MinimumSize.Width
      End If

      ' The size is applied even when maximizing follows, so it becomes the restore size.
      If Not dialog.Height = Height Then
        dialog.Height = Height
      End If

      If Not dialog.Width = Width Then
        dialog.Width = Width
      End If

      If WindowMaximized Then
        ' Dialog was shown maximized last time.
        ' Maximize it on the same monitor again.
        Dim rect As New Rectangle(Location, dialog.Size)
        ' The dialog is moved to the top-left of the screen that holds the saved rectangle, so
        ' maximizing happens on that monitor.
        Dim targetScreen As Screen = Screen.FromRectangle(rect)
        Dim n As Integer = System.Array.IndexOf(System.Windows.Forms.Screen.AllScreens, targetScreen)
        dialog.Left = System.Windows.Forms.Screen.AllScreens(n).Bounds.Left
        dialog.Top = System.Windows.Forms.Screen.AllScreens(n).Bounds.Top
        dialog.WindowState = FormWindowState.Maximized
      Else
        ' Only the top-left corner is checked. If it lies off every screen, the dialog keeps the
        ' position it already has.
        If Screen.FromPoint(Location).Bounds.Contains(Location) AndAlso dialog.Location <> Location Then
          ' Location has changed and is visible. The dialog has to be moved.
          dialog.Location = Location
        End If
      End If
    End Sub

    ''' <summary>Checks if the dialog is visible.</summary>
    ''' <param name="dialog">Checks if this dialog is visible.</param>
    ''' <returns>Visible or not.</returns>
    Public Shared Function IsDialogVisible(dialog As Form) As Boolean
      Dim result As Boolean = False

      For Each currentScreen As Screen In Screen.AllScreens
        If currentScreen.Bounds.Contains(dialog.Location) Then
          result = True
        End If
      Next

      Return result
    End Function

    ''' <summary>Converts the DialogInfo object to a string.</summary>
    ''' <returns>String representation of this object apt for storing in persistent memory.</returns>
    Public Shadows Function ToString() As String
      Dim result As String = String.Empty

      result += Location.X.ToString() + SEPARATOR
      result += Location.Y.ToString() + SEPARATOR
      result += Width.ToString() + SEPARATOR
      result += Height.ToString() + SEPARATOR
      result += WindowMaximized.ToString()

      Return result
    End Function

    ''' <summary>Initializes the object from the given string.</summary>
    ''' <param name="init">String representing the object.</param>
    Public Sub FromString(init As String)
      ' The format is X;Y;Width;Height;Maximized, e.g. "100;50;800;600;True". The split runs
      ' outside the Try, so init must not be Nothing.
      Dim words() As String = init.Split(SEPARATOR)

      ' Parsing stops at the first bad or missing field; the fields before it stay set.
      Try
        Location = New Point(Convert.ToInt32(words(0)), Convert.ToInt32(words(1)))
        Width = Convert.ToInt32(words(2))
        Height = Convert.ToInt32(words(3))
        WindowMaximized = Convert.ToBoolean(words(4))
      Catch ex As Exception

      End Try
    End Sub

  End Class

  ''' <summary>Class for persistent dialog location and size.</summary>
  Public Class DialogSizeFromUserRegistry

    ''' <summary>Loads dialog information from the registry and restores it.</summary>
    ''' <param name="dialog">The dialog to restore information to.</param>
    ''' <param name="registryRoot">Registry root key of the application.</param>
    ''' <param name="registrySection">Registry key of the dialog.</param>
    ''' <param name="keyPrefix">Prefix for the keys.</param>
    Public Shared Sub Load(dialog As Form, registryRoot As String, registrySection As String, keyPrefix As String)
      Dim defaultInitObject As DialogInfo = New DialogInfo()
      ' The fallback is the form's current state, so a missing registry value comes back equal to
      ' it.
      Dim defaultInit As String = defaultInitObject.FromDialog(dialog)

      Dim init As String = RegistryAccessor.Instance.GetValue(registryRoot + "\\" + registrySection, keyPrefix, defaultInit)
      ' A stored value identical to the current form state is treated the same as having no stored
      ' value.
      If defaultInit = init Then
        ' We have no info from the user registry, center on default monitor
        dialog.StartPosition = FormStartPosition.CenterParent
      Else
        ' We have info from the user registry
        dialog.StartPosition = FormStartPosition.Manual

        Dim info As DialogInfo = New DialogInfo()
        ' Parse errors are swallowed, so unparsed fields keep -1 or False; Apply then raises -1
        ' sizes to MinimumSize.
        info.FromString(init)
        info.Apply(dialog)
      End If
    End Sub

    ''' <summary>Saves dialog information to the registry.</summary>
    ''' <param name="dialog">The dialog to save information from.</param>
    ''' <param name="registryRoot">Registry root key of the application.</param>
    ''' <param name="registrySection">Registry key of the dialog.</param>
    ''' <param name="keyPrefix">Prefix for the keys.</param>
    Public Shared Sub Save(dialog As Form, registryRoot As String, registrySection As String, keyPrefix As String)
      Dim info As DialogInfo = New DialogInfo()
      info.FromDialog(dialog)

      ' This uses the same key and value name that Load reads.
      RegistryAccessor.Instance.SetValue(registryRoot + "\\" + registrySection, keyPrefix, info.ToString())
    End Sub
  End Class
End Namespace
