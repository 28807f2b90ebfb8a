Option Strict On
Option Explicit On 

#Region "Imports"

Imports System.ComponentModel

#End Region

Public Class dlgFilterProgress

#Region "Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Set maximum for count of documents
    ''' </summary>
    ''' <param name="m">Max value</param>
    Public Sub SetMax(ByVal m As Integer)
        ' The maximum is set before the value is reset.
        Me.prbFilter.Maximum = m
        Me.prbFilter.Value = 0
    End Sub

    ''' <summary>
    ''' Increase filtered count of documents by one
    ''' </summary>
    Public Sub Increase()
        ' Callers should call SetMax first and call this at most m times.
        Me.prbFilter.Value += 1
    End Sub

End Class
