Option Explicit On
Option Strict On

Public Module modMain

   Friend Const ROOT_NAMESPACE As String = "Galtarix.Shared"
   Friend Const MENU_CUSTOMISATION_DIR As String = "Customization"
   Private _appTitle As String

   Public Sub InitAppInfo(ByVal appTitle As String)
      _appTitle = appTitle
   End Sub

   ''' <summary>
   ''' Also keeps where the web help's root folder is stored: the HKLM key and its value name, which
   ''' callers hand on to modHelp.ShowWebHelp.
   ''' </summary>
   Public Sub InitAppInfo(ByVal appTitle As String, ByVal regHelpKey As String, ByVal regHelpValueName As String)
      _appTitle = appTitle
      _regHelpKey = regHelpKey
      _regHelpValueName = regHelpValueName
   End Sub

   Private _regHelpKey As String
   Private _regHelpValueName As String

   Public ReadOnly Property RegHelpKey() As String
      Get
         Return _regHelpKey
      End Get
   End Property

   Public ReadOnly Property RegHelpValueName() As String
      Get
         Return _regHelpValueName
      End Get
   End Property

   Public ReadOnly Property AppTitle() As String
      Get
         Return _appTitle
      End Get
   End Property


   ''' <summary>
   ''' Calculates a ComboBox's drop-down width based on the longest string in its items collection. 
   ''' </summary>
   ''' <param name="cbo">The ComboBox whose DropDownWidth will be set</param>
   Public Sub AutoDropDownWidth(ByVal cbo As ComboBox)
      Dim g As Graphics = cbo.CreateGraphics ' Graphics object to use for MeasureString
      'S0684620 - see if the ComboBox is data-bound
      Dim bBound As Boolean = (Not (cbo.DataSource Is Nothing)) AndAlso (cbo.DisplayMember <> "")
      Dim sItem As String
      Dim Width As Integer
      Dim maxWidth As Integer = 0  ' Tracks longest string width

      For i As Integer = 0 To cbo.Items.Count - 1
         ' S0684620 - get the item based on if bBound method
         If bBound Then
            sItem = DirectCast(CType(cbo.Items(i), System.Data.DataRowView).Item(cbo.DisplayMember), String)
         Else
            sItem = DirectCast(cbo.Items(i), String)
         End If
         Width = CInt(g.MeasureString(sItem, cbo.Font).Width)
         If Width > maxWidth Then
            maxWidth = Width
         End If
      Next
      g.Dispose()

      maxWidth += 16 ' Add some extra width to accommodate margin and scrollbar thumb 
      cbo.DropDownWidth = Math.Max(maxWidth, cbo.Width)
   End Sub

   ''' <summary>
   ''' Determine if form on is at least partially on screen 
   ''' </summary>
   ''' <param name="oForm"></param>
   ''' <returns></returns>
   ''' <remarks>Shared with Registry.exe</remarks>
   Public Function IsWindowVisible(ByVal oForm As Form) As Boolean
      Dim rect As Rectangle
      If oForm.WindowState = FormWindowState.Maximized Then
         rect = Windows.Forms.SystemInformation.VirtualScreen
         If rect.Contains(oForm.Location.X + oForm.Size.Width \ 2, oForm.Location.Y + oForm.Size.Height \ 2) = False And _
         rect.Contains(oForm.Location.X + oForm.Size.Width - 8, oForm.Location.Y + 8) = False Then
            Return False
         End If
      Else
         rect = Windows.Forms.SystemInformation.VirtualScreen
         If rect.Contains(oForm.Location) = False And rect.Contains(oForm.Location.X + oForm.Size.Width, oForm.Location.Y) = False Then
            Return False
         End If
      End If

      Return True
   End Function

   Public Function IsPointVisible(ByVal X As Integer, ByVal Y As Integer) As Boolean
      Dim rect As Rectangle
      rect = Windows.Forms.SystemInformation.VirtualScreen
      If rect.Contains(X, Y) = True Then
         Return True
      Else
         Return False
      End If
   End Function

   Public Sub MakeSureWindowIsVisible(ByVal oForm As Form)
      If IsWindowVisible(oForm) Then
         Exit Sub
      End If

      'If window is maximized and not visible -> reset it to an optimize location and size
      If oForm.WindowState = FormWindowState.Maximized Then
         oForm.WindowState = FormWindowState.Normal
         oForm.Location = New Point(0, 0)
         oForm.WindowState = FormWindowState.Maximized
      Else
         'Width, Height, and window state are still unchanged
         oForm.StartPosition = FormStartPosition.WindowsDefaultLocation
      End If
   End Sub

   ''' <summary>
   ''' The temporary copy of a page image that GetTempCopy writes (one a process); its caller deletes it when done.
   ''' </summary>
   Public ReadOnly TempFileName As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "GaltarixPage" & Process.GetCurrentProcess().Id.ToString() & ".tif")

   ''' <summary>
   ''' Writes the page's black and white image (after the color conversion) to TempFileName as TIFF and gives its name.
   ''' </summary>
   Public Function GetTempCopy(ByVal page As Galtarix.Cascade.XDoc.ICscCDocPage, ByVal colorConversion As Galtarix.Cascade.XDoc.ICscColorConversion) As String
      DirectCast(page.GetBitonalImage(colorConversion), Galtarix.Cascade.Image.ICscImage).Save(TempFileName, Galtarix.Cascade.XDoc.CscImageFileFormat.CSC_IMAGE_FILE_FORMAT_TIFF)
      Return TempFileName
   End Function

   Public Enum Tasks
      tasknext
      taskAbort
      taskContinuous
   End Enum
End Module
