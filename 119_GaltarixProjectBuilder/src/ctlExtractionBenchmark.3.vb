' Holds one benchmark extraction object and two grid header buttons as event-bound fields, and
' exposes the extraction object read-only.
Imports System.ComponentModel
Imports Galtarix.Shared.WPF

Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Cascade.ExtractionLibrary
Imports Galtarix.ProjectBuilder.clsEnums

Imports Galtarix.Cascade.Extensions.FileFilterTest


Partial Public Class ctlExtractionBenchmark
    Inherits System.Windows.Forms.UserControl

    Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton

#Region "Events"

#End Region


    ''' <summary>
    ''' Not created here, so ClsBenchmarkExt returns Nothing until a value is assigned; WithEvents
    ''' rebinds handlers on each assignment.
    ''' </summary>
    Private WithEvents m_clsBenchmarkExt As clsBenchmarkExtraction
    ''' <summary>
    ''' Both header buttons are constructed with the control.
    ''' </summary>
    Private WithEvents m_gridSumColumnHeaderButton As New clsBenchmarkExtraction.ColumnHeaderButton
    Private WithEvents m_gridFieldsRowSelectorHeaderButton As New clsBenchmarkExtraction.RowSelectorHeaderButton

    Public ReadOnly Property ClsBenchmarkExt() As clsBenchmarkExtraction
        Get
            Return m_clsBenchmarkExt
        End Get
    End Property


End Class
