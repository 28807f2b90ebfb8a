' A Windows Forms user control that edits a FineReader page-recognition profile. Init copies the
' profile's settings into checkboxes, a combo, a radio group, a language list and a dictionary
' field, and SaveChanges writes them back. While m_bLoading is True the change handlers do not
' raise Modified, so filling the controls from code is not reported as a user edit. Languages are
' stored as a comma-separated string of internal names, and SaveChanges may cut that string down
' when East Asian languages are combined with others. When handprint is on, checked languages are
' checked against the profile and an error icon beside the list names the unsupported ones.
Imports Galtarix.Recognizer
Imports Galtarix.Shared.modMain
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.FR
Imports System.Resources
Imports System.IO

Public Class ctlPrProfileFR
    Inherits System.Windows.Forms.UserControl
    Implements IPageRecogProfileControl

    ''' <summary>
    ''' True while the language error is shown and the language list has been shortened by one
    ''' ItemHeight; SetError reads it so the height changes only once per show and once per hide.
    ''' </summary>
    Private m_ShowLanguageError As Boolean = False
    ''' <summary>
    ''' Set by InitializeLanguages so that ItemCheck skips its re-check and handprint checks while
    ''' the list is being filled.
    ''' </summary>
    Private m_IsInitialLoadingLanguage As Boolean = False
    Private Const CONTEXTID As Integer = 1210
    Private m_bLoading As Boolean = False
    Private m_Profile As MpsPageRecogProfileFR
    Private m_Recognizer As MpsPageRecognizerFR
    ''' <summary>
    ''' Localized strings are looked up by key in this resource; GetString returns Nothing for a
    ''' missing key.
    ''' </summary>
    Private m_ResMgr As New ResourceManager("Galtarix.PR.FineReader.ctlPrProfileFR_lng", GetType(ctlPrProfileFR).Module.Assembly)
    ''' <summary>
    ''' Full dictionary path; txtDictionary shows only the file name without its extension.
    ''' </summary>
    Private m_Dictionary As String

    Public Event Modified() Implements IPageRecogProfileControl.Modified

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Profile must be an MpsPageRecogProfileFR, or the cast throws. Localize runs first because it
    ''' clears and refills cmbWritingStyle, which the SelectedIndex assignment below depends on.
    ''' </summary>
    Public Sub Init(ByRef Profile As Galtarix.Memphis.FR.IMpsPageRecogProfile, ByVal Profiles As Galtarix.Memphis.Forms.MpsRecogProfiles, ByVal productName As String) Implements Galtarix.Recognizer.IPageRecogProfileControl.Init
        m_bLoading = True
        Localize()
        m_Profile = DirectCast(Profile, MpsPageRecogProfileFR)
        chkRemoveNoise.Checked = m_Profile.RemoveNoise
        chkRemoveBackground.Checked = m_Profile.RemoveBackground
        chkComprehensiveOrientationDetection.Checked = m_Profile.ComprehensiveOrientationDetection
        chkCorrectSkew.Checked = m_Profile.CorrectSkew
        txtWordSepChars.Text = m_Profile.WordSeparators
        chkNormal.Checked = m_Profile.TTNormal
        chkTypewriter.Checked = m_Profile.TTTypewriter
        chkMatrix.Checked = m_Profile.TTMatrix
        ErrorProviderBMode.SetIconAlignment(Me.grpRecognitionMode, ErrorIconAlignment.MiddleRight)
        chkReceipt.Checked = m_Profile.TTReceipt
        ' The language list is built only when no recognizer exists, so it is filled on the first
        ' Init and again after Deinit has released the recognizer.
        If m_Recognizer Is Nothing Then
            m_Recognizer = DirectCast(m_Profile.CreateRecognizer(), MpsPageRecognizerFR)
            InitializeLanguages()
        End If

        ' Index mapping is 0 Color, 1 Bitonal, 2 Grayscale and must match SaveChanges; any other
        ' mode leaves the current selection unchanged.
        If m_Profile.RecognitionMode = MpsFRRecognitionMode.MpsFRRecognitionModeBitonal Then
            Me.grpRecognitionMode.CheckedIndex = 1
        ElseIf m_Profile.RecognitionMode = MpsFRRecognitionMode.MpsFRRecognitionModeColor Then
            Me.grpRecognitionMode.CheckedIndex = 0
        ElseIf m_Profile.RecognitionMode = MpsFRRecognitionMode.MpsFRRecognitionModeGrayscale Then
            Me.grpRecognitionMode.CheckedIndex = 2
        End If

        ' Set after the language list is filled, so the CheckedChanged handler can check the
        ' loaded languages for handprint support during Init.
        chkHandprint.Checked = m_Profile.TTHandprint
        ' WritingStyle is used directly as an index into the seven items Localize adds, for
        ' example 0 for Default and 6 for Japanese.
        cmbWritingStyle.SelectedIndex = m_Profile.WritingStyle
        ErrorProviderL.SetIconAlignment(Me.lblDummy, ErrorIconAlignment.MiddleRight)
        ' SetDictionary resets m_bLoading to False on return, so any handler fired by a step added
        ' after this line would raise Modified.
        SetDictionary(m_Profile.Dictionary)
        UpdateControls()
        m_bLoading = False
    End Sub

    ''' <summary>
    ''' Dropping the recognizer and forcing a collection lets its resources go; the next Init
    ''' creates a new recognizer and rebuilds the language list.
    ''' </summary>
    Public Sub Deinit() Implements Galtarix.Recognizer.IPageRecogProfileControl.Deinit
        m_Recognizer = Nothing
        GC.Collect()
    End Sub

    Public Sub SaveChanges() Implements Galtarix.Recognizer.IPageRecogProfileControl.SaveChanges
        m_Profile.RemoveNoise = chkRemoveNoise.Checked
        m_Profile.RemoveBackground = chkRemoveBackground.Checked
        m_Profile.ComprehensiveOrientationDetection = chkComprehensiveOrientationDetection.Checked
        m_Profile.CorrectSkew = chkCorrectSkew.Checked
        m_Profile.WordSeparators = txtWordSepChars.Text
        m_Profile.TTNormal = chkNormal.Checked
        m_Profile.TTTypewriter = chkTypewriter.Checked
        m_Profile.TTMatrix = chkMatrix.Checked
        m_Profile.TTHandprint = chkHandprint.Checked
        m_Profile.WritingStyle = cmbWritingStyle.SelectedIndex

        ' Inverse of the mapping in Init: 0 Color, 1 Bitonal, 2 Grayscale.
        If Me.grpRecognitionMode.CheckedIndex = 0 Then
            m_Profile.RecognitionMode = MpsFRRecognitionMode.MpsFRRecognitionModeColor
        ElseIf Me.grpRecognitionMode.CheckedIndex = 1 Then
            m_Profile.RecognitionMode = MpsFRRecognitionMode.MpsFRRecognitionModeBitonal
        ElseIf Me.grpRecognitionMode.CheckedIndex = 2 Then
            m_Profile.RecognitionMode = MpsFRRecognitionMode.MpsFRRecognitionModeGrayscale
        End If

        ' ApplyLanguagesToString may show a message box and uncheck languages in the list before
        ' returning the reduced string.
        m_Profile.TextLanguage = ApplyLanguagesToString()
        m_Profile.Dictionary = m_Dictionary
        m_Profile.TTReceipt = chkReceipt.Checked
    End Sub

    Public Function GetContextID() As Integer Implements Galtarix.Recognizer.IPageRecogProfileControl.GetContextID
        Return CONTEXTID
    End Function

    ''' <summary>
    ''' Each simple change handler follows the same pattern: raise Modified only when the change did
    ''' not come from code loading the profile.
    ''' </summary>
    Private Sub chkRemoveNoise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRemoveNoise.CheckedChanged
        If m_bLoading = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub chkRemoveBackground_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRemoveBackground.CheckedChanged
        If m_bLoading = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub chkComprehensiveOrientationDetection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkComprehensiveOrientationDetection.CheckedChanged
        If m_bLoading = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub chkCorrectSkew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCorrectSkew.CheckedChanged
        If m_bLoading = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub txtWordSepChars_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWordSepChars.ValueChanged
        If m_bLoading = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub chkNormal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNormal.CheckedChanged
        If m_bLoading = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub chkTypewriter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTypewriter.CheckedChanged
        If m_bLoading = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub chkMatrix_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMatrix.CheckedChanged
        If m_bLoading = False Then
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, the enabling of the writing style combo and the handprint checks
    ''' run even while loading.
    ''' </summary>
    Private Sub chkHandprint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHandprint.CheckedChanged
        If m_bLoading = False Then
            RaiseEvent Modified()
        End If
        UpdateControls()
        If chkHandprint.Checked Then
            CheckforHandprintLanguages()
        Else
            ' The error is cleared only if it is shown, so the list height is not changed twice.
            If m_ShowLanguageError Then
                SetError("")
            End If
        End If
        ' Bitonal mode (index 1) combined with handprint gets a warning icon on the mode group;
        ' any other combination clears it.
        If grpRecognitionMode.CheckedIndex = 1 And chkHandprint.Checked Then
            ErrorProviderBMode.SetError(Me.grpRecognitionMode, m_ResMgr.GetString("RecogModeWithHandPrint"))
        Else
            ErrorProviderBMode.SetError(Me.grpRecognitionMode, "")
        End If
    End Sub

    Private Sub cmbWritingStyle_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWritingStyle.SelectionChanged
        If m_bLoading = False Then
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the item's state changes. The handler detaches itself and applies
    ''' NewValue with SetItemChecked, so CheckedIndices already holds the new state during the
    ''' checks below. Without detaching, SetItemChecked would raise ItemCheck again recursively.
    ''' </summary>
    Private Sub chkLBLanguages_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chkLBLanguages.ItemCheck
        If m_bLoading = False Then
            RaiseEvent Modified()
        End If

        If m_IsInitialLoadingLanguage = False Then

            RemoveHandler chkLBLanguages.ItemCheck, AddressOf chkLBLanguages_ItemCheck
            If e.NewValue = CheckState.Checked Then
                chkLBLanguages.SetItemChecked(e.Index, True)
            ElseIf e.NewValue = CheckState.Unchecked Then
                chkLBLanguages.SetItemChecked(e.Index, False)
            End If
            AddHandler chkLBLanguages.ItemCheck, AddressOf chkLBLanguages_ItemCheck
            ' With an error already shown, all checked languages are checked again so the list of
            ' names is rebuilt; otherwise only the toggled item's internal name is checked.
            If chkHandprint.Checked Then
                If m_ShowLanguageError Then
                    CheckforHandprintLanguages()
                Else
                    CheckifHandprintLanguage(CType(chkLBLanguages.Items(e.Index), Language).InternalName.ToString)
                End If
            Else
                SetError("")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Selection changes in the language list also count as a modification.
    ''' </summary>
    Private Sub chkLBLanguages_ItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLBLanguages.SelectedValueChanged
        If m_bLoading = False Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If Not String.IsNullOrEmpty(m_Dictionary) Then
            ' Only the file name is pre-filled; the dialog opens in its own default folder.
            OpenFileDialog.FileName = System.IO.Path.GetFileName(m_Dictionary)
        Else
            OpenFileDialog.FileName = String.Empty
        End If

        OpenFileDialog.Filter = m_ResMgr.GetString("FileFilter")
        OpenFileDialog.Title = m_ResMgr.GetString("OpenFileDialogTitle")
        ' Cancelling the dialog leaves the dictionary and the Modified state unchanged.
        If OpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            SetDictionary(OpenFileDialog.FileName)
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Clears the dictionary, which also disables this button through SetDictionary.
    ''' </summary>
    Private Sub btnNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNone.Click
        SetDictionary(Nothing)
        RaiseEvent Modified()
    End Sub

    Private Sub chkReceipt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReceipt.CheckedChanged
        If m_bLoading = False Then
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Items are added in a fixed order because that order is the WritingStyle value stored in the
    ''' profile. The same localized text is used for both the value and the display text.
    ''' </summary>
    Private Sub Localize()
        Dim items As Infragistics.Win.ValueListItemsCollection

        cmbWritingStyle.Clear()
        items = cmbWritingStyle.Items
        items.Add(m_ResMgr.GetString("Default"), m_ResMgr.GetString("Default"))
        items.Add(m_ResMgr.GetString("American"), m_ResMgr.GetString("American"))
        items.Add(m_ResMgr.GetString("German"), m_ResMgr.GetString("German"))
        items.Add(m_ResMgr.GetString("Russian"), m_ResMgr.GetString("Russian"))
        items.Add(m_ResMgr.GetString("Polish"), m_ResMgr.GetString("Polish"))
        items.Add(m_ResMgr.GetString("Thai"), m_ResMgr.GetString("Thai"))
        items.Add(m_ResMgr.GetString("Japanese"), m_ResMgr.GetString("Japanese"))
        items = Nothing


    End Sub

    ''' <summary>
    ''' Adds every predefined language unchecked, then checks those named in the profile. For
    ''' example, a TextLanguage of "English,German" is split and each name checked through
    ''' CheckLanguage. An empty TextLanguage leaves all items unchecked.
    ''' </summary>
    Private Sub InitializeLanguages()
        Dim LangSet As IEnumerable(Of Language)
        Dim i As Integer
        Dim lang As Language
        Dim LangList() As String

        m_IsInitialLoadingLanguage = True
        chkLBLanguages.Items.Clear()

        Dim ProfileFRHelper As New ProfileFRHelper

        LangSet = ProfileFRHelper.GetPredefinedLanguageSet(m_Recognizer)

        For Each lang In LangSet
            chkLBLanguages.Items.Add(lang, False)
        Next lang

        ' Names that match no list item are ignored by CheckLanguage, so they are dropped on the
        ' next save.
        If Len(m_Profile.TextLanguage) > 0 Then
            LangList = m_Profile.TextLanguage.Split(","c)

            For i = 0 To UBound(LangList)
                CheckLanguage(LangList(i))
            Next
        End If
        m_IsInitialLoadingLanguage = False
        lblLang.Visible = False

    End Sub

    ''' <summary>
    ''' Checks the first item whose internal name equals InternalName exactly; with no match nothing
    ''' changes.
    ''' </summary>
    Private Sub CheckLanguage(ByVal InternalName As String)
        Dim i As Integer
        For i = 0 To chkLBLanguages.Items.Count - 1
            If CType(chkLBLanguages.Items(i), Language).InternalName = InternalName Then
                chkLBLanguages.SetItemChecked(i, True)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Joins the checked items' internal names in list order and sorts each name into the complex
    ''' East Asian group or the normal group. Combinations FineReader allows are returned as they
    ''' are: up to two complex names alone, one complex with one normal, or any number of normal
    ''' names. Otherwise the string is cut down and the user is told.
    ''' </summary>
    Private Function ApplyLanguagesToString() As String
        Dim i As Integer
        Dim ComplexLanguagesReduced As List(Of String)
        Dim LanguageInternalNames As String = ""
        Dim LanguageInternalName As String = ""
        Dim ListOfComplexLanguages As List(Of String)
        Dim NormalLanguageInternalNames As List(Of String)
        Dim ComplexList As List(Of String)
        Dim reducedError As Boolean = False
        Dim NormalLanguageExternalNames As List(Of String)
        Dim ComplexLanguageExternalNames As List(Of String)

        NormalLanguageInternalNames = New List(Of String)
        NormalLanguageExternalNames = New List(Of String)
        ComplexLanguagesReduced = New List(Of String)
        ComplexLanguageExternalNames = New List(Of String)

        'Fill-in list of complex 'hierogliph'-alike languages for FineReader
        ComplexList = New List(Of String)
        ComplexList.Add("ChinesePRC")
        ComplexList.Add("ChineseTaiwan")
        ComplexList.Add("Japanese")
        ComplexList.Add("Korean")
        ComplexList.Add("KoreanHangul")

        'Filling-in both Complex and Normal lists such that the numbers are consistent upon removal
        For i = 0 To chkLBLanguages.CheckedIndices.Count - 1

            Dim j As Integer = chkLBLanguages.CheckedIndices(i)
            If i > 0 Then LanguageInternalNames += ","
            LanguageInternalName = CType(chkLBLanguages.Items(j), Language).InternalName
            LanguageInternalNames += LanguageInternalName

            If ComplexList.Contains(LanguageInternalName) Then
                ComplexLanguagesReduced.Add(CType(chkLBLanguages.Items(j), Language).InternalName)
                ComplexLanguageExternalNames.Add(CType(chkLBLanguages.Items(j), Language).ExternalName)

            Else
                NormalLanguageInternalNames.Add(CType(chkLBLanguages.Items(j), Language).InternalName)
                NormalLanguageExternalNames.Add(CType(chkLBLanguages.Items(j), Language).ExternalName)
            End If
        Next

        'Now we have two correct lists of 'eastern complex' and 'other normal', count-corresponding one.
        'So we reduce redundant languages, if there are any, from the complex FIRST, and the to normal, if needed.
        If ComplexLanguagesReduced.Count > 2 Then
            LanguageInternalNames = String.Format("{0},{1}", ComplexLanguagesReduced(0), ComplexLanguagesReduced(1))
            reducedError = True
            MsgBox(String.Format(m_ResMgr.GetString("MoreThanTwoHieroReducedTo"), String.Format("{0},{1}", ComplexLanguageExternalNames(0), ComplexLanguageExternalNames(1))), MsgBoxStyle.OkOnly, AppTitle)
        ElseIf ComplexLanguagesReduced.Count > 1 And NormalLanguageInternalNames.Count > 0 Then
            LanguageInternalNames = String.Format("{0},{1}", ComplexLanguagesReduced(0), ComplexLanguagesReduced(1))
            reducedError = True
            MsgBox(String.Format(m_ResMgr.GetString("NormalAndHieroReducedTo2"), String.Format("{0},{1}", ComplexLanguageExternalNames(0), ComplexLanguageExternalNames(1))), MsgBoxStyle.OkOnly, AppTitle)
        ElseIf ComplexLanguagesReduced.Count > 0 And NormalLanguageInternalNames.Count > 1 Then
            LanguageInternalNames = String.Format("{0},{1}", ComplexLanguagesReduced(0), NormalLanguageInternalNames(0))
            reducedError = True
            MsgBox(String.Format(m_ResMgr.GetString("NormalAndHieroReducedTo1"), String.Format("{0},{1}", ComplexLanguageExternalNames(0), NormalLanguageExternalNames(0))), MsgBoxStyle.OkOnly, AppTitle)
        End If

        ' The list is brought in line with the saved string so it shows what was actually kept.
        If reducedError = True Then
            'Changing image form list boxes, not to confuse the user
            ListOfComplexLanguages = New List(Of String)(LanguageInternalNames.Split(","c))

            m_bLoading = True
            ' Loops backwards because unchecking an item removes it from CheckedIndices.
            ' m_bLoading suppresses Modified, but the ItemCheck handler still runs its handprint
            ' checks for each item that is unchecked.
            For i = chkLBLanguages.CheckedIndices.Count - 1 To 0 Step -1

                Dim j As Integer = chkLBLanguages.CheckedIndices(i)

                If ListOfComplexLanguages.Contains(CType(chkLBLanguages.Items(j), Language).InternalName) = False Then
                    chkLBLanguages.SetItemChecked(j, False)
                End If
            Next
            m_bLoading = False

        End If
        Return LanguageInternalNames
    End Function

    ''' <summary>
    ''' The writing style only applies to handprint, so its label and combo follow that checkbox.
    ''' </summary>
    Private Sub UpdateControls()
        lblWritingStyle.Enabled = chkHandprint.Checked
        cmbWritingStyle.Enabled = chkHandprint.Checked
    End Sub

    ''' <summary>
    ''' A null or empty name clears the shown text and disables btnNone. The text update is wrapped
    ''' in m_bLoading, which is always False on return whatever it was before.
    ''' </summary>
    Private Sub SetDictionary(ByVal Name As String)
        m_Dictionary = Name
        m_bLoading = True
        If Not String.IsNullOrEmpty(Name) Then
            txtDictionary.Text = Path.GetFileNameWithoutExtension(m_Dictionary)
        Else
            txtDictionary.Text = Nothing
        End If
        btnNone.Enabled = Not String.IsNullOrEmpty(Name)
        m_bLoading = False
    End Sub

    ''' <summary>
    ''' Asks the profile about each checked language and collects the external names of those not
    ''' supported, separated by commas. Once the text reaches 120 characters, the ReferToHelpDoc
    ''' string is appended and no more names are added. It does nothing when handprint is off.
    ''' </summary>
    Private Sub CheckforHandprintLanguages()
        Dim i As Integer
        Dim ChkLan As String = ""
        Dim Lang As String = ""
        Dim Supported As Boolean = False
        Dim showError As Boolean = False
        Dim reduce As Boolean = False
        Dim unsupportedlanguage As String = m_ResMgr.GetString("ReferToHelpDoc")
        If chkHandprint.Checked = True Then

            For i = 0 To chkLBLanguages.CheckedIndices.Count - 1


                Dim j As Integer = chkLBLanguages.CheckedIndices(i)

                If j >= 0 Then
                    Lang = CType(chkLBLanguages.Items(j), Language).InternalName
                    m_Profile.CheckForHandprintLanguage(Lang, Supported)
                    If Supported = False Then
                        ' The first unsupported name starts the list; later names are added after
                        ' a comma.
                        If ChkLan Is "" Then
                            ChkLan = CType(chkLBLanguages.Items(j), Language).ExternalName
                        Else
                            If reduce = False Then
                                If ChkLan.Length >= 120 Then
                                    ChkLan += unsupportedlanguage
                                    reduce = True
                                Else
                                    ChkLan = ChkLan + ", " + CType(chkLBLanguages.Items(j), Language).ExternalName
                                End If
                            End If
                        End If
                        showError = True
                    End If
                End If
            Next
            If showError Then
                ' A non-empty list shows the error and shortens the language list; no unsupported
                ' names clears it.
                SetError(ChkLan)
            Else
                SetError("")
            End If
        End If


    End Sub

    ''' <summary>
    ''' Checks a single language and shows its internal name, not its display name, when it is
    ''' unsupported. A supported language clears the whole error.
    ''' </summary>
    Private Sub CheckifHandprintLanguage(ByVal language As String)
        Dim Supported As Boolean = False
        If chkHandprint.Checked Then

            m_Profile.CheckForHandprintLanguage(language, Supported)
            If Supported = False Then
                m_bLoading = False
                SetError(language)
            Else
                SetError("")
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty argument clears the error; otherwise the localized prefix is followed by the given
    ''' names. The list is shortened by one ItemHeight when the error first appears and restored
    ''' when it is cleared, so the message has room under it.
    ''' </summary>
    Private Sub SetError(ByVal unsupportedLang As String)
        Dim error_s As String
        If unsupportedLang Is "" Then
            error_s = ""
        Else
            error_s = m_ResMgr.GetString("UnsupportedHandprintlang") + unsupportedLang
        End If

        If Not (error_s Is "") And m_ShowLanguageError = False Then
            chkLBLanguages.Height -= chkLBLanguages.ItemHeight
            m_ShowLanguageError = True
        ElseIf ((error_s Is "") And m_ShowLanguageError = True) Then
            chkLBLanguages.Height += chkLBLanguages.ItemHeight
            m_ShowLanguageError = False
        End If
        Me.ErrorProviderL.SetError(Me.lblDummy, error_s)
    End Sub

    ''' <summary>
    ''' Applies the same Bitonal-with-handprint warning as the handprint handler, so the icon stays
    ''' correct whichever of the two controls changes.
    ''' </summary>
    Private Sub grpRecognitionMode_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpRecognitionMode.ValueChanged
        If m_bLoading = False Then
            RaiseEvent Modified()
        End If
        If (grpRecognitionMode.CheckedIndex = 1 And chkHandprint.Checked) Then
            ErrorProviderBMode.SetError(Me.grpRecognitionMode, m_ResMgr.GetString("RecogModeWithHandPrint"))
        Else
            ErrorProviderBMode.SetError(Me.grpRecognitionMode, "")
        End If

    End Sub


End Class
