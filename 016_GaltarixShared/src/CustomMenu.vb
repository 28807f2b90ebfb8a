''' <summary>
''' Fixed set of menu identifiers: each KEY_ constant string equals the Name of the matching shared
''' CustomNameUI. Each CustomNameUI takes its display text from localized resources when the class's
''' shared fields are initialized, so the text follows the culture in effect at that moment.
''' </summary>
Public Class CustomMenu

    Public Const KEY_BATCH As String = "Batch"

    Public Const KEY_EDIT As String = "Edit"

    Public Const KEY_DOCUMENT As String = "Document"

    Public Const KEY_PAGE As String = "Page"

    Public Const KEY_PROBLEM As String = "Problem"

    Public Const KEY_VIEW As String = "View"

    Public Const KEY_CUSTOM As String = "Custom"

    Public Shared Batch As New CustomNameUI("Batch", Galtarix.Shared.Resources.CustomKeyCodeUI_lng.MenuBatch)

    Public Shared Edit As New CustomNameUI("Edit", Galtarix.Shared.Resources.CustomKeyCodeUI_lng.MenuEdit)

    Public Shared Document As New CustomNameUI("Document", Galtarix.Shared.Resources.CustomKeyCodeUI_lng.MenuDocument)

    Public Shared Page As New CustomNameUI("Page", Galtarix.Shared.Resources.CustomKeyCodeUI_lng.MenuPage)

    Public Shared Problem As New CustomNameUI("Problem", Galtarix.Shared.Resources.CustomKeyCodeUI_lng.MenuProblem)

    Public Shared View As New CustomNameUI("View", Galtarix.Shared.Resources.CustomKeyCodeUI_lng.MenuView)

    Public Shared CustomDefault As New CustomNameUI("Custom", Galtarix.Shared.Resources.CustomKeyCodeUI_lng.MenuCustom)

    Public Shared Function GetMenuItemList() As CustomNameUI()

        ' Builds a new five-entry array on each call, leaving out Edit and CustomDefault.
        Return {Batch, Document, Page, Problem, View}

    End Function

End Class
