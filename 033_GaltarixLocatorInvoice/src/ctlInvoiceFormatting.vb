' Lets a user choose the date order and delimiter for the invoice locator's date extraction, shows
' a sample date built from both choices, and writes them back on request. Init must run first: it
' binds the locator definition, fills both combos, preselects the stored settings and draws the
' sample, while m_bInitializing holds back change handling. After that, each change in either
' combo raises Modified and redraws the sample. Save copies the selected values to the locator
' method.
Imports Galtarix.Cascade.Project

Public Class ctlInvoiceFormatting

    Private m_oResMgr As System.Resources.ResourceManager = New Resources.ResourceManager("Galtarix.Locator.Invoice.ctlInvoiceFormatting_lng", GetType(Galtarix.Locator.Invoice.ctlAmountsGeneral).Module.Assembly)
    Private m_oLocatorDef As Galtarix.Cascade.Project.CscLocatorDef
    Private m_oInvoiceLoc As Galtarix.Cascade.InvoiceLoc.CscGerDatesExtraction
    ''' <summary>
    ''' True only while Init runs, so that selections made in code are not reported as user edits.
    ''' </summary>
    Private m_bInitializing As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Transparent back color is accepted only when SupportsTransparentBackColor is on, so the
        ' style must be set before BackColor.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = System.Drawing.Color.Transparent
    End Sub

    Public Event Modified()

    Public Sub Init(ByVal oProj As CscProject, _
                    ByVal oLocDef As CscLocatorDef, _
                    ByVal s As List(Of String))

        m_bInitializing = True

        m_oLocatorDef = oLocDef
        ' LocatorMethod is stored as a CscGerDatesExtraction, so the definition passed in must
        ' carry a method of that kind.
        m_oInvoiceLoc = m_oLocatorDef.LocatorMethod

        Me.uceDateFormat.Items.Add(CscDateFormatType.CscDDMMYYYY, m_oResMgr.GetString("DDMMYYYY"))
        Me.uceDateFormat.Items.Add(CscDateFormatType.CscMMDDYYYY, m_oResMgr.GetString("MMDDYYYY"))
        Me.uceDateFormat.Items.Add(CscDateFormatType.CscYYYYMMDD, m_oResMgr.GetString("YYYYMMDD"))

        ' Indices follow the order of the Items.Add calls above, so reordering those calls means
        ' changing these numbers too.
        Select Case m_oInvoiceLoc.DateFormatType
            Case CscDateFormatType.CscDDMMYYYY
                Me.uceDateFormat.SelectedIndex = 0
            Case CscDateFormatType.CscMMDDYYYY
                Me.uceDateFormat.SelectedIndex = 1
            Case CscDateFormatType.CscYYYYMMDD
                Me.uceDateFormat.SelectedIndex = 2
        End Select

        ' Hyphen is added first, so index 0 is hyphen and index 1 is no delimiter.
        Me.uceDateDelimiter.Items.Add(CscDateFormatDelimiter.CscDelimiterHyphen, "-")
        Me.uceDateDelimiter.Items.Add(CscDateFormatDelimiter.CscDelimiterNone, m_oResMgr.GetString("NoDelimiter"))
        Me.uceDateDelimiter.Items.Add(CscDateFormatDelimiter.CscDelimiterDot, ".")
        Me.uceDateDelimiter.Items.Add(CscDateFormatDelimiter.CscDelimiterSlash, "/")

        Select Case m_oInvoiceLoc.DateFormatDelimiter
            Case CscDateFormatDelimiter.CscDelimiterHyphen
                Me.uceDateDelimiter.SelectedIndex = 0
            Case CscDateFormatDelimiter.CscDelimiterNone
                Me.uceDateDelimiter.SelectedIndex = 1
            Case CscDateFormatDelimiter.CscDelimiterDot
                Me.uceDateDelimiter.SelectedIndex = 2
            Case CscDateFormatDelimiter.CscDelimiterSlash
                Me.uceDateDelimiter.SelectedIndex = 3
        End Select

        ' Drawn here once because the change handlers skip the sample while initializing.
        UpdateDateSample()

        m_bInitializing = False

    End Sub

    Public Sub Save()

        ' DataValue holds the enum value itself, not the list position, so item order does not
        ' matter here.
        m_oInvoiceLoc.DateFormatType = Me.uceDateFormat.SelectedItem.DataValue
        m_oInvoiceLoc.DateFormatDelimiter = Me.uceDateDelimiter.SelectedItem.DataValue

    End Sub

    Private Sub UpdateDateSample()

        Dim sDelimiter As String
        Dim sExample As String

        Dim Delimiter As CscDateFormatDelimiter
        Dim DateFormat As CscDateFormatType

        DateFormat = Me.uceDateFormat.SelectedItem.DataValue
        ' For example, YYYYMMDD with a dot gives "2005.12.31".
        Delimiter = Me.uceDateDelimiter.SelectedItem.DataValue

        sExample = ""

        ' No delimiter leaves an empty string, so DDMMYYYY becomes "31122005".
        sDelimiter = ""
        Select Case Delimiter
            Case CscDateFormatDelimiter.CscDelimiterHyphen
                sDelimiter = "-"
            Case CscDateFormatDelimiter.CscDelimiterNone
                sDelimiter = ""
            Case CscDateFormatDelimiter.CscDelimiterDot
                sDelimiter = "."
            Case CscDateFormatDelimiter.CscDelimiterSlash
                sDelimiter = "/"
        End Select

        Select Case DateFormat
            Case CscDateFormatType.CscDDMMYYYY
                sExample = "31" & sDelimiter & "12" & sDelimiter & "2005"
            Case CscDateFormatType.CscMMDDYYYY
                sExample = "12" & sDelimiter & "31" & sDelimiter & "2005"
            Case CscDateFormatType.CscYYYYMMDD
                sExample = "2005" & sDelimiter & "12" & sDelimiter & "31"
        End Select

        Me.lblSample.Text = sExample

    End Sub

    Private Sub uceDateFormat_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceDateFormat.ValueChanged

        ' Modified is raised before the sample is refreshed.
        If Not (m_bInitializing) Then
            RaiseEvent Modified()
            UpdateDateSample()
        End If

    End Sub

    Private Sub uceDateDelimiter_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceDateDelimiter.ValueChanged

        ' Works like the date format handler, but for the delimiter combo.
        If Not (m_bInitializing) Then
            RaiseEvent Modified()
            UpdateDateSample()
        End If

    End Sub

End Class
