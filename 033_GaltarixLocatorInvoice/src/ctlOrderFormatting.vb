' Lets the user pick the date order and delimiter used by an order extraction locator, and shows a
' sample date for the current choice. Init fills two combo boxes, selects the entries that match
' the locator's stored values and draws the first sample, while a flag stops the change handlers
' from reacting. Each later user change raises Modified and redraws the sample. Save writes both
' selections back to the locator, so Init must have run first to set the locator and fill the
' lists.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.InvoiceLoc


Public Class ctlOrderFormatting
    Dim m_oResMgr As Resources.ResourceManager = New Resources.ResourceManager("Galtarix.Locator.Invoice.ctlOrderFormatting_lng", GetType(ctlOrderFormatting).Module.Assembly)
    Dim m_oLocatorDef As CscLocatorDef
    Dim m_oOrderLoc As CscGerOrderExtraction
    ''' <summary>
    ''' True only while Init fills and selects the lists, so the ValueChanged handlers skip those
    ''' programmatic changes and do not report them as edits.
    ''' </summary>
    Dim m_bInitializing As Boolean = False
    Public Event Modified()

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' WinForms only accepts Color.Transparent as a back color when
        ' SupportsTransparentBackColor is set, so this style must be set before the next line.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent

    End Sub

    Public Sub Init(ByVal oProj As CscProject, ByVal oLocDef As CscLocatorDef, ByVal s As System.Collections.Generic.List(Of System.String))
        m_bInitializing = True

        m_oLocatorDef = oLocDef
        ' The date settings read here and written by Save live on the locator's method object, not
        ' on the definition itself.
        m_oOrderLoc = m_oLocatorDef.LocatorMethod

        ' Date formatting

        Me.uceDateFormat.Items.Add(Galtarix.Cascade.Project.CscDateFormatType.CscDateFormatTypeDDMMYYYY, m_oResMgr.GetString("DDMMYYYY"))
        Me.uceDateFormat.Items.Add(Galtarix.Cascade.Project.CscDateFormatType.CscDateFormatTypeMMDDYYYY, m_oResMgr.GetString("MMDDYYYY"))
        Me.uceDateFormat.Items.Add(Galtarix.Cascade.Project.CscDateFormatType.CscDateFormatTypeYYYYMMDD, m_oResMgr.GetString("YYYYMMDD"))
        ' The indices follow the order of the Add calls above, so reordering those items means
        ' changing these numbers too.
        Select Case m_oOrderLoc.DateFormatType
            Case Galtarix.Cascade.Project.CscDateFormatType.CscDateFormatTypeDDMMYYYY : Me.uceDateFormat.SelectedIndex = 0
            Case Galtarix.Cascade.Project.CscDateFormatType.CscDateFormatTypeMMDDYYYY : Me.uceDateFormat.SelectedIndex = 1
            Case Galtarix.Cascade.Project.CscDateFormatType.CscDateFormatTypeYYYYMMDD : Me.uceDateFormat.SelectedIndex = 2
        End Select

        Me.uceDateDelimiter.Items.Add(Galtarix.Cascade.Project.CscDateFormatDelimiter.CscDateFormatDelimiterDash, "-")
        Me.uceDateDelimiter.Items.Add(Galtarix.Cascade.Project.CscDateFormatDelimiter.CscDateFormatDelimiterNone, m_oResMgr.GetString("NoDelimiter"))
        Me.uceDateDelimiter.Items.Add(Galtarix.Cascade.Project.CscDateFormatDelimiter.CscDateFormatDelimiterPeriod, ".")
        Me.uceDateDelimiter.Items.Add(Galtarix.Cascade.Project.CscDateFormatDelimiter.CscDateFormatDelimiterSlash, "/")
        Select Case m_oOrderLoc.DateFormatDelimiter
            Case Galtarix.Cascade.Project.CscDateFormatDelimiter.CscDateFormatDelimiterDash : Me.uceDateDelimiter.SelectedIndex = 0
            Case Galtarix.Cascade.Project.CscDateFormatDelimiter.CscDateFormatDelimiterNone : Me.uceDateDelimiter.SelectedIndex = 1
            Case Galtarix.Cascade.Project.CscDateFormatDelimiter.CscDateFormatDelimiterPeriod : Me.uceDateDelimiter.SelectedIndex = 2
            Case Galtarix.Cascade.Project.CscDateFormatDelimiter.CscDateFormatDelimiterSlash : Me.uceDateDelimiter.SelectedIndex = 3
        End Select
        ' Drawn here because the handlers exit early while the flag is set and would not draw it.
        UpdateDateSample()

        m_bInitializing = False
    End Sub

    'Handles the save operations
    Public Sub Save()
        ' DataValue holds the enum value given to Items.Add in Init, so it casts straight back to
        ' the locator's type.
        m_oOrderLoc.DateFormatType = CType(Me.uceDateFormat.SelectedItem.DataValue, Galtarix.Cascade.Project.CscDateFormatType)
        m_oOrderLoc.DateFormatDelimiter = CType(Me.uceDateDelimiter.SelectedItem.DataValue, Galtarix.Cascade.Project.CscDateFormatDelimiter)
    End Sub

    ''' <summary>
    ''' Builds the fixed date 31 December 2005 in the chosen order with the chosen separator, e.g.
    ''' MMDDYYYY with Slash gives "12/31/2005" and YYYYMMDD with None gives "20051231".
    ''' </summary>
    Private Sub UpdateDateSample()
        Dim eFormat As Galtarix.Cascade.Project.CscDateFormatType
        Dim eDelimiter As Galtarix.Cascade.Project.CscDateFormatDelimiter
        Dim sFormatted As String
        ' Starts empty, so an unmatched delimiter gives digits with no separator, the same as the
        ' None choice.
        Dim sDelimiter As String = ""

        eFormat = uceDateFormat.SelectedItem.DataValue
        eDelimiter = uceDateDelimiter.SelectedItem.DataValue

        sFormatted = ""
        Select Case eDelimiter
            Case Galtarix.Cascade.Project.CscDateFormatDelimiter.CscDateFormatDelimiterDash : sDelimiter = "-"
            Case Galtarix.Cascade.Project.CscDateFormatDelimiter.CscDateFormatDelimiterNone : sDelimiter = ""
            Case Galtarix.Cascade.Project.CscDateFormatDelimiter.CscDateFormatDelimiterPeriod : sDelimiter = "."
            Case Galtarix.Cascade.Project.CscDateFormatDelimiter.CscDateFormatDelimiterSlash : sDelimiter = "/"
        End Select

        Select Case eFormat
            Case Galtarix.Cascade.Project.CscDateFormatType.CscDateFormatTypeDDMMYYYY : sFormatted = "31" & sDelimiter & "12" & sDelimiter & "2005"
            Case Galtarix.Cascade.Project.CscDateFormatType.CscDateFormatTypeMMDDYYYY : sFormatted = "12" & sDelimiter & "31" & sDelimiter & "2005"
            Case Galtarix.Cascade.Project.CscDateFormatType.CscDateFormatTypeYYYYMMDD : sFormatted = "2005" & sDelimiter & "12" & sDelimiter & "31"
        End Select
        lblSample.Text = sFormatted
    End Sub

    Private Sub uceDateFormat_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceDateFormat.ValueChanged
        If m_bInitializing = True Then
            Exit Sub
        End If

        ' Only tells the host that something changed. The locator is not updated until Save is
        ' called.
        RaiseEvent Modified

        UpdateDateSample()
    End Sub

    ''' <summary>
    ''' Uses the same guard and order as the date format handler, so either list can change the
    ''' sample.
    ''' </summary>
    Private Sub uceDateDelimiter_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceDateDelimiter.ValueChanged
        If m_bInitializing = True Then
            Exit Sub
        End If

        RaiseEvent Modified

        UpdateDateSample()
    End Sub

End Class
