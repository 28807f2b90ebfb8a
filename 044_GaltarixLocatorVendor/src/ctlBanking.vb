' Hosts four banking-detail item controls and ties each one to a numbered slot (1 to 4) of a
' vendor locator's banking settings. Init takes the vendor locator from the locator definition and
' passes each item its slot's formatter, FL, column, threshold and bonus values, together with the
' shared project, class, string list and a slot-specific tooltip message. InitDBLVendor_col and
' SaveData read the same stored locator, so Init must run first. Each item's Modified event is
' forwarded as this control's single Modified event.
Imports Galtarix.Cascade.Project

Public Class ctlBanking

    Private m_oClass As CscClass
    Private m_oLocatorDef As CscLocatorDef
    Private m_oProj As CscProject
    ''' <summary>
    ''' Set only in Init; every other method reads the slot settings through it, so calling
    ''' InitDBLVendor_col or SaveData before Init dereferences Nothing.
    ''' </summary>
    Private m_oVenLoc As Galtarix.Cascade.VendorLocator.CscVendorLocator

    Private m_bCheckEventEnabled As Boolean = False
#Region "Events"
    ''' <summary>
    ''' Raised whenever any of the four items reports a change, so a host needs only one
    ''' subscription, though it cannot tell which slot changed.
    ''' </summary>
    Public Event Modified()
#End Region
#Region "Methods"
    ''' <summary>
    ''' For slot N, item N gets the BankingDetailsN label, the locator's ...BankingDetailsN
    ''' formatter, FL, column, threshold and bonus, and ToolTip_DBColumn_msgN. The numbers must
    ''' match across every argument, or one item would show or edit another slot's settings.
    ''' </summary>
    Public Sub Init(oProj As CscProject, oClass As CscClass, s As List(Of String), oLocDef As CscLocatorDef)
        m_oClass = oClass
        m_oProj = oProj
        m_oVenLoc = oLocDef.LocatorMethod

        Ctl_Banking_item1.Init(My.Resources.ctlBanking_lng.BankingDetails1, m_oVenLoc.BD_Formatter_BankingDetails1, m_oVenLoc.BD_FL_BankingDetails1, m_oVenLoc.BD_Col_BankingDetails1, m_oVenLoc.InThreshold_BankingDetails1, m_oVenLoc.InBonus_BankingDetails1, oProj, oClass, s, oLocDef, My.Resources.ctlBanking_lng.ToolTip_DBColumn_title, My.Resources.ctlBanking_lng.ToolTip_DBColumn_msg1)
        Ctl_Banking_item2.Init(My.Resources.ctlBanking_lng.BankingDetails2, m_oVenLoc.BD_Formatter_BankingDetails2, m_oVenLoc.BD_FL_BankingDetails2, m_oVenLoc.BD_Col_BankingDetails2, m_oVenLoc.InThreshold_BankingDetails2, m_oVenLoc.InBonus_BankingDetails2, oProj, oClass, s, oLocDef, My.Resources.ctlBanking_lng.ToolTip_DBColumn_title, My.Resources.ctlBanking_lng.ToolTip_DBColumn_msg2)
        Ctl_Banking_item3.Init(My.Resources.ctlBanking_lng.BankingDetails3, m_oVenLoc.BD_Formatter_BankingDetails3, m_oVenLoc.BD_FL_BankingDetails3, m_oVenLoc.BD_Col_BankingDetails3, m_oVenLoc.InThreshold_BankingDetails3, m_oVenLoc.InBonus_BankingDetails3, oProj, oClass, s, oLocDef, My.Resources.ctlBanking_lng.ToolTip_DBColumn_title, My.Resources.ctlBanking_lng.ToolTip_DBColumn_msg3)
        Ctl_Banking_item4.Init(My.Resources.ctlBanking_lng.BankingDetails4, m_oVenLoc.BD_Formatter_BankingDetails4, m_oVenLoc.BD_FL_BankingDetails4, m_oVenLoc.BD_Col_BankingDetails4, m_oVenLoc.InThreshold_BankingDetails4, m_oVenLoc.InBonus_BankingDetails4, oProj, oClass, s, oLocDef, My.Resources.ctlBanking_lng.ToolTip_DBColumn_title, My.Resources.ctlBanking_lng.ToolTip_DBColumn_msg4)

    End Sub

    ''' <summary>
    ''' Repeats the per-slot wiring with the DBLVendor string added in front. The argument order
    ''' differs from Init: column comes before FL, and class before project. Edits must follow each
    ''' item's own signature rather than copying lines from Init.
    ''' </summary>
    Public Sub InitDBLVendor_col(oProj As CscProject, oClass As CscClass, s As List(Of String), DBLVendor As String)

        Ctl_Banking_item1.InitDBLVendor_col(DBLVendor, m_oVenLoc.BD_Col_BankingDetails1, m_oVenLoc.BD_FL_BankingDetails1, m_oVenLoc.BD_Formatter_BankingDetails1, m_oVenLoc.InThreshold_BankingDetails1, m_oVenLoc.InBonus_BankingDetails1, oClass, oProj, s, My.Resources.ctlBanking_lng.ToolTip_DBColumn_title, My.Resources.ctlBanking_lng.ToolTip_DBColumn_msg1)
        Ctl_Banking_item2.InitDBLVendor_col(DBLVendor, m_oVenLoc.BD_Col_BankingDetails2, m_oVenLoc.BD_FL_BankingDetails2, m_oVenLoc.BD_Formatter_BankingDetails2, m_oVenLoc.InThreshold_BankingDetails2, m_oVenLoc.InBonus_BankingDetails2, oClass, oProj, s, My.Resources.ctlBanking_lng.ToolTip_DBColumn_title, My.Resources.ctlBanking_lng.ToolTip_DBColumn_msg2)
        Ctl_Banking_item3.InitDBLVendor_col(DBLVendor, m_oVenLoc.BD_Col_BankingDetails3, m_oVenLoc.BD_FL_BankingDetails3, m_oVenLoc.BD_Formatter_BankingDetails3, m_oVenLoc.InThreshold_BankingDetails3, m_oVenLoc.InBonus_BankingDetails3, oClass, oProj, s, My.Resources.ctlBanking_lng.ToolTip_DBColumn_title, My.Resources.ctlBanking_lng.ToolTip_DBColumn_msg3)
        Ctl_Banking_item4.InitDBLVendor_col(DBLVendor, m_oVenLoc.BD_Col_BankingDetails4, m_oVenLoc.BD_FL_BankingDetails4, m_oVenLoc.BD_Formatter_BankingDetails4, m_oVenLoc.InThreshold_BankingDetails4, m_oVenLoc.InBonus_BankingDetails4, oClass, oProj, s, My.Resources.ctlBanking_lng.ToolTip_DBColumn_title, My.Resources.ctlBanking_lng.ToolTip_DBColumn_msg4)

    End Sub

    ''' <summary>
    ''' Each item gets only its slot's five locator settings, in the order FL, column, formatter,
    ''' threshold, bonus. No project, class, list or tooltip arguments are passed here.
    ''' </summary>
    Public Sub SaveData()

        Ctl_Banking_item1.SaveData(m_oVenLoc.BD_FL_BankingDetails1, m_oVenLoc.BD_Col_BankingDetails1, m_oVenLoc.BD_Formatter_BankingDetails1, m_oVenLoc.InThreshold_BankingDetails1, m_oVenLoc.InBonus_BankingDetails1)
        Ctl_Banking_item2.SaveData(m_oVenLoc.BD_FL_BankingDetails2, m_oVenLoc.BD_Col_BankingDetails2, m_oVenLoc.BD_Formatter_BankingDetails2, m_oVenLoc.InThreshold_BankingDetails2, m_oVenLoc.InBonus_BankingDetails2)
        Ctl_Banking_item3.SaveData(m_oVenLoc.BD_FL_BankingDetails3, m_oVenLoc.BD_Col_BankingDetails3, m_oVenLoc.BD_Formatter_BankingDetails3, m_oVenLoc.InThreshold_BankingDetails3, m_oVenLoc.InBonus_BankingDetails3)
        Ctl_Banking_item4.SaveData(m_oVenLoc.BD_FL_BankingDetails4, m_oVenLoc.BD_Col_BankingDetails4, m_oVenLoc.BD_Formatter_BankingDetails4, m_oVenLoc.InThreshold_BankingDetails4, m_oVenLoc.InBonus_BankingDetails4)

    End Sub
#End Region
#Region "Event Handlers"
    ''' <summary>
    ''' All four handlers behave the same and carry no slot information.
    ''' </summary>
    Private Sub CtlBankingItem1_Modified() Handles Ctl_Banking_item1.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub CtlBankingItem2_Modified() Handles Ctl_Banking_item2.Modified
        RaiseEvent Modified()
    End Sub

    Private Sub CtlBankingItem3_Modified() Handles Ctl_Banking_item3.Modified
        RaiseEvent Modified()
    End Sub
    Private Sub CtlBankingItem4_Modified() Handles Ctl_Banking_item4.Modified
        RaiseEvent Modified()
    End Sub

#End Region

    Private Sub Ctl_Banking_item1_Load(sender As Object, e As EventArgs)

    End Sub
End Class
