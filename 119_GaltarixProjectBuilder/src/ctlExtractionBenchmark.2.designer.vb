Partial Class ctlExtractionBenchmark
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lbl_ElapsedTime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents UltraToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents TimerShowTooltip As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnExport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents utcBenchmark As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpLegendBenchmark As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents BenchLabelDText As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BenchLabelD As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BenchLabelCText As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BenchLabelC As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BenchLabelBText As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BenchLabelB As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents BenchLabelAText As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BenchLabelA As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnStart As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpSummary As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents GridSum As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents grpDetails As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents GridFields As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpLegendComprare As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents CompLabelDText As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CompLabelD As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents CompLabelCText As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CompLabelC As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents CompLabelBText As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CompLabelB As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
End Class
