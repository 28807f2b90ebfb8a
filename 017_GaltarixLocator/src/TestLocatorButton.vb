' A user control that offers a locator test either as a plain button that always tests in Local
' mode or as a drop-down button that tests in the mode chosen from its popup menu.
' SetSupportInputLocator picks which of the two is shown and active. The chosen mode is kept in
' _testMode and can be changed by menu tool clicks, SetTestExecutionMode or SetIsScriptLocator.
' Each change of mode or locator name goes through RefreshControls, which redraws the drop-down
' button's image and tooltip and rewrites the menu captions with the locator name. Init reapplies
' the stored name, mode and support flag so the controls match the fields.
Partial Public Class TestLocatorButton

    ''' <summary>
    ''' Starts as Dependent; RefreshControls maps Local, Dependent and All to image indexes 0, 1 and
    ''' 2.
    ''' </summary>
    Private _testMode As ILocatorDialog.eTestExecutionMode = ILocatorDialog.eTestExecutionMode.Dependent
    ''' <summary>
    ''' True makes the drop-down button the active control and False makes the plain button active,
    ''' but the controls change only when SetSupportInputLocator is called.
    ''' </summary>
    Private _supportInputLocators As Boolean = True
    Private _isScriptLocator As Boolean = False

#Region "events"

    ' events
    Public Event TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode)

#End Region

#Region "properties"

    ' property LocatorName
    Private _locatorName As String
    Public Property LocatorName() As String
        Get
            Return _locatorName
        End Get
        Set(ByVal Value As String)
            ' The captions and tooltip include the name through String.Format, so every assignment
            ' refreshes them.
            _locatorName = Value
            RefreshControls()
        End Set
    End Property

    ' Text
    Public WriteOnly Property Text() As String
        Set(ByVal Value As String)
            ' Both buttons get the same text, so switching between them with
            ' SetSupportInputLocator keeps the label.
            Me._testButton.Text = Value
            Me._testDropDownButton.Text = Value
        End Set
    End Property

    ' Tool Tip Manager
    Public ReadOnly Property ToolTipManager() As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
        Get
            Return _tooltipManager
        End Get
    End Property

#End Region

#Region "public methods"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer notwendig.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem Aufruf von InitializeComponent() hinzu.
        Me._toolBarsManager.Tools("TestLocal").SharedProps.ToolTipText = My.Resources.TestLocatorButton_lng.Tooltip_TestLocal
        ' These menu tooltips use the raw resource strings, while RefreshControls formats the same
        ' strings with the locator name for the drop-down button's tooltip.
        Me._toolBarsManager.Tools("TestDependent").SharedProps.ToolTipText = My.Resources.TestLocatorButton_lng.Tooltip_TestDependent
        Me._toolBarsManager.Tools("TestAll").SharedProps.ToolTipText = My.Resources.TestLocatorButton_lng.Tooltip_TestAll

    End Sub

    Public Function GetTestExecutionMode() As ILocatorDialog.eTestExecutionMode
        Return _testMode
    End Function

    Public Sub SetTestExecutionMode(ByVal mode As ILocatorDialog.eTestExecutionMode)

        _testMode = mode
        RefreshControls()

    End Sub

    Public Sub EnableTest(ByVal enable As Boolean)

        ' Only the button that is currently active is toggled; the hidden one keeps the Enabled
        ' state that SetSupportInputLocator gave it.
        If _supportInputLocators Then
            Me._testDropDownButton.Enabled = enable
        Else
            Me._testButton.Enabled = enable
        End If

    End Sub

    Public Sub SetSupportInputLocator(ByVal support As Boolean)

        _supportInputLocators = support

        ' Visible and Enabled are set together so that exactly one button is shown and usable,
        ' which also undoes an earlier EnableTest(False).
        Me._testButton.Visible = Not support
        Me._testButton.Enabled = Not support
        Me._testDropDownButton.Visible = support
        Me._testDropDownButton.Enabled = support

    End Sub

    Public Function GetSupportInputLocator() As Boolean
        Return _supportInputLocators
    End Function

    Public Sub Init(ByVal locName As String)

        ' The property setter already refreshes the controls, and the next two calls reapply the
        ' current fields; with the defaults this shows the drop-down button with image 1
        ' (Dependent).
        LocatorName = locName
        SetTestExecutionMode(_testMode)
        SetSupportInputLocator(_supportInputLocators)

    End Sub

    Private Sub OnTestDropDownButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles _testDropDownButton.Click
        ' The drop-down button reports the chosen mode, while the plain button always reports
        ' Local.
        RaiseEvent TestClicked(_testMode)
    End Sub

    Private Sub OnTestButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles _testButton.Click
        RaiseEvent TestClicked(ILocatorDialog.eTestExecutionMode.Local)
    End Sub


#End Region

#Region "private methods"

    Private Sub OnToolBarsManagerToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles _toolBarsManager.ToolClick

        ' A key outside these three, such as the PopUpTest menu itself, leaves the mode unchanged.
        Select Case e.Tool.Key

            Case "TestLocal"
                SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.Local)

            Case "TestDependent"
                SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.Dependent)

            Case "TestAll"
                SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.All)

        End Select

    End Sub

    Private Sub TestButtons_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The popup menu is attached here, so the drop-down part of the button opens the menu
        ' whose tool clicks are handled by OnToolBarsManagerToolClick.
        Dim popupMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = DirectCast(Me._toolBarsManager.Tools("PopUpTest"), Infragistics.Win.UltraWinToolbars.PopupMenuTool)
        Me._testDropDownButton.PopupItem = DirectCast(popupMenu, Infragistics.Win.IPopupItem)
        Me._testDropDownButton.DrawFilter = New Galtarix.[Shared].DropdownButtonDrawFilter

        ' The menu images follow the same order as the button images in RefreshControls: 0 Local,
        ' 1 Dependent, 2 All.
        Me._toolBarsManager.Tools("TestAll").SharedProps.AppearancesSmall.Appearance.Image = Me._modesImageList.Images(2)
        Me._toolBarsManager.Tools("TestDependent").SharedProps.AppearancesSmall.Appearance.Image = Me._modesImageList.Images(1)
        Me._toolBarsManager.Tools("TestLocal").SharedProps.AppearancesSmall.Appearance.Image = Me._modesImageList.Images(0)

        ' Refreshing after load makes the button image and tooltip match the mode that was set
        ' before the control loaded.
        RefreshControls()

    End Sub

    Private Sub RefreshControls()

        ' A mode outside these three cases leaves the image and tooltip as they were, but the
        ' captions below are still rewritten.
        Select Case _testMode

            Case ILocatorDialog.eTestExecutionMode.Local
                Me._testDropDownButton.Appearance.Image = 0
                ' The tooltip text is the resource string formatted with LocatorName as its
                ' argument, so an empty name leaves that part blank.
                Dim ToolTipInfo As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(Nothing, Infragistics.Win.ToolTipImage.Info, String.Format(My.Resources.TestLocatorButton_lng.Tooltip_TestLocal, LocatorName), Infragistics.Win.DefaultableBoolean.True)
                Me._tooltipManager.SetUltraToolTip(Me._testDropDownButton, ToolTipInfo)

            Case ILocatorDialog.eTestExecutionMode.Dependent
                Me._testDropDownButton.Appearance.Image = 1
                Dim ToolTipInfo As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(Nothing, Infragistics.Win.ToolTipImage.Info, String.Format(My.Resources.TestLocatorButton_lng.Tooltip_TestDependent, LocatorName), Infragistics.Win.DefaultableBoolean.True)
                Me._tooltipManager.SetUltraToolTip(Me._testDropDownButton, ToolTipInfo)

            Case ILocatorDialog.eTestExecutionMode.All
                Me._testDropDownButton.Appearance.Image = 2
                Dim ToolTipInfo As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(Nothing, Infragistics.Win.ToolTipImage.Info, String.Format(My.Resources.TestLocatorButton_lng.Tooltip_TestAll, LocatorName), Infragistics.Win.DefaultableBoolean.True)
                Me._tooltipManager.SetUltraToolTip(Me._testDropDownButton, ToolTipInfo)

        End Select

        ' The All caption takes no locator name, while the Dependent and Local captions are
        ' formatted with it.
        Me._toolBarsManager.Tools("TestAll").SharedProps.Caption = My.Resources.TestLocatorButton_lng.MenuTestAll
        Me._toolBarsManager.Tools("TestDependent").SharedProps.Caption = String.Format(My.Resources.TestLocatorButton_lng.MenuTestDependent, LocatorName)
        Me._toolBarsManager.Tools("TestLocal").SharedProps.Caption = String.Format(My.Resources.TestLocatorButton_lng.MenuTestLocal, LocatorName)

    End Sub

    ''' <summary>
    ''' Builds a tooltip with an optional title. An empty or Nothing header leaves the title unset,
    ''' because Len returns 0 for both. The body is wrapped in a paragraph with a fixed width and
    ''' margins.
    ''' </summary>
    Private Function GetToolTipInfo(ByVal header As String, ByVal infoText As String) As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo

        Dim toolTipInfo As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        If Len(header) > 0 Then
            toolTipInfo.ToolTipTitle = header
        End If
        toolTipInfo.ToolTipTextFormatted = String.Format("<p style=""width: 300px; margin-left: 10px; margin-right: 10px;..."">{0}</p>", infoText)

        Return toolTipInfo

    End Function

    ''' <summary>
    ''' This sets the flag to True, hides the Dependent entry and moves a Dependent mode to Local. Nothing in this class
    ''' reverses it.
    ''' </summary>
    Public Sub SetIsScriptLocator()

        _isScriptLocator = True
        ' Enabled and Visible are both cleared, so the entry can be neither seen nor clicked.
        Me._toolBarsManager.Tools("TestDependent").SharedProps.Enabled = False
        Me._toolBarsManager.Tools("TestDependent").SharedProps.Visible = False
        If _testMode = ILocatorDialog.eTestExecutionMode.Dependent Then
            SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.Local)
        End If

    End Sub
#End Region
End Class
