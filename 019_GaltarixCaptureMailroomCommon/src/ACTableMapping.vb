Imports Galtarix.Cascade.Project
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Mailroom.Logger

''' <summary>
''' Contains the applied column mapping for page data
''' </summary>
''' <remarks></remarks>
Public Class ACTableMapping
    ''' <summary>
    ''' Selects how m_oColInfos is keyed. At runtime the key is the Cascade column name as
    ''' given. In setup the key is the lower-cased AC column name. The lookups below branch on
    ''' this flag to match.
    ''' </summary>
    Private m_bRuntimeMode As Boolean = False
    Private m_oColInfos As New DiagnosticSortedList(Of String, ColInfo)
    Private m_sTableModelName As String

    ''' <summary>
    ''' Remove the ACColName from the column specified by the KC Column name
    ''' </summary>
    ''' <param name="sACColumnName"></param>
    ''' <remarks></remarks>
    Public Sub UnAssignColumn(ByVal sACColumnName As String)
        Dim i As Integer
        BatchLogger.LogDebug("ACTableMapping", "UnAssignColumn", "Remove the CscColumnName from the column specified by the KC Column name", MethodStartEnd.Start, False)
        ' Matching on ACColName is case-sensitive, although setup keys are lower-cased. The
        ' entry stays in the list under its old key, with only its AC name cleared.
        For i = 0 To m_oColInfos.Count - 1
            If m_oColInfos.Values.Item(i).ACColName = sACColumnName Then
                m_oColInfos.Values.Item(i).ACColName = ""
            End If
        Next i
        BatchLogger.LogDebug("ACTableMapping", "UnAssignColumn", "Remove the CscColumnName from the column specified by the KC Column name", MethodStartEnd.End, False)
    End Sub

    ''' <summary>
    ''' Assign the global column id to the specified KC table column
    ''' </summary>
    ''' <param name="nGlobalColumnID">Selected Global Column ID</param>
    ''' <param name="sACColumnName">Column name selected from the AC table model</param>
    ''' <remarks></remarks>
    Public Sub AssignColumn(ByVal nGlobalColumnID As Integer, ByVal sACColumnName As String)
        Dim i As Integer
        Dim bColExists As Boolean
        Dim oColInfo As ColInfo

        BatchLogger.LogDebug("ACTableMapping", "AssignColumn", "Assign the specified global column id to the col info object", MethodStartEnd.Start, False)
        bColExists = False
        ' Every entry whose AC name matches exactly is updated, not just the first.
        For i = 0 To m_oColInfos.Count - 1
            If m_oColInfos.Values.Item(i).ACColName = sACColumnName Then
                m_oColInfos.Values.Item(i).CscGlobalColumnID = nGlobalColumnID
                bColExists = True
            End If
        Next i
        ' A new entry is keyed by the lower-cased AC name, as in setup mode. ExistsInAC False
        ' marks that the column did not come from the AC table model loaded by
        ' InitColumnsForSetup.
        If Not bColExists Then
            BatchLogger.LogDebug("ACTableMapping", "AssignColumn", "Creating column info object as it does not exist", MethodStartEnd.None, False)
            oColInfo = New ColInfo
            oColInfo.ACColName = sACColumnName
            oColInfo.CscGlobalColumnID = nGlobalColumnID
            oColInfo.ExistsInAC = False
            m_oColInfos.Add(oColInfo.ACColName.ToLower, oColInfo)
        End If
        BatchLogger.LogDebug("ACTableMapping", "AssignColumn", "Assign the specified global column id to the col info object", MethodStartEnd.End, False)
    End Sub

    Public Property TableModelName() As String
        Get
            Return m_sTableModelName
        End Get

        Set(ByVal Value As String)
            m_sTableModelName = Value
        End Set
    End Property


    ''' <summary>
    ''' Load the table mapping information from the specified table mapping css
    ''' </summary>
    ''' <param name="sCSSTableMapping">Table mapping css</param>
    ''' <remarks></remarks>
    Public Sub InitTableMappingForRuntime(ByVal sCSSTableMapping As String, ByVal oGlobalColumns As CscGlobalColumns)
        BatchLogger.LogDebug("ACTableMapping", "InitTableMappingForRuntime", "Initialize the table mapping object from given CSS", MethodStartEnd.Start, False)
        m_bRuntimeMode = True
        ' Runtime loading discards any previous columns, unlike InitTableMappingForSetup,
        ' which fills in existing ones.
        m_oColInfos = New DiagnosticSortedList(Of String, ColInfo)
        ' Entries are separated by CSSDelimiter211, and each entry is "AC column name"
        ' CSSDelimiter214 "global column ID". An entry without the second part raises an index
        ' error once it is compared with a global column. There is no empty-string guard here.
        Dim asColMapping() As String = sCSSTableMapping.Split(ACBatchMapping.CSSDelimiter211)
        For i As Integer = 0 To asColMapping.Length - 1
            Dim oColInfo As New ColInfo
            Dim asColDetail() As String = asColMapping(i).Split(ACBatchMapping.CSSDelimiter214)
            For j As Integer = 0 To oGlobalColumns.Count - 1
                'search for the global column object using id
                Dim oGlobalColumn As CscGlobalColumn = oGlobalColumns.ItemByIndex(j)
                ' The ID is compared as text. An entry whose ID matches no global column is
                ' dropped.
                If asColDetail(1) = CStr(oGlobalColumn.ID) Then
                    oColInfo.CscGlobalColumnID = oGlobalColumn.ID
                    oColInfo.ACColName = asColDetail(0)
                    ' The key is the default localization of the column's display name, so
                    ' runtime lookups by Cascade name are exact-case.
                    oColInfo.CscColumnName = oGlobalColumn.DisplayNameLocalizations.[Default]
                    ' If two entries map to the same Cascade column name, the first one wins
                    ' and later ones are ignored.
                    If m_oColInfos.ContainsKey(oColInfo.CscColumnName) Then
                        Exit For
                    Else
                        m_oColInfos.Add(oColInfo.CscColumnName, oColInfo)
                        Exit For
                    End If
                End If
            Next j
        Next i
        BatchLogger.LogDebug("ACTableMapping", "InitTableMappingForRuntime", "Initialize the table mapping object from given CSS", MethodStartEnd.End, False)
    End Sub

    ''' <summary>
    ''' Initialize KC table columns for Setup
    ''' </summary>
    ''' <param name="sColNames"></param>
    ''' <remarks></remarks>
    Public Sub InitColumnsForSetup(ByVal sColNames As List(Of String))
        Dim i As Integer
        Dim oColInfo As ColInfo

        BatchLogger.LogDebug("ACTableMapping", "InitColumnsForSetup", "Initialize the columns info collection for setup", MethodStartEnd.Start, False)
        ' Replaces any earlier columns. Names differing only in case produce the same
        ' lower-cased key.
        m_oColInfos = New DiagnosticSortedList(Of String, ColInfo)
        For i = 0 To sColNames.Count - 1
            oColInfo = New ColInfo
            oColInfo.ACColName = sColNames(i)
            oColInfo.ExistsInAC = True
            m_oColInfos.Add(oColInfo.ACColName.ToLower, oColInfo)
        Next i
        BatchLogger.LogDebug("ACTableMapping", "InitColumnsForSetup", "Initialize the columns info collection for setup", MethodStartEnd.End, False)
    End Sub

    ''' <summary>
    ''' Load the Table Mapping information for setup from the CSS table mapping information string
    ''' </summary>
    ''' <param name="sCSSTableMapping"></param>
    ''' <remarks></remarks>
    Public Sub InitTableMappingForSetup(ByVal sCSSTableMapping As String, ByVal oGlobalColumns As CscGlobalColumns)
        Dim i, j As Integer

        BatchLogger.LogDebug("ACTableMapping", "InitTableMappingForSetup", "Insert the information to the already existing columns", MethodStartEnd.Start, False)
        ' This only completes columns already added by InitColumnsForSetup. AC names from the
        ' string that are not in the list are ignored, so InitColumnsForSetup must run first.
        m_bRuntimeMode = False
        'If we have empty css table model then return
        If Len(sCSSTableMapping) > 0 Then
            Dim asColMapping() As String = sCSSTableMapping.Split(ACBatchMapping.CSSDelimiter211)
            For i = 0 To asColMapping.Length - 1
                Dim asColDetail() As String = asColMapping(i).Split(ACBatchMapping.CSSDelimiter214)
                For j = 0 To oGlobalColumns.Count - 1
                    'search for the global column object using id
                    Dim oGlobalColumn As CscGlobalColumn = oGlobalColumns.ItemByIndex(j)
                    If asColDetail(1) = CStr(oGlobalColumn.ID) Then
                        If m_oColInfos.ContainsKey(asColDetail(0).ToLower) Then
                            Dim oColInfo As ColInfo
                            oColInfo = m_oColInfos.Item(asColDetail(0).ToLower)
                            oColInfo.CscGlobalColumnID = oGlobalColumn.ID
                            oColInfo.CscColumnName = oGlobalColumn.DisplayNameLocalizations.[Default]
                            Exit For
                        End If
                    End If
                Next j
            Next i
        End If
        BatchLogger.LogDebug("ACTableMapping", "InitTableMappingForSetup", "Insert the information to the already existing columns", MethodStartEnd.End, False)
    End Sub

    ''' <summary>
    ''' Get the column name of AC for the specified cascade column name
    ''' </summary>
    ''' <param name="sCscColName">Cascade column name</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAscentColName(ByVal sCscColName As String) As String
        Dim i As Integer

        BatchLogger.LogDebug("ACTableMapping", "GetAscentColName", "Get the column name of Ascent for the given cascade column name", MethodStartEnd.None, False)
        ' In runtime mode an unknown name leaves the function result at its default, so
        ' Nothing is returned just as in setup mode.
        If m_bRuntimeMode Then
            If m_oColInfos.ContainsKey(sCscColName) Then
                GetAscentColName = m_oColInfos.Item(sCscColName).ACColName
                Exit Function
            Else
                Exit Function
            End If
        End If
        ' In setup mode the keys are AC names, so the Cascade name has to be found by
        ' scanning.
        For i = 0 To m_oColInfos.Count - 1
            If m_oColInfos.Values.Item(i).CscColumnName = sCscColName Then
                GetAscentColName = m_oColInfos.Values.Item(i).ACColName
                Exit Function
            End If
        Next i
        Return Nothing
    End Function

    Public Function GetColumnCount() As Integer
        Return m_oColInfos.Count
    End Function

    ''' <summary>
    ''' Returns the column info object for the specifed global column id
    ''' </summary>
    ''' <param name="nGlobalColumnID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetColumnFieldByGlobalColumnID(ByVal nGlobalColumnID As Integer) As ColInfo
        BatchLogger.LogDebug("ACTableMapping", "GetColumnFieldByGlobalColumnID", "Get the column field by global column ID", MethodStartEnd.None, False)
        ' Unassigned columns keep ID -1, so passing -1 returns the first column without a
        ' global column.
        For i As Integer = 0 To m_oColInfos.Count - 1
            If m_oColInfos.Values.Item(i).CscGlobalColumnID = nGlobalColumnID Then
                Return m_oColInfos.Values.Item(i)
            End If
        Next i
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the column info object for the specifed index
    ''' </summary>
    ''' <param name="Index">Index</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetColumn(ByVal Index As Integer) As ColInfo
        Return m_oColInfos.Values.Item(Index)
    End Function

    ''' <summary>
    ''' Find the column info object by capture column name
    ''' </summary>
    ''' <param name="sACColName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetColumnByACColumnName(ByVal sACColName As String) As ColInfo
        Dim i As Integer
        BatchLogger.LogDebug("ACTableMapping", "GetColumnByACColumnName", "Get the column info object for the specified Capture column", MethodStartEnd.None, False)
        ' Runtime keys are Cascade names, so the AC name needs an exact-case scan. Setup keys
        ' are the lower-cased AC name.
        If m_bRuntimeMode Then
            For i = 0 To m_oColInfos.Count - 1
                If m_oColInfos.Values.Item(i).ACColName = sACColName Then
                    Return m_oColInfos.Values.Item(i)
                End If
            Next i
        Else
            If m_oColInfos.ContainsKey(sACColName.ToLower) Then
                Return m_oColInfos.Item(sACColName.ToLower)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Find a column info object by column name in the extraction manager
    ''' </summary>
    ''' <param name="sExtractionColumnName">Extraction column name</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetColumnByExtractionColumnName(ByVal sExtractionColumnName As String) As ColInfo
        Dim i As Integer

        BatchLogger.LogDebug("ACTableMapping", "GetColumnByExtractionColumnName", "Get the column info object for the specified extraction column name", MethodStartEnd.None, False)
        If m_bRuntimeMode Then
            ' Runtime keys are the Cascade column names, so a direct lookup applies. A name
            ' without a mapping gives Nothing, as in setup mode.
            If m_oColInfos.ContainsKey(sExtractionColumnName) Then
                Return m_oColInfos.Item(sExtractionColumnName)
            End If
        Else
            For i = 0 To m_oColInfos.Count - 1
                If m_oColInfos.Values.Item(i).CscColumnName = sExtractionColumnName Then
                    Return m_oColInfos.Values.Item(i)
                End If
            Next i
        End If
        Return Nothing
    End Function

End Class

''' <summary>
''' Contains the mapping information for Table Column
''' </summary>
''' <remarks></remarks>
Public Class ColInfo
    Private m_ACColName As String
    ''' <summary>
    ''' -1 means no global column has been assigned.
    ''' </summary>
    Private m_CscGlobalColumnID As Integer = -1
    Private m_CscColName As String
    ''' <summary>
    ''' True for columns read from the AC table model in setup. False for columns added only by
    ''' AssignColumn.
    ''' </summary>
    Private m_bExistsInAC As Boolean


    Public Property ACColName() As String
        Get
            ACColName = m_ACColName
        End Get
        Set(ByVal Value As String)
            m_ACColName = Value
        End Set
    End Property

    Public Property CscGlobalColumnID() As Integer
        Get
            CscGlobalColumnID = m_CscGlobalColumnID
        End Get
        Set(ByVal Value As Integer)
            m_CscGlobalColumnID = Value
        End Set
    End Property

    Public Property CscColumnName() As String
        Get
            CscColumnName = m_CscColName
        End Get
        Set(ByVal Value As String)
            m_CscColName = Value
        End Set
    End Property

    Public Property ExistsInAC() As Boolean
        Get
            ExistsInAC = m_bExistsInAC
        End Get

        Set(ByVal Value As Boolean)
            m_bExistsInAC = Value
        End Set
    End Property

End Class
