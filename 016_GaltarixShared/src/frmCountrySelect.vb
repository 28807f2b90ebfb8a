' Lets the user pick a country or region and returns its GeoId, or -1 unless the dialog ends with
' OK. Start stores the exclusion list and then shows the form. The Load handler reads that list,
' so the form has to be opened through Start. Load adds one entry per region display name, built
' from all specific cultures, and skips excluded GeoIds.
Option Strict On
Imports System.Globalization

Public Class frmCountrySelect
    Dim m_Exclusionlist As ArrayList

    Private Sub frmCountrySelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim infos() As CultureInfo = CultureInfo.GetCultures(CultureTypes.AllCultures)

        For Each cultinfo As CultureInfo In infos
            ' Neutral cultures and the empty invariant culture name are skipped, so RegionInfo is
            ' built only from specific culture names.
            If Not cultinfo.IsNeutralCulture Then
                If cultinfo.Name <> "" Then
                    Dim RI As RegionInfo = New RegionInfo(cultinfo.Name)
                    If Not m_Exclusionlist.Contains(RI.GeoId) Then
                        ' Many cultures map to the same region, so duplicates are filtered out by
                        ' display name.
                        If Not ItemExists(RI.DisplayName) Then
                            Me.UltraComboEditor1.Items.Add(RI.GeoId, RI.DisplayName)
                        End If
                    End If
                End If
            End If
        Next

        Me.UltraComboEditor1.Items.ValueList.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending

        If Me.UltraComboEditor1.Items.Count > 0 Then
            Me.UltraComboEditor1.SelectedIndex = 0
        End If

        Me.UltraComboEditor1.Focus()
    End Sub

    ''' <summary>
    ''' Scans the current entries one by one, comparing their display text.
    ''' </summary>
    Private Function ItemExists(s As String) As Boolean
        Dim e As Infragistics.Win.ValueListItemEnumerator
        Dim i As Infragistics.Win.ValueListItem

        e = Me.UltraComboEditor1.Items.GetEnumerator

        Do While (e.MoveNext)

            i = e.Current
            If i.DisplayText = s Then
                Return True
            End If
        Loop

        Return False
    End Function

    Public Function Start(ExclusionList As ArrayList) As Integer
        Dim result As DialogResult

        m_Exclusionlist = ExclusionList
        result = Me.ShowDialog()

        If result <> DialogResult.OK Then
            Return -1
        End If

        ' Returns the GeoId that was stored as the value when the item was added.
        Return CInt(Me.UltraComboEditor1.SelectedItem.DataValue)
    End Function

    Private Sub UltraComboEditor1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles UltraComboEditor1.KeyPress
        ' Pressing Enter in the combo box confirms the selection, just like OK.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
            Return
        End If
    End Sub

    Private Sub UltraComboEditor1_ValueChanged(sender As Object, e As EventArgs) Handles UltraComboEditor1.ValueChanged

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
