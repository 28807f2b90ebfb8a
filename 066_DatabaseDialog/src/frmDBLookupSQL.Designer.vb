Partial Class frmDBLookupSQL
#Region "Windows Form Designer generated code "
        Friend WithEvents btnSearch As Infragistics.Win.Misc.UltraButton
        Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
        Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton

        Friend WithEvents GroupBox As Infragistics.Win.Misc.UltraGroupBox
        Friend WithEvents Tree_Alternatives As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Friend WithEvents timerInit As System.Windows.Forms.Timer
        Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
        Friend WithEvents UltraStatusBar1 As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
        Friend Sub New()
            MyBase.New()
            'This call is required by the Windows Form Designer.
            InitializeComponent()

            m_oResMgr = New System.Resources.ResourceManager("DatabaseDialog.frmDBLookupSQL_lng", GetType(frmDBLookupSQL).Module.Assembly)

            'Add any initialization after the InitializeComponent() call.
        End Sub

        'Form overrides dispose to clean up the component list.
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDBLookupSQL))
            Me.GroupBox = New Infragistics.Win.Misc.UltraGroupBox
            Me.Tree_Alternatives = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
            Me.btnSearch = New Infragistics.Win.Misc.UltraButton
            Me.btnOK = New Infragistics.Win.Misc.UltraButton
            Me.btnCancel = New Infragistics.Win.Misc.UltraButton
            Me.timerInit = New System.Windows.Forms.Timer(Me.components)
            Me.UltraStatusBar1 = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar
            Me.btnHelp = New Infragistics.Win.Misc.UltraButton
            CType(Me.GroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.GroupBox.SuspendLayout()
            CType(Me.Tree_Alternatives, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'GroupBox
            '
            resources.ApplyResources(Me.GroupBox, "GroupBox")
            Me.GroupBox.Controls.Add(Me.Tree_Alternatives)
            Me.GroupBox.Name = "GroupBox"
            Me.GroupBox.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
            '
            'Tree_Alternatives
            '
            Me.Tree_Alternatives.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
            resources.ApplyResources(Me.Tree_Alternatives, "Tree_Alternatives")
            Me.Tree_Alternatives.Name = "Tree_Alternatives"
            Me.Tree_Alternatives.OcxState = CType(resources.GetObject("Tree_Alternatives.OcxState"), System.Windows.Forms.AxHost.State)
            '
            'btnSearch
            '
            resources.ApplyResources(Me.btnSearch, "btnSearch")
            Me.btnSearch.Name = "btnSearch"
            '
            'btnOK
            '
            resources.ApplyResources(Me.btnOK, "btnOK")
            Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.btnOK.Name = "btnOK"
            '
            'btnCancel
            '
            resources.ApplyResources(Me.btnCancel, "btnCancel")
            Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.btnCancel.Name = "btnCancel"
            '
            'timerInit
            '
            Me.timerInit.Interval = 1000
            '
            'UltraStatusBar1
            '
            resources.ApplyResources(Me.UltraStatusBar1, "UltraStatusBar1")
            Me.UltraStatusBar1.Name = "UltraStatusBar1"
            '
            'btnHelp
            '
            resources.ApplyResources(Me.btnHelp, "btnHelp")
            Me.btnHelp.Name = "btnHelp"
            '
            'frmDBLookupSQL
            '
            resources.ApplyResources(Me, "$this")
            Me.Controls.Add(Me.btnHelp)
            Me.Controls.Add(Me.UltraStatusBar1)
            Me.Controls.Add(Me.btnCancel)
            Me.Controls.Add(Me.btnOK)
            Me.Controls.Add(Me.btnSearch)
            Me.Controls.Add(Me.GroupBox)
            Me.KeyPreview = True
            Me.Name = "frmDBLookupSQL"
            CType(Me.GroupBox, System.ComponentModel.ISupportInitialize).EndInit()
            Me.GroupBox.ResumeLayout(False)
            CType(Me.Tree_Alternatives, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

#End Region

End Class
