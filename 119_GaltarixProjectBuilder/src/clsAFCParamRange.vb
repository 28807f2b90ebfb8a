' A mutable holder with no checks between its fields: seven public flags and five start, end and
' step triples, each starting at the default written beside it. UseWords and fuzzy string matching
' have a flag but no range, since they are yes-or-no settings.
Namespace Global.Galtarix.Cascade.AFC
    ''' <summary>
    ''' Which content classifier settings frmAutoOpt sweeps, and each one's range and step (frmAutoOptSettings edits them).
    ''' </summary>
    Public Class clsAFCParamRange
        Public m_bTestMaxFeatures As Boolean = True
        Public m_bTestMaxFeatureLen As Boolean = True
        Public m_bTestMinFeatureLen As Boolean = True
        Public m_bTestMinFeatureFreq As Boolean = True
        Public m_bTestMinClassEntropy As Boolean = True
        Public m_bTestUseWords As Boolean = True
        Public m_bTestFuzzyStringMatch As Boolean = True

        ''' <summary>
        ''' Nothing here enforces Start &lt;= End or a positive Step.
        ''' </summary>
        Public m_MaxFeaturesStart As Integer = 1000
        Public m_MaxFeaturesEnd As Integer = 10000
        Public m_MaxFeaturesStep As Integer = 1000
        Public m_MinFeatureLenStart As Integer = 1
        Public m_MinFeatureLenEnd As Integer = 5
        Public m_MinFeatureLenStep As Integer = 1
        Public m_MaxFeatureLenStart As Integer = 5
        Public m_MaxFeatureLenEnd As Integer = 30
        Public m_MaxFeatureLenStep As Integer = 5
        Public m_MinFeatureFreqStart As Integer = 1
        Public m_MinFeatureFreqEnd As Integer = 5
        Public m_MinFeatureFreqStep As Integer = 1
        ''' <summary>
        ''' A Double, unlike the integer ranges. Because 0.1 has no exact binary value, adding 0.1
        ''' ten times to 0.0 gives a number just below 1.0, not exactly 1.0.
        ''' </summary>
        Public m_MinClassEntropyStart As Double = 0.0
        Public m_MinClassEntropyEnd As Double = 1.0
        Public m_MinClassEntropyStep As Double = 0.1
    End Class
End Namespace
