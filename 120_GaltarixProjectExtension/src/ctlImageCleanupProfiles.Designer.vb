<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlImageCleanupProfiles
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlImageCleanupProfiles))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnImport = New Infragistics.Win.Misc.UltraButton()
        Me.btnProperties = New Infragistics.Win.Misc.UltraButton()
        Me.btnRename = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnAdd = New Infragistics.Win.Misc.UltraButton()
        Me.ProfileList_Panel = New System.Windows.Forms.Panel()
        Me.ProfileList = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.btnExport = New Infragistics.Win.Misc.UltraButton()
        Me.btnCopy = New Infragistics.Win.Misc.UltraButton()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ProfileList_Panel.SuspendLayout()
        CType(Me.ProfileList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnImport
        '
        resources.ApplyResources(Me.btnImport, "btnImport")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.btnImport.Appearance = Appearance1
        Me.btnImport.Name = "btnImport"
        '
        'btnProperties
        '
        resources.ApplyResources(Me.btnProperties, "btnProperties")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.btnProperties.Appearance = Appearance2
        Me.btnProperties.Name = "btnProperties"
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = ""
        Me.btnRename.Appearance = Appearance3
        Me.btnRename.Name = "btnRename"
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = ""
        Me.btnRemove.Appearance = Appearance4
        Me.btnRemove.Name = "btnRemove"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = "FontData|"
        Me.btnAdd.Appearance = Appearance5
        Me.btnAdd.Name = "btnAdd"
        '
        'ProfileList_Panel
        '
        resources.ApplyResources(Me.ProfileList_Panel, "ProfileList_Panel")
        Me.ProfileList_Panel.Controls.Add(Me.ProfileList)
        Me.ProfileList_Panel.Name = "ProfileList_Panel"
        '
        'ProfileList
        '
        resources.ApplyResources(Me.ProfileList, "ProfileList")
        Me.ProfileList.Name = "ProfileList"
        Me.ProfileList.OcxState = CType(resources.GetObject("ProfileList.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'btnExport
        '
        resources.ApplyResources(Me.btnExport, "btnExport")
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        Appearance6.ImageVAlign = Infragistics.Win.VAlign.Default
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = ""
        Me.btnExport.Appearance = Appearance6
        Me.btnExport.Name = "btnExport"
        '
        'btnCopy
        '
        resources.ApplyResources(Me.btnCopy, "btnCopy")
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = ""
        Me.btnCopy.Appearance = Appearance7
        Me.btnCopy.Name = "btnCopy"
        '
        'ctlImageCleanupProfiles
        '
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnProperties)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.ProfileList_Panel)
        resources.ApplyResources(Me, "$this")
        Me.Name = "ctlImageCleanupProfiles"
        Me.ProfileList_Panel.ResumeLayout(False)
        CType(Me.ProfileList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnImport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnProperties As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRename As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ProfileList_Panel As System.Windows.Forms.Panel
    Friend WithEvents ProfileList As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents btnExport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCopy As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
End Class
