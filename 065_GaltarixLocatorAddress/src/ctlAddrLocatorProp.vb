Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.AddressLoc

''' <summary>
''' The address locator's property page on the dialog's General tab: the project database that the
''' locator checks the addresses it finds against. A choice is kept on the page until Save writes it
''' into the locator definition, as the dialog does before a test and on closing.
''' </summary>
Public Class ctlAddrLocatorProp

    Public Event Changed()

    Private m_oLocatorDef As CscLocatorDef
    Private m_oAddressLoc As CscAddressLocator
    Private m_bOnInit As Boolean
    Private m_bChanged As Boolean

    Private m_oResMgr As System.Resources.ResourceManager =
       New System.Resources.ResourceManager("Galtarix.Locator.Address.dlgLocAddress_lng", GetType(ctlAddrLocatorProp).Module.Assembly)

    ''' <summary>
    ''' Lists the project's databases after a "no database" entry and selects the locator's one. A
    ''' stored name that the project no longer has shows as "no database".
    ''' </summary>
    Public Sub Initialize(ByVal oProj As CscProject, ByVal oLocDef As CscLocatorDef)
        m_bOnInit = True
        m_oLocatorDef = oLocDef
        m_oAddressLoc = CType(oLocDef.LocatorMethod, CscAddressLocator)

        cmbDatabase.Items.Clear()
        cmbDatabase.Items.Add(m_oResMgr.GetString("NoDatabase"))
        For i As Integer = 0 To oProj.Databases.Count - 1
            cmbDatabase.Items.Add(oProj.Databases.ItemByIndex(i).Name)
        Next
        Dim index As Integer = cmbDatabase.FindStringExact(m_oAddressLoc.DatabaseName)
        cmbDatabase.SelectedIndex = If(index > 0, index, 0)

        m_bChanged = False
        m_bOnInit = False
    End Sub

    ''' <summary>
    ''' Writes a changed choice into the locator and assigns the locator method to the definition
    ''' again; an unchanged page writes nothing.
    ''' </summary>
    Public Sub Save()
        If Not m_bChanged OrElse m_oLocatorDef Is Nothing Then Return
        m_oAddressLoc.DatabaseName = If(cmbDatabase.SelectedIndex > 0, cmbDatabase.Text, String.Empty)
        m_oLocatorDef.AssignLocatorMethod(m_oAddressLoc)
        m_bChanged = False
    End Sub

    Private Sub cmbDatabase_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatabase.SelectedIndexChanged
        If m_bOnInit Then Return
        m_bChanged = True
        RaiseEvent Changed()
    End Sub

End Class
