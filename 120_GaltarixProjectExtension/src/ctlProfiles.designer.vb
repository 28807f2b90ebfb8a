<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlProfiles
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose method to clean up component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnImport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnProperties As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRename As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ProfileList_Panel As System.Windows.Forms.Panel
    Friend WithEvents ProfileList As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents btnExport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCopy As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSetDefault As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddPage As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddZone As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOCRErrors As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnParagraphsDetectionParams As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents picDefault As System.Windows.Forms.PictureBox
    Friend WithEvents picEmpty As System.Windows.Forms.PictureBox
    Friend WithEvents picDefault2 As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlProfiles))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.btnImport = New Infragistics.Win.Misc.UltraButton
        Me.btnProperties = New Infragistics.Win.Misc.UltraButton
        Me.btnRename = New Infragistics.Win.Misc.UltraButton
        Me.btnRemove = New Infragistics.Win.Misc.UltraButton
        Me.btnAddPage = New Infragistics.Win.Misc.UltraButton
        Me.ProfileList_Panel = New System.Windows.Forms.Panel
        Me.ProfileList = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.btnExport = New Infragistics.Win.Misc.UltraButton
        Me.btnCopy = New Infragistics.Win.Misc.UltraButton
        Me.btnSetDefault = New Infragistics.Win.Misc.UltraButton
        Me.btnAddZone = New Infragistics.Win.Misc.UltraButton
        Me.btnOCRErrors = New Infragistics.Win.Misc.UltraButton
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.picDefault = New System.Windows.Forms.PictureBox
        Me.picEmpty = New System.Windows.Forms.PictureBox
        Me.picDefault2 = New System.Windows.Forms.PictureBox
        Me.btnParagraphsDetectionParams = New Infragistics.Win.Misc.UltraButton
        Me.ProfileList_Panel.SuspendLayout()
        CType(Me.ProfileList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEmpty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDefault2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnImport
        '
        resources.ApplyResources(Me.btnImport, "btnImport")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Top
        Me.btnImport.Appearance = Appearance1
        Me.btnImport.Name = "btnImport"
        '
        'btnProperties
        '
        resources.ApplyResources(Me.btnProperties, "btnProperties")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnProperties.Appearance = Appearance2
        Me.btnProperties.Name = "btnProperties"
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.btnRename.Appearance = Appearance3
        Me.btnRename.Name = "btnRename"
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.btnRemove.Appearance = Appearance4
        Me.btnRemove.Name = "btnRemove"
        '
        'btnAddPage
        '
        resources.ApplyResources(Me.btnAddPage, "btnAddPage")
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Me.btnAddPage.Appearance = Appearance5
        Me.btnAddPage.Name = "btnAddPage"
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
        Appearance6.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Me.btnExport.Appearance = Appearance6
        Me.btnExport.Name = "btnExport"
        '
        'btnCopy
        '
        resources.ApplyResources(Me.btnCopy, "btnCopy")
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.btnCopy.Appearance = Appearance7
        Me.btnCopy.Name = "btnCopy"
        '
        'btnSetDefault
        '
        resources.ApplyResources(Me.btnSetDefault, "btnSetDefault")
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Me.btnSetDefault.Appearance = Appearance8
        Me.btnSetDefault.Name = "btnSetDefault"
        '
        'btnAddZone
        '
        resources.ApplyResources(Me.btnAddZone, "btnAddZone")
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Me.btnAddZone.Appearance = Appearance9
        Me.btnAddZone.Name = "btnAddZone"
        '
        'btnOCRErrors
        '
        resources.ApplyResources(Me.btnOCRErrors, "btnOCRErrors")
        Me.btnOCRErrors.Name = "btnOCRErrors"
        '
        'picDefault
        '
        resources.ApplyResources(Me.picDefault, "picDefault")
        Me.picDefault.Name = "picDefault"
        Me.picDefault.TabStop = False
        '
        'picEmpty
        '
        resources.ApplyResources(Me.picEmpty, "picEmpty")
        Me.picEmpty.Name = "picEmpty"
        Me.picEmpty.TabStop = False
        '
        'picDefault2
        '
        resources.ApplyResources(Me.picDefault2, "picDefault2")
        Me.picDefault2.Name = "picDefault2"
        Me.picDefault2.TabStop = False
        '
        'btnParagraphsDetectionParams
        '
        resources.ApplyResources(Me.btnParagraphsDetectionParams, "btnParagraphsDetectionParams")
        Me.btnParagraphsDetectionParams.Name = "btnParagraphsDetectionParams"
        '
        'ctlProfiles
        '
        Me.Controls.Add(Me.btnParagraphsDetectionParams)
        Me.Controls.Add(Me.picDefault2)
        Me.Controls.Add(Me.picEmpty)
        Me.Controls.Add(Me.picDefault)
        Me.Controls.Add(Me.btnOCRErrors)
        Me.Controls.Add(Me.btnAddZone)
        Me.Controls.Add(Me.btnSetDefault)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnProperties)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAddPage)
        Me.Controls.Add(Me.ProfileList_Panel)
        Me.Name = "ctlProfiles"
        resources.ApplyResources(Me, "$this")
        Me.ProfileList_Panel.ResumeLayout(False)
        CType(Me.ProfileList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEmpty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDefault2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
