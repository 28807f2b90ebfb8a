' Shows a modal dialog listing the license serial numbers that one amount, dates or order
' extraction method holds for a single knowledge base, and lets the user add or remove them. The
' shared entry point creates the dialog and stores the passed method in the field matching its
' type. It then fills the list box from that method, shows the dialog and reports whether anything
' changed. The insert and remove handlers edit the method's license list and then rebuild the list
' box, so each item's stored index matches the current list. F1 and the help button open the same
' web help topic.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.InvoiceLoc
Imports System.Resources
imports Galtarix.Shared
Imports Galtarix.Mailroom.Common

Public Class dlgKBLicenseInfo

    ''' <summary>
    ''' Pairs the displayed serial number with its position in the method's full license list. That
    ''' list also holds entries for other knowledge bases, so the list box position cannot be used
    ''' for removal.
    ''' </summary>
    Private Class LBoxItem
        Public Sub New(ByVal SerialNumber As String, ByVal index As Integer)
            m_SerialNumber = SerialNumber
            m_Index = index
        End Sub

        Public Overrides Function ToString() As String
            Return m_SerialNumber
        End Function

        Public Function GetIndex() As Integer
            Return m_Index
        End Function

        Private m_SerialNumber As String
        Private m_Index As Integer
    End Class

    ''' <summary>
    ''' Help context identifier passed to ShowWebHelp by InternalShowHelp.
    ''' </summary>
    Private Const lCONTEXTID As Integer = 2063
    Private m_oKnowledgeBaseInfo As CscKnowledgeBaseInfo

    Dim m_oResMgr As ResourceManager = New Resources.ResourceManager("Galtarix.ProjectExtension.dlgKBLicenseInfo_lng", GetType(dlgKBLicenseInfo).Module.Assembly)

    ''' <summary>
    ''' Creates a dialog for a single use, runs it modally and disposes it once it closes. Returns
    ''' True only if a license was inserted or removed during that session.
    ''' </summary>
    Public Shared Function DisplayLicenseInfo(ByVal oLocatorMethod As ICscExtractionMethod, ByVal oKnowledgeBaseInfo As CscKnowledgeBaseInfo, ByVal oParent As System.Windows.Forms.IWin32Window) As Boolean
        Dim retval As Boolean
        Dim dlg As dlgKBLicenseInfo = New dlgKBLicenseInfo()
        retval = dlg.OnDisplayLicenseInfo(oLocatorMethod, oKnowledgeBaseInfo, oParent)
        dlg.Dispose()

        Return retval

    End Function
    Friend m_oAmountLoc As CscGerAmountExtraction
    Friend m_oInvoiceLoc As CscGerDatesExtraction
    Friend m_oOrderLoc As CscGerOrderExtraction
    Dim m_bCancelClosing As Boolean = False
    ''' <summary>
    ''' Set by the insert and remove handlers and returned as the dialog's result.
    ''' </summary>
    Dim m_bModified As Boolean = False

    Public Function OnDisplayLicenseInfo(ByVal oLocatorMethod As ICscExtractionMethod, ByVal oKnowledgeBaseInfo As CscKnowledgeBaseInfo, ByVal oParent As System.Windows.Forms.IWin32Window) As Boolean
        lblKBName.Text = oKnowledgeBaseInfo.Name
        m_oKnowledgeBaseInfo = oKnowledgeBaseInfo
        ' Only the field whose type matches the passed method is set; the other two stay Nothing,
        ' and later code branches on which field is non-Nothing.
        If TypeOf oLocatorMethod Is CscGerAmountExtraction Then
            m_oAmountLoc = DirectCast(oLocatorMethod, CscGerAmountExtraction)
        End If
        If TypeOf oLocatorMethod Is CscGerDatesExtraction Then
            m_oInvoiceLoc = DirectCast(oLocatorMethod, CscGerDatesExtraction)
        End If
        If TypeOf oLocatorMethod Is CscGerOrderExtraction Then
            m_oOrderLoc = DirectCast(oLocatorMethod, CscGerOrderExtraction)
        End If
        lblKBName.Text = oKnowledgeBaseInfo.Name
        FillSerialNumbers()
        ShowDialog(oParent)
        Return m_bModified
    End Function

    ''' <summary>
    ''' Rebuilds the list from scratch and keeps only entries whose LicenseKB equals this knowledge
    ''' base's name, together with their full-list index. For example, if LicenseKB holds "A", "B",
    ''' "A" and this base is "A", the items carry indexes 0 and 2.
    ''' </summary>
    Private Sub FillSerialNumbers()
        Dim iIdx As Integer
        lboxSerialNumbers.Items.Clear()
        If Not m_oAmountLoc Is Nothing Then
            For iIdx = 0 To (m_oAmountLoc.LicenseSNCount - 1) Step 1
                If m_oKnowledgeBaseInfo.Name = m_oAmountLoc.LicenseKB(iIdx) Then
                    lboxSerialNumbers.Items.Add(New LBoxItem(m_oAmountLoc.LicenseSerialNumber(iIdx), iIdx))
                End If
            Next
        End If
        If Not m_oInvoiceLoc Is Nothing Then
            For iIdx = 0 To (m_oInvoiceLoc.LicenseSNCount - 1) Step 1
                If m_oKnowledgeBaseInfo.Name = m_oInvoiceLoc.LicenseKB(iIdx) Then
                    lboxSerialNumbers.Items.Add(New LBoxItem(m_oInvoiceLoc.LicenseSerialNumber(iIdx), iIdx))
                End If
            Next
        End If
        If Not m_oOrderLoc Is Nothing Then
            For iIdx = 0 To (m_oOrderLoc.LicenseSNCount - 1) Step 1
                If m_oKnowledgeBaseInfo.Name = m_oOrderLoc.LicenseKB(iIdx) Then
                    lboxSerialNumbers.Items.Add(New LBoxItem(m_oOrderLoc.LicenseSerialNumber(iIdx), iIdx))
                End If
            Next
        End If
        ' Selects the first item so remove has a target, and disables remove when the list is
        ' empty.
        If lboxSerialNumbers.Items.Count > 0 Then
            lboxSerialNumbers.SelectedIndex = 0
            btnRemoveLicense.Enabled = True
        Else
            btnRemoveLicense.Enabled = False
        End If
    End Sub

    Private Sub btnInsertLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsertLicense.Click
        Dim oLocatorMethod As ICscExtractionMethod = Nothing
        ' Picks whichever method field is set; if several were set, the later checks overwrite the
        ' earlier ones.
        If Not m_oAmountLoc Is Nothing Then
            oLocatorMethod = m_oAmountLoc
        End If
        If Not m_oInvoiceLoc Is Nothing Then
            oLocatorMethod = m_oInvoiceLoc
        End If
        If Not m_oOrderLoc Is Nothing Then
            oLocatorMethod = m_oOrderLoc
        End If
        If dlgInsertKBLicense.DisplayInsertLicDlg(oLocatorMethod, m_oKnowledgeBaseInfo, Me) Then
            m_bModified = True
        End If
        ' Refills even when the insert dialog reports no change.
        FillSerialNumbers()
    End Sub

    Private Sub btnRemoveLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveLicense.Click
        ' Does nothing when no item is selected.
        If lboxSerialNumbers.SelectedIndex >= 0 Then
            Dim oItem As LBoxItem = lboxSerialNumbers.SelectedItem
            Dim sSerialNumber As String = oItem.ToString()
            Dim iIndex As Integer = oItem.GetIndex()
            ' The RemoveLicense resource string is a format with the serial number as its
            ' argument; only a Yes answer removes, while No and Cancel leave the list unchanged.
            Dim sTextFmt As String = m_oResMgr.GetString("RemoveLicense")
            Dim sText As String = String.Format(sTextFmt, sSerialNumber)
            If MsgBox(sText, MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, oIApplication.MsgBoxTitle) = MsgBoxResult.Yes Then
                If Not m_oAmountLoc Is Nothing Then
                    m_oAmountLoc.RemoveLicenseSerialNumber(iIndex)
                End If
                If Not m_oInvoiceLoc Is Nothing Then
                    m_oInvoiceLoc.RemoveLicenseSerialNumber(iIndex)
                End If
                If Not m_oOrderLoc Is Nothing Then
                    m_oOrderLoc.RemoveLicenseSerialNumber(iIndex)
                End If
                ' Refilling reloads the indexes from the method's current list, so a later removal
                ' uses current positions.
                FillSerialNumbers()
                m_bModified = True
            End If
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ShowWebHelp(lCONTEXTID, oIApplication.WebHelp_Modulename, GetWebHelpRegistryPath(oIApplication.WebHelp_RegRoot), oIApplication.WebHelp_ValueName, oIApplication.MsgBoxTitle)
    End Sub

    Private Sub dlgKBLicenseInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Marking the key as handled keeps F1 from being processed further after help opens.
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
            e.Handled = True
        End If
    End Sub
End Class
