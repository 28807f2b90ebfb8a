''' <summary>
''' One set of the content classifier's settings that frmAutoOpt tries, with the precision measured for it.
''' </summary>
Friend Class clsAFClsParams
    Public m_MaxFeatures As Integer
    Public m_MaxFeatureLen As Integer
    Public m_MinFeatureLen As Integer
    Public m_MinFeatureFreq As Integer
    Public m_MinClassEntropy As Double
    Public m_UseFuzzyStrMatch As Boolean
    Public m_UseWords As Boolean
    Public m_Precision As Double

    Public Function Clone() As clsAFClsParams
        Return CType(MemberwiseClone(), clsAFClsParams)
    End Function

    ''' <summary>
    ''' True when all seven settings are the same; the precision is not compared.
    ''' </summary>
    Public Function IsEqual(ByVal Other As clsAFClsParams) As Boolean
        Return m_MaxFeatures = Other.m_MaxFeatures AndAlso m_MaxFeatureLen = Other.m_MaxFeatureLen AndAlso _
            m_MinFeatureLen = Other.m_MinFeatureLen AndAlso m_MinFeatureFreq = Other.m_MinFeatureFreq AndAlso _
            m_MinClassEntropy = Other.m_MinClassEntropy AndAlso m_UseFuzzyStrMatch = Other.m_UseFuzzyStrMatch AndAlso _
            m_UseWords = Other.m_UseWords
    End Function
End Class
