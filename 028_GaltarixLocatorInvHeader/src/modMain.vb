' Holds the assembly name and an Infragistics creation filter that removes the quick customize
' button from the explorer bar's navigation overflow button area once its children are built.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinExplorerBar
Imports System.Windows.Forms

Module modMain

   Friend Const ASSEMBLY_NAME As String = "Galtarix.Locator.InvHeader"

   ' The following prevents the quick customize button from showing up
   ' on the QAT for the underflow region.
   Friend Class DisabledQuickCustomizeButtonCreationFilter
      Implements IUIElementCreationFilter

      ''' <summary>
      ''' Runs after the children exist, so the button can be found among descendants; other element
      ''' types are left unchanged.
      ''' </summary>
      Private Sub AfterCreateChildElements(ByVal parent As Infragistics.Win.UIElement) Implements Infragistics.Win.IUIElementCreationFilter.AfterCreateChildElements

         If TypeOf parent Is NavigationOverflowButtonAreaUIElement Then

            Dim quickCustomizeButton As NavigationOverflowQuickCustomizeButtonUIElement = _
               TryCast(parent.GetDescendant(GetType(NavigationOverflowQuickCustomizeButtonUIElement)), NavigationOverflowQuickCustomizeButtonUIElement)

            ' The button may not have been created, so this check skips removal in that case.
            If quickCustomizeButton IsNot Nothing Then
               parent.ChildElements.Remove(quickCustomizeButton)
            End If

         End If

      End Sub

      Private Function BeforeCreateChildElements(ByVal parent As Infragistics.Win.UIElement) As Boolean Implements Infragistics.Win.IUIElementCreationFilter.BeforeCreateChildElements
         ' Returning False keeps default child creation, which AfterCreateChildElements then
         ' trims.
         Return False
      End Function
  End Class

End Module
