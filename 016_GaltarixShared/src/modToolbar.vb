Imports System.Text.RegularExpressions
Imports Galtarix.Transformation.Shared
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Transformation.Shared.Registry

Public Module modToolbar

   Private m_sAlphabet() As String = New String() _
   {"A", "B", "C", "D", "E", "F", "G", "H",
    "I", "J", "K", "L", "M", "N", "O", "P",
    "Q", "R", "S", "T", "U", "V", "W", "X",
    "Y", "Z"}

   Private m_sCulture As String = Threading.Thread.CurrentThread.CurrentUICulture.Name
   Private m_KeyCH As String = ""  'Accelerator key written in BDE for zh-CN
   Private m_KeyJA As String = ""  'Acceleratory key written in BDE for ja

   ''' <summary>
   ''' Defines accelerator keys for toolbars and menus
   ''' </summary>
   ''' <param name="utm">The toolbar manager in question</param>
   ''' <param name="sRegRootLanguages">Registry root key to look for entries for the Asian accelerator keys.</param>
   ''' <remarks>Makes sure that accelerators can be defined once or multiple
   ''' times without creating multiple underscores.</remarks>
   Public Sub DefineAcceleratorKeys(ByVal utm As UltraToolbarsManager, ByVal sRegRootLanguages As String)
      m_KeyCH = RegistryAccessor.Instance.GetValue(eRegistryRoot.HKLMMachine, sRegRootLanguages, "zh-CN", "")
      m_KeyJA = RegistryAccessor.Instance.GetValue(eRegistryRoot.HKLMMachine, sRegRootLanguages, "ja", "")

      For i As Integer = 0 To utm.Toolbars.Count - 1
         SetAccelerators(utm.Toolbars(i).Tools)
      Next

      'Assign accelerators for the root popup menus only not for the 2nd level
      For i As Integer = 0 To utm.Tools.Count - 1
         If utm.Tools(i).GetType().Name = "PopupMenuTool" Then
            Dim m As PopupMenuTool = DirectCast(utm.Tools(i), PopupMenuTool)
            If Not "NoAccelerator".Equals(utm.Tools(i).Tag) Then
               SetAccelerators(m.Tools)
            End If
         End If
      Next i
   End Sub

   Private Sub SetAccelerators(ByVal tools As ToolsCollection)
      If (m_sCulture = "ja" OrElse m_sCulture = "zh-CN") And (m_KeyCH <> "" OrElse m_KeyJA <> "") Then
         AddAcceleratorsAsianLanguages(tools)
      Else
         AddAccelerators(tools)
      End If
   End Sub
   ''' <summary>
   ''' Defines the Accelerator Keys for Asian Languages.
   ''' </summary>
   ''' <param name="tools">List of the tools</param>
   ''' <remarks>Asian Languages, except Chinese(PRC), have a special caption.for accelerator keys
   ''' Chinese(PRC) has the same accelerator keys as English
   ''' 1st char = &, 2nd = Accelerator Char, 3rd = "whitespace + &amp", 4th = actual key</remarks>
   Private Sub AddAcceleratorsAsianLanguages(ByVal tools As ToolsCollection)

      'Copy shared caption to instance caption for every tool
      For i As Integer = 0 To tools.Count - 1
         tools(i).InstanceProps.Caption = tools(i).SharedProps.Caption
      Next

      'Replace all single ampersands (&) by a double-bar separator (||)
      'Reason: An accelerator key of a menu item must not be "&&" or empty (e.g. "&")
      ' The result may be: "||" or "&" -> e.g. Sheet|| or &Recognize
      For i As Integer = 0 To tools.Count - 1
         tools(i).InstanceProps.Caption = Replace(tools(i).InstanceProps.Caption, "&&", "||")
         tools(i).InstanceProps.Caption = Regex.Replace(tools(i).InstanceProps.Caption, "\(&[a-zA-Z]\)", "")
         tools(i).InstanceProps.Caption = Replace(tools(i).InstanceProps.Caption, "&", "")
      Next

      'For every caption: Append the assigned letter (A-Z) as accelerator key
      'The result may be: "Zoom In(&A)"
      For i As Integer = 0 To tools.Count - 1
         'First: Remove space at the end added by the Infragistics Layout Manager
         tools(i).InstanceProps.Caption = tools(i).InstanceProps.Caption.TrimEnd(" ")
         'Copy caption for the Tooltip first if it's empty
         If tools(i).SharedProps.ToolTipText.Length = 0 Then tools(i).SharedProps.ToolTipText = tools(i).InstanceProps.Caption
         'Prepare caption for the attaching of the accelerator key
         tools(i).InstanceProps.Caption += "(&" & m_sAlphabet(i Mod m_sAlphabet.Length) & ")"
      Next

      'Replace all double-bar separators (||) by single ampersands (&)
      For i As Integer = 0 To tools.Count - 1
         tools(i).InstanceProps.Caption = Replace(tools(i).InstanceProps.Caption, "||", "&&")
      Next
   End Sub

   ''' <summary>
   ''' Defines accelerator keys "&amp;" for a toolbar or menus.
   ''' </summary>
   ''' <param name="tools">Collection of tools (toolbar, menu)</param>
   ''' <remarks>Makes sure that accelerators can be defined once or multiple
   ''' times without creating multiple underscores.</remarks>
   Private Sub AddAccelerators(ByVal tools As ToolsCollection)
      Dim toolIndex As Integer

      For toolIndex = 0 To tools.Count - 1
         If Not "NoAccelerator".Equals(tools(toolIndex).Tag) Then
            tools(toolIndex).InstanceProps.Caption = tools(toolIndex).SharedProps.Caption
         End If
      Next

      ' substitute caption double ampersands with a symbol
      For toolIndex = 0 To tools.Count - 1
         If Not "NoAccelerator".Equals(tools(toolIndex).Tag) Then
            tools(toolIndex).InstanceProps.Caption = Replace(tools(toolIndex).InstanceProps.Caption, "&&", "||")
         End If
      Next

      ' remove all ampersands from caption
      For toolIndex = 0 To tools.Count - 1
         If Not "NoAccelerator".Equals(tools(toolIndex).Tag) Then
            tools(toolIndex).InstanceProps.Caption = Replace(tools(toolIndex).InstanceProps.Caption, "&", "")
         End If
      Next

      Dim sAcceleratorCharacter As String
      Dim nAcceleratorIndex As Integer
      Dim lAcceleratorCharIndex As Integer
      Dim bAcceleratorAlreadyUsed As Boolean
      Dim nAcceleratorCharacterPosition As Integer

      For toolIndex = 0 To tools.Count - 1
         If Not "NoAccelerator".Equals(tools(toolIndex).Tag) Then
            nAcceleratorCharacterPosition = -1
            For lAcceleratorCharIndex = 0 To Len(tools(toolIndex).InstanceProps.Caption) - 1
               sAcceleratorCharacter = tools(toolIndex).InstanceProps.Caption.Chars(lAcceleratorCharIndex)
               If Not (IsSpecial(sAcceleratorCharacter)) Then
                  bAcceleratorAlreadyUsed = False
                  For nAcceleratorIndex = 0 To toolIndex - 1
                     If Len(tools(nAcceleratorIndex).InstanceProps.Caption) > 0 Then
                        If GetAcceleratorChar(tools(nAcceleratorIndex).InstanceProps.Caption).ToLower() = sAcceleratorCharacter.ToLower Then
                           bAcceleratorAlreadyUsed = True
                           Exit For
                        End If
                     End If
                  Next
                  If Not (bAcceleratorAlreadyUsed) Then
                     nAcceleratorCharacterPosition = lAcceleratorCharIndex
                     Exit For
                  End If
               End If
            Next
            If nAcceleratorCharacterPosition > -1 Then
               tools(toolIndex).InstanceProps.Caption = tools(toolIndex).InstanceProps.Caption.Insert(nAcceleratorCharacterPosition, "&")
            Else
               If Len(tools(toolIndex).InstanceProps.Caption) > 0 Then
                  tools(toolIndex).InstanceProps.Caption = tools(toolIndex).InstanceProps.Caption.Insert(0, "&")
               End If
            End If
         End If
      Next

      ' put caption double ampersands
      For toolIndex = 0 To tools.Count - 1
         If Not "NoAccelerator".Equals(tools(toolIndex).Tag) Then
            tools(toolIndex).InstanceProps.Caption = Replace(tools(toolIndex).InstanceProps.Caption, "||", "&&")
         End If
      Next
   End Sub


   Private Function GetAcceleratorChar(ByVal caption As String) As String
      caption = Replace(caption, "&&", "~~")
      Dim nCaptionIndex As Integer
      Dim sCaptionCharacter As String
      Dim sAcceleratorCharacter As String

      For nCaptionIndex = 0 To caption.Length - 2
         sCaptionCharacter = caption.Chars(nCaptionIndex)
         If sCaptionCharacter = "&" Then
            sAcceleratorCharacter = caption.Chars(nCaptionIndex + 1)
            Return sAcceleratorCharacter
         End If
      Next
      sAcceleratorCharacter = Chr(1)
      Return sAcceleratorCharacter
   End Function

   Private Function IsSpecial(ByVal ch As String) As Boolean
      If InStr("[]{}´`!""§$%&/()=? \*+'#_-:.;,<>|", ch) > 0 Then
         Return True
      Else
         Return False
      End If
   End Function

End Module
