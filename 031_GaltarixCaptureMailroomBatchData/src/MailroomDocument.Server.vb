Imports Galtarix.Capture.BatchDef
Imports Galtarix.Cascade.XDoc

Namespace Galtarix.Capture.Mailroom.BatchData

    ''' <summary>
    ''' What the server mailroom (032) asks of a document: whether and with which steps it is processed, its XDoc
    ''' loaded again for the results, the class and valid fields found, and the pages counted per licence volume.
    ''' </summary>
    Partial Public Class MailroomDocument

        Private m_bToProcess As Boolean = True
        Private m_bdoClassification As Boolean
        Private m_bdoExtraction As Boolean
        Private m_bdoValidation As Boolean
        Private m_NumberOfValidFields As Integer
        Private ReadOnly m_mapLicenseCounted As New Dictionary(Of Integer, Integer)

        ''' <summary>Not stored with the document; it starts as True.</summary>
        Public Property ToProcess() As Boolean
            Get
                Return m_bToProcess
            End Get
            Set(ByVal value As Boolean)
                m_bToProcess = value
            End Set
        End Property

        Public Property doClassification() As Boolean
            Get
                Return m_bdoClassification
            End Get
            Set(ByVal value As Boolean)
                m_bdoClassification = value
            End Set
        End Property

        Public Property doExtraction() As Boolean
            Get
                Return m_bdoExtraction
            End Get
            Set(ByVal value As Boolean)
                m_bdoExtraction = value
            End Set
        End Property

        Public Property doValidation() As Boolean
            Get
                Return m_bdoValidation
            End Get
            Set(ByVal value As Boolean)
                m_bdoValidation = value
            End Set
        End Property

        ''' <summary>The file of the document's XDoc.</summary>
        Public ReadOnly Property Filename() As String
            Get
                Return If(m_oXDocInfo Is Nothing, String.Empty, m_oXDocInfo.FileName)
            End Get
        End Property

        ''' <summary>The class that the XDoc was classified or extracted with.</summary>
        Public ReadOnly Property DocumentClassName() As String
            Get
                Return If(m_oXDocInfo Is Nothing, String.Empty, m_oXDocInfo.ExtractionClass)
            End Get
        End Property

        ''' <summary>The valid fields of the XDoc when it was last loaded.</summary>
        Public ReadOnly Property NumberOfValidFields() As Integer
            Get
                Return m_NumberOfValidFields
            End Get
        End Property

        ''' <summary>
        ''' Loads the XDoc again from its file (its results as the extraction process saved them) and counts its valid
        ''' fields; False with the reason when it cannot be loaded.
        ''' </summary>
        Public Function LoadXDocFromXDocInfo(ByRef sMessage As String) As Boolean
            Try
                m_oXDocInfo.UnloadDocument()
                Dim oXDoc As CscXDocument = Galtarix.Mailroom.Common.HAFileOperations.HA_LoadXDocFromXDocInfo(m_oXDocInfo)
                m_NumberOfValidFields = 0
                For i As Integer = 0 To oXDoc.Fields.Count - 1
                    If oXDoc.Fields.ItemByIndex(i).Valid Then m_NumberOfValidFields += 1
                Next
                Return True
            Catch ex As Exception
                sMessage = String.Format("The XDocument {0} cannot be loaded: {1}", Filename, ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>The pages of a licence volume already counted for this document (0 before any).</summary>
        Public Function GetLicenseCounted(ByVal Key As Integer) As Integer
            Dim nCounted As Integer
            Return If(m_mapLicenseCounted.TryGetValue(Key, nCounted), nCounted, 0)
        End Function

        Friend Sub SetLicenseCounted(ByVal Key As Integer, ByVal Value As Integer)
            m_mapLicenseCounted(Key) = Value
        End Sub

    End Class

End Namespace
