''' <summary>
''' Groups the close, help and test-locator buttons of a locator dialog and re-raises their clicks
''' as its own events, while mode, enable and input-locator settings pass straight through to the
''' embedded _testLocatorButton. A test click is forwarded with its mode first, and Dependent or All
''' is then reset to Local, so those wider modes last for one run only.
''' </summary>
Public Class TestButtons

    Public Event CloseClicked()
    Public Event HelpClicked()
    Public Event TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode)

    Public Function GetTestExecutionMode() As ILocatorDialog.eTestExecutionMode
        Return _testLocatorButton.GetTestExecutionMode()
    End Function

    Public Sub SetTestExecutionMode(ByVal eMode As ILocatorDialog.eTestExecutionMode)
        _testLocatorButton.SetTestExecutionMode(eMode)
    End Sub

    Public Sub EnableTest(ByVal bEnable As Boolean)
        _testLocatorButton.EnableTest(bEnable)
    End Sub

    Public Sub SetSupportInputLocator(ByVal support As Boolean)
        _testLocatorButton.SetSupportInputLocator(support)
    End Sub

    Public Function GetSupportInputLocator() As Boolean
        Return _testLocatorButton.GetSupportInputLocator
    End Function

    Public Sub Init(ByVal sLocatorName As String)
        _testLocatorButton.Init(sLocatorName)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        RaiseEvent CloseClicked()
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        RaiseEvent HelpClicked()
    End Sub

    Private Sub OnTestLocatorButtonTestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles _testLocatorButton.TestClicked
        RaiseEvent TestClicked(eMode)
        ' Handlers of TestClicked run before this reset, so they receive the chosen mode; clicking
        ' with All raises TestClicked(All), and afterwards GetTestExecutionMode returns Local.
        If eMode = ILocatorDialog.eTestExecutionMode.Dependent Or eMode = ILocatorDialog.eTestExecutionMode.All Then
            SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.Local)
        End If
    End Sub

End Class
