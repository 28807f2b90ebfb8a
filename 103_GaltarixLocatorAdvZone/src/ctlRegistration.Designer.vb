Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinToolTip
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlRegistration
    Inherits System.Windows.Forms.UserControl

    'Das UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlRegistration))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ToolTipGlobalAnchors As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Es sind nicht genügend gültige Anker für die Regisitrierung konfiguriert. Es müssen mind" & _
            "estens drei gültige Anker für die Regisitrierung konfiguriert sein.", Infragistics.Win.ToolTipImage.Default, "Anker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipTextRegAnchors As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Verwendet die definierten Anker für die Registrierung." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Um diese Art von Registrierung " & _
            " verwenden zu können, müssen mindestens drei Anker ausgewählt sein.", Infragistics.Win.ToolTipImage.Default, "Anker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipTextRegLines As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Benutzt die aufgedruckten Linien für die Registrierung." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Mindestens 4 vertikale und 4 horizon" & _
            "tale Linien sind für diese Methode erforderlich.", Infragistics.Win.ToolTipImage.Default, "Linien", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToottipTextRegOCR As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Benutzt das Layout für die Registrierung.", Infragistics.Win.ToolTipImage.Default, "OCR", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipTextRegImage As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Benutzt den aufgedruckten Text für die Registrierung.", Infragistics.Win.ToolTipImage.Default, "Layout", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipTextGlobalReg As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("picHelp.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, "Globale Registrierung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ToolTipLocRegInvalidates As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wenn die lokale Nachregistrierung einer Zone fehlschlägt, wird das Zonenergebnis gelöscht und die Konfidenz auf 0% gesetzt.", Infragistics.Win.ToolTipImage.Default, "Registrierungsfehler macht Zone ungültig", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipMaxRegFails As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wenn der maximale Prozentsatz an Registrierungsfehlern überschritten wird, werden al" & _
            "le Zonenergebnisse leer und die Konfidenzen 0% sein.", Infragistics.Win.ToolTipImage.Default, "Max. Prozentsatz an Registrierungsfehlern", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipRegMaxVert As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("0,0 - 10,0 mm", Infragistics.Win.ToolTipImage.Default, "Max. vertikale Verschiebung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipRegMaxHor As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("0.0 - 10.0 mm", Infragistics.Win.ToolTipImage.Default, "Max. horizontale Verschiebung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipRegLocalVectors As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Benutzt lokale Verzerrungswerte im Gegensatz zu globalen Werten. Diese Option kann ni" & _
            "cht zusammen mit Linien-Registrierung verwendet werden.", Infragistics.Win.ToolTipImage.Default, "Lokale Verzerrungen beachten", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipLocalReg As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Verbessert die globalen Registrierungswerte, indem eine lokale Layoutanalyse vorge" & _
            "nommen wird.", Infragistics.Win.ToolTipImage.Default, "Lokale Nachregistrierung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ToolTipRegMetaMode As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("optRegMetaMode.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, "Registrierungsart", Infragistics.Win.DefaultableBoolean.[Default])
        Me.grpRegistration_Panel = New System.Windows.Forms.Panel()
        Me.grpGlobalReg = New Infragistics.Win.Misc.UltraGroupBox()
        Me.PictureBox_WarningMissingAnchors = New System.Windows.Forms.PictureBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkRegAnchors = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRegLines = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRegOCR = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRegImage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.FlowPanelConfidences = New System.Windows.Forms.FlowLayoutPanel()
        Me.nudMinRegConfAnchors = New System.Windows.Forms.NumericUpDown()
        Me.nudMinRegConfLines = New System.Windows.Forms.NumericUpDown()
        Me.nudMinRegConfOCR = New System.Windows.Forms.NumericUpDown()
        Me.nudMinRegConfImage = New System.Windows.Forms.NumericUpDown()
        Me.picArrow = New System.Windows.Forms.PictureBox()
        Me.picHelp = New System.Windows.Forms.PictureBox()
        Me.lblMinConf = New System.Windows.Forms.Label()
        Me.picArrow2 = New System.Windows.Forms.PictureBox()
        Me.picHelp2 = New System.Windows.Forms.PictureBox()
        Me.grpLocalReg = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblMM2 = New System.Windows.Forms.Label()
        Me.lblMM1 = New System.Windows.Forms.Label()
        Me.nudRegMaxDistHor = New System.Windows.Forms.NumericUpDown()
        Me.chkRegLocalInvalidates = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblMaxFail = New System.Windows.Forms.Label()
        Me.lblMaxVer = New System.Windows.Forms.Label()
        Me.lblMaxHor = New System.Windows.Forms.Label()
        Me.nudRegMaxErr = New System.Windows.Forms.NumericUpDown()
        Me.nudRegMaxDistVer = New System.Windows.Forms.NumericUpDown()
        Me.chkRegLocalVectors = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRegLocalImage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpRegMetaMode = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optRegMetaMode = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.TimerBlinkingWarning = New System.Windows.Forms.Timer(Me.components)
        Me.grpRegistration_Panel.SuspendLayout()
        CType(Me.grpGlobalReg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGlobalReg.SuspendLayout()
        CType(Me.PictureBox_WarningMissingAnchors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.chkRegAnchors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRegLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRegOCR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRegImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowPanelConfidences.SuspendLayout()
        CType(Me.nudMinRegConfAnchors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMinRegConfLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMinRegConfOCR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMinRegConfImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picArrow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picArrow2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHelp2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLocalReg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLocalReg.SuspendLayout()
        CType(Me.nudRegMaxDistHor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRegLocalInvalidates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRegMaxErr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRegMaxDistVer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRegLocalVectors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRegLocalImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRegMetaMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRegMetaMode.SuspendLayout()
        CType(Me.optRegMetaMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpRegistration_Panel
        '
        resources.ApplyResources(Me.grpRegistration_Panel, "grpRegistration_Panel")
        Me.grpRegistration_Panel.Controls.Add(Me.grpGlobalReg)
        Me.grpRegistration_Panel.Controls.Add(Me.grpLocalReg)
        Me.grpRegistration_Panel.Controls.Add(Me.grpRegMetaMode)
        Me.grpRegistration_Panel.Name = "grpRegistration_Panel"
        '
        'grpGlobalReg
        '
        resources.ApplyResources(Me.grpGlobalReg, "grpGlobalReg")
        Appearance1.BackColorDisabled = Global.System.Drawing.SystemColors.Window
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "FontData|"
        Me.grpGlobalReg.ContentAreaAppearance = Appearance1
        Me.grpGlobalReg.Controls.Add(Me.PictureBox_WarningMissingAnchors)
        Me.grpGlobalReg.Controls.Add(Me.FlowLayoutPanel1)
        Me.grpGlobalReg.Controls.Add(Me.FlowPanelConfidences)
        Me.grpGlobalReg.Controls.Add(Me.picArrow)
        Me.grpGlobalReg.Controls.Add(Me.picHelp)
        Me.grpGlobalReg.Controls.Add(Me.lblMinConf)
        Me.grpGlobalReg.Controls.Add(Me.picArrow2)
        Me.grpGlobalReg.Controls.Add(Me.picHelp2)
        Me.grpGlobalReg.Name = "grpGlobalReg"
        Me.grpGlobalReg.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'PictureBox_WarningMissingAnchors
        '
        resources.ApplyResources(Me.PictureBox_WarningMissingAnchors, "PictureBox_WarningMissingAnchors")
        Me.PictureBox_WarningMissingAnchors.Name = "PictureBox_WarningMissingAnchors"
        Me.PictureBox_WarningMissingAnchors.TabStop = False
        resources.ApplyResources(ToolTipGlobalAnchors, "UltraToolTipInfo1")
        Me.UltraToolTipManager.SetUltraToolTip(Me.PictureBox_WarningMissingAnchors, ToolTipGlobalAnchors)
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.chkRegAnchors)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkRegLines)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkRegOCR)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkRegImage)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'chkRegAnchors
        '
        resources.ApplyResources(Me.chkRegAnchors, "chkRegAnchors")
        Me.chkRegAnchors.BackColor = System.Drawing.Color.Transparent
        Me.chkRegAnchors.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRegAnchors.GlyphInfo = Infragistics.Win.UIElementDrawParams.Office2007CheckBoxGlyphInfo
        Me.chkRegAnchors.Name = "chkRegAnchors"
        resources.ApplyResources(ToolTipTextRegAnchors, "UltraToolTipInfo2")
        Me.UltraToolTipManager.SetUltraToolTip(Me.chkRegAnchors, ToolTipTextRegAnchors)
        '
        'chkRegLines
        '
        resources.ApplyResources(Me.chkRegLines, "chkRegLines")
        Me.chkRegLines.BackColor = System.Drawing.Color.Transparent
        Me.chkRegLines.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRegLines.GlyphInfo = Infragistics.Win.UIElementDrawParams.Office2007CheckBoxGlyphInfo
        Me.chkRegLines.Name = "chkRegLines"
        resources.ApplyResources(ToolTipTextRegLines, "UltraToolTipInfo3")
        Me.UltraToolTipManager.SetUltraToolTip(Me.chkRegLines, ToolTipTextRegLines)
        '
        'chkRegOCR
        '
        resources.ApplyResources(Me.chkRegOCR, "chkRegOCR")
        Me.chkRegOCR.BackColor = System.Drawing.Color.Transparent
        Me.chkRegOCR.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRegOCR.GlyphInfo = Infragistics.Win.UIElementDrawParams.Office2007CheckBoxGlyphInfo
        Me.chkRegOCR.Name = "chkRegOCR"
        resources.ApplyResources(ToottipTextRegOCR, "UltraToolTipInfo4")
        Me.UltraToolTipManager.SetUltraToolTip(Me.chkRegOCR, ToottipTextRegOCR)
        '
        'chkRegImage
        '
        resources.ApplyResources(Me.chkRegImage, "chkRegImage")
        Me.chkRegImage.BackColor = System.Drawing.Color.Transparent
        Me.chkRegImage.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRegImage.GlyphInfo = Infragistics.Win.UIElementDrawParams.Office2007CheckBoxGlyphInfo
        Me.chkRegImage.Name = "chkRegImage"
        resources.ApplyResources(ToolTipTextRegImage, "UltraToolTipInfo5")
        Me.UltraToolTipManager.SetUltraToolTip(Me.chkRegImage, ToolTipTextRegImage)
        '
        'FlowPanelConfidences
        '
        resources.ApplyResources(Me.FlowPanelConfidences, "FlowPanelConfidences")
        Me.FlowPanelConfidences.Controls.Add(Me.nudMinRegConfAnchors)
        Me.FlowPanelConfidences.Controls.Add(Me.nudMinRegConfLines)
        Me.FlowPanelConfidences.Controls.Add(Me.nudMinRegConfOCR)
        Me.FlowPanelConfidences.Controls.Add(Me.nudMinRegConfImage)
        Me.FlowPanelConfidences.Name = "FlowPanelConfidences"
        '
        'nudMinRegConfAnchors
        '
        resources.ApplyResources(Me.nudMinRegConfAnchors, "nudMinRegConfAnchors")
        Me.nudMinRegConfAnchors.Name = "nudMinRegConfAnchors"
        '
        'nudMinRegConfLines
        '
        resources.ApplyResources(Me.nudMinRegConfLines, "nudMinRegConfLines")
        Me.nudMinRegConfLines.Name = "nudMinRegConfLines"
        '
        'nudMinRegConfOCR
        '
        resources.ApplyResources(Me.nudMinRegConfOCR, "nudMinRegConfOCR")
        Me.nudMinRegConfOCR.Name = "nudMinRegConfOCR"
        '
        'nudMinRegConfImage
        '
        resources.ApplyResources(Me.nudMinRegConfImage, "nudMinRegConfImage")
        Me.nudMinRegConfImage.Name = "nudMinRegConfImage"
        '
        'picArrow
        '
        resources.ApplyResources(Me.picArrow, "picArrow")
        Me.picArrow.BackColor = System.Drawing.Color.Transparent
        Me.picArrow.Name = "picArrow"
        Me.picArrow.TabStop = False
        '
        'picHelp
        '
        resources.ApplyResources(Me.picHelp, "picHelp")
        Me.picHelp.BackColor = System.Drawing.Color.Transparent
        Me.picHelp.Name = "picHelp"
        Me.picHelp.TabStop = False
        resources.ApplyResources(ToolTipTextGlobalReg, "UltraToolTipInfo6")
        Me.UltraToolTipManager.SetUltraToolTip(Me.picHelp, ToolTipTextGlobalReg)
        '
        'lblMinConf
        '
        resources.ApplyResources(Me.lblMinConf, "lblMinConf")
        Me.lblMinConf.BackColor = System.Drawing.Color.Transparent
        Me.lblMinConf.Name = "lblMinConf"
        '
        'picArrow2
        '
        resources.ApplyResources(Me.picArrow2, "picArrow2")
        Me.picArrow2.BackColor = System.Drawing.Color.Transparent
        Me.picArrow2.Name = "picArrow2"
        Me.picArrow2.TabStop = False
        '
        'picHelp2
        '
        resources.ApplyResources(Me.picHelp2, "picHelp2")
        Me.picHelp2.BackColor = System.Drawing.Color.Transparent
        Me.picHelp2.Name = "picHelp2"
        Me.picHelp2.TabStop = False
        '
        'grpLocalReg
        '
        resources.ApplyResources(Me.grpLocalReg, "grpLocalReg")
        Appearance2.BackColorDisabled = Global.System.Drawing.SystemColors.Window
        resources.ApplyResources(Appearance2, "Appearance2")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ForceApplyResources = "FontData|"
        Me.grpLocalReg.ContentAreaAppearance = Appearance2
        Me.grpLocalReg.Controls.Add(Me.lblMM2)
        Me.grpLocalReg.Controls.Add(Me.lblMM1)
        Me.grpLocalReg.Controls.Add(Me.nudRegMaxDistHor)
        Me.grpLocalReg.Controls.Add(Me.chkRegLocalInvalidates)
        Me.grpLocalReg.Controls.Add(Me.lblMaxFail)
        Me.grpLocalReg.Controls.Add(Me.lblMaxVer)
        Me.grpLocalReg.Controls.Add(Me.lblMaxHor)
        Me.grpLocalReg.Controls.Add(Me.nudRegMaxErr)
        Me.grpLocalReg.Controls.Add(Me.nudRegMaxDistVer)
        Me.grpLocalReg.Controls.Add(Me.chkRegLocalVectors)
        Me.grpLocalReg.Controls.Add(Me.chkRegLocalImage)
        Me.grpLocalReg.Name = "grpLocalReg"
        Me.grpLocalReg.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lblMM2
        '
        resources.ApplyResources(Me.lblMM2, "lblMM2")
        Me.lblMM2.BackColor = System.Drawing.Color.Transparent
        Me.lblMM2.Name = "lblMM2"
        '
        'lblMM1
        '
        resources.ApplyResources(Me.lblMM1, "lblMM1")
        Me.lblMM1.BackColor = System.Drawing.Color.Transparent
        Me.lblMM1.Name = "lblMM1"
        '
        'nudRegMaxDistHor
        '
        resources.ApplyResources(Me.nudRegMaxDistHor, "nudRegMaxDistHor")
        Me.nudRegMaxDistHor.DecimalPlaces = 1
        Me.nudRegMaxDistHor.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudRegMaxDistHor.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudRegMaxDistHor.Name = "nudRegMaxDistHor"
        '
        'chkRegLocalInvalidates
        '
        resources.ApplyResources(Me.chkRegLocalInvalidates, "chkRegLocalInvalidates")
        Me.chkRegLocalInvalidates.BackColor = System.Drawing.Color.Transparent
        Me.chkRegLocalInvalidates.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRegLocalInvalidates.GlyphInfo = Infragistics.Win.UIElementDrawParams.Office2007CheckBoxGlyphInfo
        Me.chkRegLocalInvalidates.Name = "chkRegLocalInvalidates"
        resources.ApplyResources(ToolTipLocRegInvalidates, "UltraToolTipInfo7")
        Me.UltraToolTipManager.SetUltraToolTip(Me.chkRegLocalInvalidates, ToolTipLocRegInvalidates)
        '
        'lblMaxFail
        '
        resources.ApplyResources(Me.lblMaxFail, "lblMaxFail")
        Me.lblMaxFail.BackColor = System.Drawing.Color.Transparent
        Me.lblMaxFail.Name = "lblMaxFail"
        resources.ApplyResources(ToolTipMaxRegFails, "UltraToolTipInfo8")
        Me.UltraToolTipManager.SetUltraToolTip(Me.lblMaxFail, ToolTipMaxRegFails)
        '
        'lblMaxVer
        '
        resources.ApplyResources(Me.lblMaxVer, "lblMaxVer")
        Me.lblMaxVer.BackColor = System.Drawing.Color.Transparent
        Me.lblMaxVer.Name = "lblMaxVer"
        resources.ApplyResources(ToolTipRegMaxVert, "UltraToolTipInfo9")
        Me.UltraToolTipManager.SetUltraToolTip(Me.lblMaxVer, ToolTipRegMaxVert)
        '
        'lblMaxHor
        '
        resources.ApplyResources(Me.lblMaxHor, "lblMaxHor")
        Me.lblMaxHor.BackColor = System.Drawing.Color.Transparent
        Me.lblMaxHor.Name = "lblMaxHor"
        resources.ApplyResources(ToolTipRegMaxHor, "UltraToolTipInfo10")
        Me.UltraToolTipManager.SetUltraToolTip(Me.lblMaxHor, ToolTipRegMaxHor)
        '
        'nudRegMaxErr
        '
        resources.ApplyResources(Me.nudRegMaxErr, "nudRegMaxErr")
        Me.nudRegMaxErr.Name = "nudRegMaxErr"
        '
        'nudRegMaxDistVer
        '
        resources.ApplyResources(Me.nudRegMaxDistVer, "nudRegMaxDistVer")
        Me.nudRegMaxDistVer.DecimalPlaces = 1
        Me.nudRegMaxDistVer.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudRegMaxDistVer.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudRegMaxDistVer.Name = "nudRegMaxDistVer"
        '
        'chkRegLocalVectors
        '
        resources.ApplyResources(Me.chkRegLocalVectors, "chkRegLocalVectors")
        Me.chkRegLocalVectors.BackColor = System.Drawing.Color.Transparent
        Me.chkRegLocalVectors.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRegLocalVectors.GlyphInfo = Infragistics.Win.UIElementDrawParams.Office2007CheckBoxGlyphInfo
        Me.chkRegLocalVectors.Name = "chkRegLocalVectors"
        resources.ApplyResources(ToolTipRegLocalVectors, "UltraToolTipInfo11")
        Me.UltraToolTipManager.SetUltraToolTip(Me.chkRegLocalVectors, ToolTipRegLocalVectors)
        '
        'chkRegLocalImage
        '
        resources.ApplyResources(Me.chkRegLocalImage, "chkRegLocalImage")
        Me.chkRegLocalImage.BackColor = System.Drawing.Color.Transparent
        Me.chkRegLocalImage.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRegLocalImage.GlyphInfo = Infragistics.Win.UIElementDrawParams.Office2007CheckBoxGlyphInfo
        Me.chkRegLocalImage.Name = "chkRegLocalImage"
        resources.ApplyResources(ToolTipLocalReg, "UltraToolTipInfo12")
        Me.UltraToolTipManager.SetUltraToolTip(Me.chkRegLocalImage, ToolTipLocalReg)
        '
        'grpRegMetaMode
        '
        resources.ApplyResources(Me.grpRegMetaMode, "grpRegMetaMode")
        Me.grpRegMetaMode.Controls.Add(Me.optRegMetaMode)
        Me.grpRegMetaMode.Name = "grpRegMetaMode"
        Me.grpRegMetaMode.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'optRegMetaMode
        '
        resources.ApplyResources(Me.optRegMetaMode, "optRegMetaMode")
        Me.optRegMetaMode.BackColor = System.Drawing.Color.Transparent
        Me.optRegMetaMode.BackColorInternal = System.Drawing.Color.Transparent
        Me.optRegMetaMode.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optRegMetaMode.GlyphInfo = Infragistics.Win.UIElementDrawParams.Office2007RadioButtonGlyphInfo
        ValueListItem1.DataValue = "Default Item"
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = "ValueListItem1"
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        ValueListItem2.ForceApplyResources = ""
        ValueListItem3.DataValue = "ValueListItem2"
        resources.ApplyResources(ValueListItem3, "ValueListItem3")
        ValueListItem3.ForceApplyResources = ""
        Me.optRegMetaMode.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optRegMetaMode.ItemSpacingHorizontal = 32
        Me.optRegMetaMode.ItemSpacingVertical = 8
        Me.optRegMetaMode.Name = "optRegMetaMode"
        Me.optRegMetaMode.TextIndentation = 8
        resources.ApplyResources(ToolTipRegMetaMode, "UltraToolTipInfo13")
        Me.UltraToolTipManager.SetUltraToolTip(Me.optRegMetaMode, ToolTipRegMetaMode)
        '
        'UltraToolTipManager
        '
        Me.UltraToolTipManager.AutoPopDelay = 20000
        Me.UltraToolTipManager.ContainingControl = Me
        Me.UltraToolTipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        '
        'TimerBlinkingWarning
        '
        Me.TimerBlinkingWarning.Interval = 700
        '
        'ctlRegistration
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.grpRegistration_Panel)
        Me.Name = "ctlRegistration"
        Me.grpRegistration_Panel.ResumeLayout(False)
        CType(Me.grpGlobalReg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGlobalReg.ResumeLayout(False)
        Me.grpGlobalReg.PerformLayout()
        CType(Me.PictureBox_WarningMissingAnchors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        CType(Me.chkRegAnchors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRegLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRegOCR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRegImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowPanelConfidences.ResumeLayout(False)
        CType(Me.nudMinRegConfAnchors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMinRegConfLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMinRegConfOCR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMinRegConfImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picArrow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picArrow2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHelp2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLocalReg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLocalReg.ResumeLayout(False)
        CType(Me.nudRegMaxDistHor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRegLocalInvalidates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRegMaxErr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRegMaxDistVer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRegLocalVectors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRegLocalImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRegMetaMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRegMetaMode.ResumeLayout(False)
        CType(Me.optRegMetaMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpRegistration_Panel As System.Windows.Forms.Panel
    Friend WithEvents grpGlobalReg As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkRegOCR As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkRegImage As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkRegLines As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents nudMinRegConfOCR As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudMinRegConfLines As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudMinRegConfImage As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMinConf As System.Windows.Forms.Label
    Friend WithEvents grpLocalReg As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents nudRegMaxDistHor As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkRegLocalInvalidates As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblMaxFail As System.Windows.Forms.Label
    Friend WithEvents lblMaxVer As System.Windows.Forms.Label
    Friend WithEvents lblMaxHor As System.Windows.Forms.Label
    Friend WithEvents nudRegMaxErr As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudRegMaxDistVer As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkRegLocalVectors As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkRegLocalImage As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents grpRegMetaMode As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optRegMetaMode As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents picArrow As System.Windows.Forms.PictureBox
    Friend WithEvents picHelp As System.Windows.Forms.PictureBox
    Friend WithEvents picArrow2 As System.Windows.Forms.PictureBox
    Friend WithEvents picHelp2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblMM2 As System.Windows.Forms.Label
    Friend WithEvents lblMM1 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents chkRegAnchors As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents FlowPanelConfidences As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents nudMinRegConfAnchors As System.Windows.Forms.NumericUpDown
    Friend WithEvents PictureBox_WarningMissingAnchors As System.Windows.Forms.PictureBox
    Friend WithEvents TimerBlinkingWarning As System.Windows.Forms.Timer

End Class
