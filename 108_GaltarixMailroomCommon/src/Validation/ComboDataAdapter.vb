' Builds the item list of a validation combo box as a DataTable with three string columns: Value,
' Desc and Display. Create picks a subclass by the settings' fill style and copies the settings
' into protected fields. Fill then runs three steps in a fixed order: FillStart makes a new empty
' table, the subclass's FillDataSource parses its source into rows through Add, and FillEnd may
' set a sort on the table's view. The fixed list reads the configured strings, the script adapter
' reads the text passed to Fill(values), and the dictionary adapter reads a project dictionary's
' text file. A control binds through DataSource, ValueMember and DisplayMember, and DataSource is
' a new table after every Fill.
Imports Galtarix.Cascade.Project

Namespace Validation
''' <summary>
''' A factory use to create instances of ComboDataAdapter
''' </summary>
''' <remarks>
''' This is an abstract base class.
''' 
''' Constants representing column names are defined in this
''' class and its design as a DataTable binding to a ComboBox
''' reflects these values as how a combobox obtains a 
''' data source.
''' </remarks>
Public MustInherit Class ComboDataAdapter
    Inherits Object
    Implements IComboDataAdapter

#Region "Constants"
    ''' <summary>
    ''' ValueMember and DisplayMember hand out these column names, so a bound control shows the
    ''' Display column and returns the Value column; in this file Desc is read only by FillEnd's
    ''' sort.
    ''' </summary>
    Private Const TABLE_NAME As String = "Table"
    Private Const VALUE_COLUMN_NAME As String = "Value"
    Private Const DESC_COLUMN_NAME As String = "Desc"
    Private Const DISPLAY_COLUMN_NAME As String = "Display"
#End Region

#Region "Member Fields"
    Protected m_project As Cascade.Project.CscProject = Nothing
    Protected m_FreeContent As Boolean = True
    ''' <summary>
    ''' Add uses the item delimiter as a set of characters, not as a string: each of its characters
    ''' trims and splits on its own.
    ''' </summary>
    Protected m_ItemDelimiter As String
    Protected m_ValueDelimiter As String
    Protected m_UseDescriptions As Boolean = False
    Protected m_ShowDescriptionsAndValue As Boolean = True
    Protected m_DisplayDelimiter As String
    Protected m_SortByDescription As Boolean = True
    Protected m_DictionaryName As String
    Protected m_Strings() As String

    ''' <summary>
    ''' Stays Nothing until the first Fill, and each FillStart replaces it.
    ''' </summary>
    Private m_dataTable As DataTable = Nothing
    ''' <summary>
    ''' Set by Fill(values) and kept for later Fill() calls; ScriptComboDataAdapter reads it.
    ''' </summary>
    Protected m_values As String = Nothing
#End Region

#Region "Class Construction/Destruction"
    Protected Sub New()
    End Sub
#End Region

#Region "Factory Method to create Combo Data Classes"

    Public Shared Function Create(ByVal project As CscProject, _
                                  ByVal comboSettings As CscValidationComboSettings) As IComboDataAdapter
        ' A fill style that matches no Case leaves this Nothing, so Create returns Nothing without
        ' setting anything.
        Dim adapter As ComboDataAdapter = Nothing

        Select Case comboSettings.FillStyle
            Case CscComboboxFillStyle.cscComboboxFillStyleFixed
                adapter = New FixedListComboDataAdapter

            Case CscComboboxFillStyle.cscComboboxFillStyleScript
                adapter = New ScriptComboDataAdapter

            Case CscComboboxFillStyle.cscComboboxFillStyleDictionary
                adapter = New DictionaryComboDataAdapter

        End Select

        If adapter IsNot Nothing Then
            adapter.ComboSettings = comboSettings
            adapter.Project = project
        End If

        Return adapter
    End Function

#End Region

#Region "Properties DataSource, ValueMember, DisplayMember"

    ''' <summary>
    ''' Nothing before the first Fill, and a different table object after each Fill, so a control
    ''' must take DataSource again after refilling.
    ''' </summary>
    Public ReadOnly Property DataSource As Object Implements IComboDataAdapter.DataSource
        Get
            Return Me.m_dataTable
        End Get
    End Property

    Public ReadOnly Property ValueMember As String Implements IComboDataAdapter.ValueMember
        Get
            Return VALUE_COLUMN_NAME
        End Get
    End Property

    Public ReadOnly Property DisplayMember As String Implements IComboDataAdapter.DisplayMember
        Get
            Return DISPLAY_COLUMN_NAME
        End Get
    End Property

#End Region

#Region "Properities DictionaryName "

    Public ReadOnly Property DictionaryName As String Implements IComboDataAdapter.DictionaryName
        Get
            Return Me.m_DictionaryName
        End Get
    End Property


#End Region

#Region "Routines to implement combobox content"

    ''' <summary>
    ''' The order matters: Add writes into the table that FillStart creates, and FillEnd sets its
    ''' sort only once the rows exist.
    ''' </summary>
    Public Sub Fill() Implements IComboDataAdapter.Fill
        FillStart()
        FillDataSource()
        FillEnd()
    End Sub

    Public Sub Fill(values As String) Implements IComboDataAdapter.Fill
        ' The text stays in m_values, so a later Fill() without arguments parses the same values
        ' again.
        m_values = values
        Fill()
    End Sub

#End Region

#Region "ComboSettings Property"

    Private WriteOnly Property Project() As Cascade.Project.CscProject
        Set(ByVal Value As Cascade.Project.CscProject)
            m_project = Value
        End Set
    End Property

    Private WriteOnly Property ComboSettings() As Cascade.Project.CscValidationComboSettings
        Set(ByVal Value As Cascade.Project.CscValidationComboSettings)
            ' The flags and delimiters are copied when Create runs. Changes made later to the
            ' settings object don't reach this adapter.
            Dim comboSettings As Cascade.Project.CscValidationComboSettings = Value

            m_FreeContent = comboSettings.FreeContent
            m_ItemDelimiter = comboSettings.ItemDelimiter
            m_ValueDelimiter = comboSettings.ValueDelimiter
            m_UseDescriptions = comboSettings.UseDescriptions
            m_ShowDescriptionsAndValue = comboSettings.ShowValueAndDescription
            m_DisplayDelimiter = comboSettings.DisplayDelimiter
            m_SortByDescription = comboSettings.SortByDescription
            m_DictionaryName = comboSettings.DictionaryName
            m_Strings = comboSettings.GetStrings()
        End Set

    End Property

#End Region

#Region "Overridable Item Load Routine"

    ''' <summary>
    ''' The base adds no rows, so the table only gets its three columns.
    ''' </summary>
    Protected Overridable Sub FillDataSource()
    End Sub

#End Region


#Region "Item Access Functions"

    Private Sub FillStart()

        ' The previous table is disposed before a new one replaces it. The new table has the
        ' column order Value, Desc, Display, which every Rows.Add in this file follows.
        If Me.m_dataTable IsNot Nothing Then
            Me.m_dataTable.Dispose()
        End If

        Me.m_dataTable = New DataTable(TABLE_NAME)
        Me.m_dataTable.Columns.Add(VALUE_COLUMN_NAME, GetType(String))
        Me.m_dataTable.Columns.Add(DESC_COLUMN_NAME, GetType(String))
        Me.m_dataTable.Columns.Add(DISPLAY_COLUMN_NAME, GetType(String))
    End Sub


    ''' <summary>Adds items to the drop-down list</summary>
    ''' <param name="line">-</param>
    ''' <param name="doItemSplitting">-</param>
    ''' <remarks>Line is being parsed and possibly changed and added to the list</remarks>
    Protected Sub Add(ByRef line As String, doItemSplitting As Boolean)

        ' Splits a line into items and each item into value and description, then adds one row per
        ' item. Example with item delimiter ";" and value delimiter "=": "Red=R=x;Blue;" is
        ' trimmed to "Red=R=x;Blue" and split into "Red=R=x" and "Blue". Because line is ByRef,
        ' the trimmed text is written back into the caller's variable.
        Dim strArray() As String

        ' A line that is exactly the delimiter gives a single row with an empty value.
        If line = m_ItemDelimiter Then
            ReDim strArray(0)
            strArray(0) = String.Empty
        Else
            ' TrimEnd removes any trailing run of the delimiter's characters, so ";;" at the end
            ' goes completely.
            line = line.TrimEnd(Me.m_ItemDelimiter.ToCharArray())
            If (doItemSplitting) Then
                strArray = line.Split(Me.m_ItemDelimiter.ToCharArray())
            Else
                ReDim strArray(0)
                strArray(0) = line
            End If
        End If

        For Each word2 As String In strArray
            Dim value As String = String.Empty
            Dim desc As String = String.Empty

            If m_FreeContent Then
                value = word2
            Else
                ' The text before the first value delimiter becomes the description. The text
                ' after it is the value, cut again at any second delimiter: "Red=R=x" gives desc
                ' "Red" and value "R".
                Dim valueDelimiterIndex As Integer = word2.IndexOf(m_ValueDelimiter)
                If (valueDelimiterIndex >= 0) Then
                    desc = word2.Substring(0, valueDelimiterIndex)
                    value = word2.Substring(valueDelimiterIndex + m_ValueDelimiter.Length)
                    valueDelimiterIndex = value.IndexOf(m_ValueDelimiter)
                    If (valueDelimiterIndex >= 0) Then
                        value = value.Substring(0, valueDelimiterIndex)
                    End If
                Else
                    ' An item with no value delimiter uses its whole text as both value and
                    ' description.
                    value = word2
                    desc = word2
                End If
            End If

            Me.Add(value, desc)

        Next

    End Sub


    ''' <summary>Adds items to the drop-down list</summary>
    ''' <param name="value">-</param>
    ''' <param name="desc">-</param>
    ''' <remarks>Line is being parsed and possibly changed and added to the list</remarks>
    Protected Sub Add(ByVal value As String, ByVal desc As String)
        ' Chooses the display text. With descriptions on and free content off it is "desc +
        ' delimiter + value", trimmed, or just desc. Otherwise it is the value. Example: desc
        ' "Red", value "R", display delimiter " - " gives "Red - R".
        Dim sdisplay As String = String.Empty

        If Not m_FreeContent And Me.m_UseDescriptions Then

            If Me.m_ShowDescriptionsAndValue Then
                ' When both value and description are empty, the display text stays empty instead
                ' of becoming the delimiter alone.
                If Not String.IsNullOrEmpty(value) _
                    Or Not String.IsNullOrEmpty(desc) Then
                    sdisplay = String.Format("{0}{1}{2}", desc, Me.m_DisplayDelimiter, value).Trim()
                End If
            Else
                sdisplay = desc
            End If
        Else
            sdisplay = value
        End If


        Me.m_dataTable.Rows.Add(New Object() {value, desc, sdisplay})
    End Sub

    ''' <summary>Adds items to the drop-down list</summary>
    ''' <param name="value">-</param>
    ''' <remarks>Line is being parsed and possibly changed and added to the list</remarks>
    Public Shared Sub Add(ByVal dataSource As Object, ByVal value As String)
        ' Puts the same text into Value, Desc and Display. A data source that is not a DataTable
        ' is ignored, and a table needs the three-column layout that FillStart creates.
        Dim oDataTable As DataTable = TryCast(dataSource, DataTable)

        If oDataTable IsNot Nothing Then
            oDataTable.Rows.Add(New Object() {value, value, value})
        End If
    End Sub


    Protected Sub FillEnd()
        ' The sort is set only in description mode. It goes on DefaultView, by Desc and then
        ' Display, while Rows keeps insertion order. Binding to a DataTable goes through its
        ' DefaultView, so a bound control shows the sorted order.
        If Not m_FreeContent And
             Me.m_UseDescriptions And Me.m_SortByDescription Then

            Me.m_dataTable.DefaultView.Sort = String.Format("{0}, {1}", DESC_COLUMN_NAME, DISPLAY_COLUMN_NAME)
        End If
    End Sub

#End Region

End Class


Friend Class DictionaryComboDataAdapter
    Inherits ComboDataAdapter

    Friend Sub New()
    End Sub

#Region "Item Access Functions"

    ''' <summary>
    ''' Overrides base routine to access a named dictionary
    ''' and populate a DataTable with its values.
    ''' </summary>
    Protected Overrides Sub FillDataSource()

        ' An empty name or a dictionary the project doesn't have leaves the table with no rows.
        If Not String.IsNullOrEmpty(Me.m_DictionaryName) Then

            If Me.m_project.Dictionaries.ItemExists(Me.m_DictionaryName) Then

                Dim cscDictionary As Cascade.Project.CscDictionary
                cscDictionary = Me.m_project.Dictionaries.ItemByName(Me.m_DictionaryName)

                ' A dictionary with replace values switches a free-content combo to show
                ' descriptions only, unsorted. These field changes persist, and because
                ' m_FreeContent is then False, this block doesn't run again on later fills.
                If cscDictionary.HaveReplaceValues And Me.m_FreeContent Then
                    m_FreeContent = False
                    m_UseDescriptions = True
                    m_ShowDescriptionsAndValue = False
                    m_SortByDescription = False
                End If

                ' The file is read with the system's default encoding, one row for each line.
                Dim sr As New System.IO.StreamReader(cscDictionary.TextFilename, System.Text.Encoding.Default)
                Dim line As String = sr.ReadLine()

                While Not line Is Nothing

                    Dim value As String = String.Empty
                    Dim desc As String = String.Empty

                    'Check for "Replace-Values".
                    If cscDictionary.HaveReplaceValues Then
                        ' This parses like Add but with the dictionary's own delimiter. With
                        ' delimiter ";", the line "North;N" gives desc "North" and value "N", and
                        ' the combo then shows "North".
                        Dim valueDelimiterIndex As Integer = line.IndexOf(cscDictionary.DelimiterChars)
                        If (valueDelimiterIndex >= 0) Then
                            desc = line.Substring(0, valueDelimiterIndex)
                            value = line.Substring(valueDelimiterIndex + cscDictionary.DelimiterChars.Length)
                            valueDelimiterIndex = value.IndexOf(cscDictionary.DelimiterChars)
                            If (valueDelimiterIndex >= 0) Then
                                value = value.Substring(0, valueDelimiterIndex)
                            End If
                        Else
                            value = line
                            desc = line
                        End If

                    Else
                        ' Without replace values the description stays empty, so the display text
                        ' is the value.
                        value = line
                    End If

                    Me.Add(value, desc)
                    line = sr.ReadLine()
                End While

                sr.Dispose()
            End If

        End If
    End Sub

#End Region

End Class


#Region "Derrived specific classes ListCombo, ScriptCombo, DictionaryCombo, RefListCombo"

Friend Class FixedListComboDataAdapter
    Inherits ComboDataAdapter

    Friend Sub New()
    End Sub

    ''' <summary>
    ''' Each configured string becomes one item with item splitting off, but trailing delimiter
    ''' characters are still trimmed and the value delimiter still applies.
    ''' </summary>
    Protected Overrides Sub FillDataSource()
        For Each line As String In m_Strings
            Me.Add(line, False)
        Next
    End Sub
End Class


Friend Class ScriptComboDataAdapter
    Inherits ComboDataAdapter

    Friend Sub New()
    End Sub

    Protected Overrides Sub FillDataSource()
        ' Nothing is added when Fill was called without text or with empty text. Otherwise the
        ' text is split into items on the item delimiter's characters.
        If Not String.IsNullOrEmpty(m_values) Then
            Me.Add(m_values, True)
        End If
    End Sub
End Class


#End Region

End Namespace
