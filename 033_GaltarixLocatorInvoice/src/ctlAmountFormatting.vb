' Lets the user edit how an amount-extraction locator method reads numbers: the decimal symbol,
' the decimal places for amounts and for tax rates, and whether negative signs are kept. Init
' fills the combo boxes and shows the method's current values, and Save writes the control values
' back to that same method object. Init must run before Save, because Save uses the method
' reference that Init stores. Every user edit raises Modified, except the edits Init makes itself.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.InvoiceLoc
Imports System.Resources

Public Class ctlAmountFormatting

    Private m_oResMgr As System.Resources.ResourceManager = _
        New System.Resources.ResourceManager("Galtarix.Locator.Invoice.ctlAmountFormatting_lng", GetType(ctlAmountsGeneral).Module.Assembly)

    ' Locator def and locator method objects
    Private m_oLocatorDef As CscLocatorDef
    Private m_oAmountLoc As CscGerAmountExtraction
    ''' <summary>
    ''' Set only while Init fills the controls, so the change handlers do not report values loaded
    ''' from the locator as user edits.
    ''' </summary>
    Private m_bInitializing As Boolean = False

    ' Modified event
    Public Event Modified()

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Painting the control itself with a transparent back colour lets the parent's background
        ' show through.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
    End Sub

    Public Sub Init(ByVal oProj As CscProject, _
                    ByVal oLocDef As CscLocatorDef, _
                    ByVal s As List(Of String))

        m_bInitializing = True

        ' Set common references
        m_oLocatorDef = oLocDef
        ' Save writes to this object, not to a copy, so the stored locator settings change only
        ' when Save is called.
        m_oAmountLoc = m_oLocatorDef.LocatorMethod

        ' Add items to the comboboxes
        uceDecimalSymbol.Items.Add(Galtarix.Cascade.Project.CscAmountFormatType.AmountFormatTypeLikeOS, m_oResMgr.GetString("LikeOS"))
        ' Each item's DataValue holds the enum value, which Save reads back. The order dot and
        ' then comma must match the indexes used in the Select Case below.
        uceDecimalSymbol.Items.Add(Galtarix.Cascade.Project.CscAmountFormatType.AmountFormatTypeDot, ".")
        uceDecimalSymbol.Items.Add(Galtarix.Cascade.Project.CscAmountFormatType.AmountFormatTypeComma, ",")

        ' Initialize the values:
        '   0: Format follows the operating system's regional settings
        '   1: Decimal is '.'
        '   2: Decimal is ','
        Select Case m_oAmountLoc.AmountFormat
            Case Galtarix.Cascade.Project.CscAmountFormatType.AmountFormatTypeLikeOS
                uceDecimalSymbol.SelectedIndex = 0
            Case Galtarix.Cascade.Project.CscAmountFormatType.AmountFormatTypeDot
                uceDecimalSymbol.SelectedIndex = 1
            Case Galtarix.Cascade.Project.CscAmountFormatType.AmountFormatTypeComma
                uceDecimalSymbol.SelectedIndex = 2
        End Select

        Dim i As Int32
        ' Item i sits at index i, so an index is also a count of places: DecimalPlacesAmounts = 2
        ' selects index 2, which shows "2". Save writes the index back as the count.
        For i = 0 To 4
            uceNoSymbolsAmounts.Items.Add(i)
            uceNoSymbolsTaxRates.Items.Add(i)
        Next i

        uceNoSymbolsAmounts.SelectedIndex = m_oAmountLoc.DecimalPlacesAmounts
        uceNoSymbolsTaxRates.SelectedIndex = m_oAmountLoc.DecimalPlacesTaxRates
        chkNegativeAmounts.Checked = m_oAmountLoc.KeepNegativeSigns

        m_bInitializing = False
    End Sub

    Public Sub Save()
        m_oAmountLoc.KeepNegativeSigns = chkNegativeAmounts.Checked
        m_oAmountLoc.DecimalPlacesAmounts = uceNoSymbolsAmounts.SelectedIndex
        m_oAmountLoc.DecimalPlacesTaxRates = uceNoSymbolsTaxRates.SelectedIndex
        m_oAmountLoc.AmountFormat = CType(uceDecimalSymbol.SelectedItem.DataValue, Galtarix.Cascade.Project.CscAmountFormatType)
    End Sub

    Private Sub chkNegativeAmounts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNegativeAmounts.CheckedChanged
        If m_bInitializing = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub uceDecimalSymbol_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uceDecimalSymbol.ValueChanged
        If m_bInitializing = False Then
            RaiseEvent Modified()
        End If
    End Sub


    Private Sub uceNoSymbolsAmounts_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceNoSymbolsAmounts.ValueChanged
        If m_bInitializing = False Then
            RaiseEvent Modified()
        End If

    End Sub

    ''' <summary>
    ''' Tax-rate edits also mark the control modified, the same as the other three inputs.
    ''' </summary>
    Private Sub uceNoSymbolsTaxRates_ValueChanged(sender As Object, e As EventArgs) Handles uceNoSymbolsTaxRates.ValueChanged
        If m_bInitializing = False Then
            RaiseEvent Modified()
        End If
    End Sub
End Class
