' Builds up to three knowledge base files (amount .kba, invoice date .kbi, order .kbo) by training
' them on the .xdc documents in chosen folders under the selected class's extraction training
' path. DisplayCreateKBDialog stores the project and class, fills the folder list and shows the
' form. btnCreate_Click then checks the user's choices, settles a target folder and base name, and
' fetches the class's matching locator methods through InitExtractionMethods. It starts training,
' loads each document of every checked folder and passes it to each active knowledge base, then
' stops training and saves each file. The licensing checkbox collects one password, which is
' applied to every knowledge base created in the same run.
Imports Galtarix.Cascade.Project
Imports System.Resources
Imports System.IO
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Locator
Imports Galtarix.Mailroom.Common
Imports Galtarix.Shared


Public Class dlgCreateKnowledgeBase

    ''' <summary>
    ''' Supplies the localized texts for message boxes, the save dialog title and filter, and the
    ''' algorithm option captions.
    ''' </summary>
    Private m_oResMgr As New ResourceManager("Galtarix.ProjectExtension.dlgCreateKnowledgeBase_lng", _
        GetType(dlgCreateKnowledgeBase).Module.Assembly)
    ''' <summary>
    ''' Set only by DisplayCreateKBDialog. InitTrainingFolderList and InitExtractionMethods read
    ''' these two fields, so they must be set before either runs.
    ''' </summary>
    Private m_oProject As CscProject
    Private m_oSelectedClass As CscClass
    ''' <summary>
    ''' Filled when the licensing checkbox is ticked. It is used only if the box is still checked
    ''' when Create is pressed.
    ''' </summary>
    Private m_KBPassword As String
    ''' <summary>
    ''' Help context number passed to ShowWebHelp by InternalShowHelp.
    ''' </summary>
    Private Const lCONTEXTID As Integer = 2010

#Region "CheckBoxItem-Class to store training folders"

    ''' <summary>
    ''' Item type for the checked folder list. The .xdc count is taken once in the constructor, so
    ''' the label does not follow later changes on disk.
    ''' </summary>
    Friend Class CheckBoxItem

        Private m_FolderInfo As DirectoryInfo
        Private m_DocCount As Integer
        Private m_DisplayName As String

        Public Sub New(ByVal FolderInfo As DirectoryInfo)

            m_FolderInfo = FolderInfo
            ' Counts only .xdc files directly in the folder, not those in its subfolders.
            m_DocCount = m_FolderInfo.GetFiles("*.xdc").GetLength(0)
            m_DisplayName = m_FolderInfo.Name

        End Sub

        Public Sub New(ByVal FolderInfo As DirectoryInfo, ByVal DisplayName As String)

            m_FolderInfo = FolderInfo
            m_DocCount = m_FolderInfo.GetFiles("*.xdc").GetLength(0)
            m_DisplayName = DisplayName

        End Sub

        ''' <summary>
        ''' A folder named Invoices holding 12 .xdc files is shown as "Invoices (12)".
        ''' </summary>
        Public Overrides Function ToString() As String

            Return m_DisplayName & " (" & m_DocCount.ToString & ")"

        End Function

        Public ReadOnly Property FolderInfo() As DirectoryInfo

            Get

                FolderInfo = m_FolderInfo

            End Get

        End Property


        Public ReadOnly Property DocCount() As Integer

            Get

                DocCount = m_DocCount

            End Get

        End Property

    End Class

#End Region

    ''' <summary>
    ''' Entry point for the dialog. It must be used instead of calling ShowDialog directly, because
    ''' the project and class stored here drive the folder list and the locator lookup.
    ''' </summary>
    Public Sub DisplayCreateKBDialog(ByVal oProject As CscProject, ByVal oSelectedClass As CscClass, _
            ByVal oParent As IWin32Window)

        m_oProject = oProject
        m_oSelectedClass = oSelectedClass

        Try

            ' Throws with a localized message when the class has no training base folder. The
            ' message is shown and the dialog never opens.
            InitTrainingFolderList()

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
            Exit Sub

        End Try

        ' All three knowledge base types start out selected. The folder comes from the project and
        ' the name defaults to knowledgebase1.
        chkTypeAmounts.Checked = True
        chkTypeDates.Checked = True
        chkTypeOrder.Checked = True

        txtPath.Text = GetKnowledgeBaseFolder(m_oProject)
        txtName.Text = "knowledgebase1"

        ShowDialog(oParent)

    End Sub

    Private Sub dlgCreateKnowledgeBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MyBase.Load


        ' Option 0 is the general algorithm and option 1 the specific one. This matches the
        ' CheckedIndex test in btnCreate_Click.
        optKBAlgo.Items(0).DisplayText = m_oResMgr.GetString("KBAlgo_General")
        optKBAlgo.Items(1).DisplayText = m_oResMgr.GetString("KBAlgo_Specific")

    End Sub

    Private Sub InitTrainingFolderList()

        Dim oTrainingBase As DirectoryInfo
        Dim aTrainingFolder() As DirectoryInfo
        Dim i As Integer
        Dim oTrainingFolder As DirectoryInfo

        ' The empty third argument yields the class's base training folder rather than one of its
        ' subfolders.
        oTrainingBase = New DirectoryInfo( _
            GetExtractionTrainingPath(m_oProject, m_oSelectedClass, ""))
        If Not oTrainingBase.Exists Then

            Throw New Exception(m_oResMgr.GetString("NoTrainingBaseFolder"))

        End If

        chklbTrainingFolder.Items.Clear()
        ' The base folder itself is the first entry, labelled with the localized default text.
        ' Every entry is added already checked.
        chklbTrainingFolder.Items.Add(New CheckBoxItem(oTrainingBase, m_oResMgr.GetString("<Default>")), True)

        ' Only immediate subdirectories are listed; deeper levels are not.
        aTrainingFolder = oTrainingBase.GetDirectories
        For i = 0 To aTrainingFolder.GetLength(0) - 1

            oTrainingFolder = aTrainingFolder(i)

            chklbTrainingFolder.Items.Add(New CheckBoxItem(oTrainingFolder), True)

        Next

    End Sub

    ''' <summary>
    ''' Fills the three ByRef outputs from the selected class's locators by matching the method
    ''' name. An output stays as the caller passed it (Nothing here) when no locator matches. If
    ''' several match, the last one wins. A checked type whose method stays Nothing is silently
    ''' skipped by the caller.
    ''' </summary>
    Private Sub InitExtractionMethods(ByRef oAmountExtr As ICscExtractionMethod, _
            ByRef oDateExtr As ICscExtractionMethod, ByRef oOrderExtr As ICscExtractionMethod)

        Dim i As Integer
        Dim oLoc As CscLocatorDef
        Dim oLocatorMeth As ICscExtractionMethod

        For i = 0 To m_oSelectedClass.Locators.Count - 1

            oLoc = m_oSelectedClass.Locators.Item(i)
            oLocatorMeth = oLoc.LocatorMethod

            If Not oLocatorMeth Is Nothing Then

                Select Case oLocatorMeth.Name

                    Case "GerAmounts"

                        oAmountExtr = oLocatorMeth

                    Case "GerDates"

                        oDateExtr = oLocatorMeth

                    Case "GerOrder"

                        oOrderExtr = oLocatorMeth

                End Select

            End If

        Next

    End Sub

    ''' <summary>
    ''' Validates the input, resolves the output location, sets up one knowledge base per usable
    ''' type, trains them over all checked folders, then saves each one next to the others under a
    ''' shared base name.
    ''' </summary>
    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click

        Dim sKBPathAmounts As String = Nothing
        Dim sKBPathDates As String
        Dim sKBPathOrder As String = Nothing
        Dim oDocInfo As FileInfo
        Dim oDtInfo As FileInfo
        Dim oOtInfo As FileInfo
        Dim lDocIndex As Integer
        Dim oDoc As Galtarix.Cascade.XDoc.CscXDocument
        Dim bTypeAmounts As Boolean
        Dim bTypeDates As Boolean
        Dim bTypeOrder As Boolean
        Dim lIndex As Integer
        Dim oAmountKB As CscKnowledgeBaseInfo = Nothing
        Dim sMsg As String
        Dim oExtrAmount As CscGerAmountExtraction
        Dim oExtrDate As CscGerDatesExtraction
        Dim oDTKB As CscKnowledgeBaseInfo = Nothing
        Dim sKBName As String
        Dim oDateExtr As ICscExtractionMethod = Nothing
        Dim oAmountExtr As ICscExtractionMethod = Nothing
        Dim lCurrTrainDocCount As Integer
        Dim lTrainDocNo As Integer
        Dim sKBPathOrdD As String = Nothing
        Dim oOrderKB As CscKnowledgeBaseInfo = Nothing
        Dim oExtrOrder As CscGerOrderExtraction
        Dim oOrderExtr As ICscExtractionMethod = Nothing
        Dim lInvLocIndex As Integer
        ' The current time in the general date-time format becomes the License text of every
        ' knowledge base built in this run.
        Dim sLicense As String = Now.ToString("G")

        bTypeAmounts = chkTypeAmounts.Checked
        bTypeDates = chkTypeDates.Checked
        bTypeOrder = chkTypeOrder.Checked

        If Not bTypeAmounts And Not bTypeDates And Not bTypeOrder Then

            MsgBox(m_oResMgr.GetString("NoTypeSelected"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub

        End If

        If chklbTrainingFolder.CheckedItems.Count = 0 Then

            MsgBox(m_oResMgr.GetString("NoFolderSelected"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub

        End If

        ' The Save As dialog is forced when the path is empty, the folder does not exist, or no
        ' name was entered.
        Dim oKBFolder As DirectoryInfo = If(Len(txtPath.Text) = 0, Nothing, New DirectoryInfo(txtPath.Text))
        Dim bSaveNewKB As Boolean = False

        If oKBFolder Is Nothing OrElse Not oKBFolder.Exists() Then
            bSaveNewKB = True
        End If

        If Len(txtPath.Text) = 0 Or Len(txtName.Text) = 0 Then
            bSaveNewKB = True
        End If

        ' Provisional full file path. It is replaced by the dialog's choice when the dialog is
        ' shown.
        sKBPathDates = txtPath.Text & "\" & txtName.Text

        If bSaveNewKB Then
            ' Display SaveAs Dialog

            With SaveFileDialog1

                ' Strips one trailing backslash, so "C:\KB\" becomes "C:\KB", before the path is
                ' used as the dialog's starting file name.
                If txtPath.Text.EndsWith("\") Then
                    .FileName = txtPath.Text.Substring(0, txtPath.Text.Length - 1)
                Else
                    .FileName = txtPath.Text
                End If

                .Title = m_oResMgr.GetString("SaveAsTitle")
                .Filter = m_oResMgr.GetString("Amount Knowledge Base") & " (*.kba)|*.kba|" & _
                        m_oResMgr.GetString("Order Knowledge Base") & " (*.kbo)|*.kbo|" & _
                        m_oResMgr.GetString("Invoice Date Knowldege Base") & " (*.kbi)|*.kbi"

                If .ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then

                    Return

                End If

                sKBPathDates = .FileName
                ' The name box takes the part after the last backslash of the chosen file.
                txtName.Text = sKBPathDates.Substring(sKBPathDates.LastIndexOf("\") + 1)

            End With

        End If

        ' Get instances of the extraction methods
        oExtrAmount = New CscGerAmountExtractionClass()
        oExtrDate = New CscGerDatesExtractionClass()
        oExtrOrder = New CscGerOrderExtractionClass()

        ' Paths longer than 255 characters are rejected before any knowledge base is set up or
        ' trained.
        If sKBPathDates.Length > 255 Then

            MessageBox.Show(m_oResMgr.GetString("VerifyPathLength"), oIApplication.MsgBoxTitle, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub

        End If

        ' Splits the path into folder and base name. For "C:\KB\mykb.kba", sKBName becomes "mykb"
        ' and sKBPathDates becomes "C:\KB". A name without an extension, such as "knowledgebase1",
        ' stays unchanged. From here on, sKBPathDates holds the folder, not a file.
        oDocInfo = New FileInfo(sKBPathDates)
        sKBName = oDocInfo.Name
        sKBName = sKBName.Substring(0, sKBName.Length - oDocInfo.Extension.Length)

        sKBPathDates = oDocInfo.DirectoryName

        InitExtractionMethods(oAmountExtr, oDateExtr, oOrderExtr)

        ' Each knowledge base is created only when its type is checked and the class has the
        ' matching locator method. Otherwise its variable stays Nothing, and the training and
        ' saving steps skip it.
        If bTypeAmounts And Not oAmountExtr Is Nothing Then

            oAmountKB = New CscKnowledgeBaseInfoClass
            oAmountKB.Description = txtDescription.Text
            oAmountKB.Name = sKBName & ".kba"
            oAmountKB.Owner = txtOwner.Text
            oAmountKB.License = sLicense
            If chkCreateLicensedKB.Checked = True Then
                oAmountKB.SetLicensePassword(m_KBPassword)
            End If

            ' All three files share the folder and base name and differ only by extension, for
            ' example "C:\KB\mykb.kba".
            sKBPathAmounts = sKBPathDates & "\" & sKBName & ".kba"

            oDocInfo = New FileInfo(sKBPathAmounts)
            ' Answering No to the overwrite prompt leaves the handler before any document is
            ' trained or any file saved.
            If oDocInfo.Exists Then

                If MessageBox.Show(String.Format(m_oResMgr.GetString("OverwriteText"), sKBPathAmounts.ToString), _
                        oIApplication.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                        = Windows.Forms.DialogResult.No Then

                    Exit Sub

                End If

            End If

            ' CheckedIndex 0 selects the general algorithm; any other index selects the specific
            ' one.
            If optKBAlgo.CheckedIndex = 0 Then
                oAmountKB.StartTraining(oAmountExtr, CscKnowledgeBaseAlgo.CSC_KBA_GENERAL)
            Else
                oAmountKB.StartTraining(oAmountExtr, CscKnowledgeBaseAlgo.CSC_KBA_SPECIFIC)
            End If

        End If

        If bTypeDates And Not oDateExtr Is Nothing Then

            oDTKB = New CscKnowledgeBaseInfoClass
            oDTKB.Description = txtDescription.Text
            oDTKB.Name = sKBName & ".kbi"
            oDTKB.Owner = txtOwner.Text
            oDTKB.License = sLicense
            If chkCreateLicensedKB.Checked = True Then
                oDTKB.SetLicensePassword(m_KBPassword)
            End If
            
            sKBPathOrdD = sKBPathDates & "\" & sKBName & ".kbi"
            oDtInfo = New FileInfo(sKBPathOrdD)

            If oDtInfo.Exists Then

                If MessageBox.Show(String.Format(m_oResMgr.GetString("OverwriteText"), sKBPathOrdD.ToString), _
                        oIApplication.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                         = Windows.Forms.DialogResult.No Then

                    Exit Sub

                End If

            End If

            If optKBAlgo.CheckedIndex = 0 Then
                oDTKB.StartTraining(oDateExtr, CscKnowledgeBaseAlgo.CSC_KBA_GENERAL)
            Else
                oDTKB.StartTraining(oDateExtr, CscKnowledgeBaseAlgo.CSC_KBA_SPECIFIC)
            End If

        End If

        If bTypeOrder And Not oOrderExtr Is Nothing Then

            oOrderKB = New CscKnowledgeBaseInfoClass
            oOrderKB.Description = txtDescription.Text
            oOrderKB.Name = sKBName & ".kbo"
            oOrderKB.Owner = txtOwner.Text
            oOrderKB.License = sLicense
            If chkCreateLicensedKB.Checked = True Then
                oOrderKB.SetLicensePassword(m_KBPassword)
            End If

            sKBPathOrder = sKBPathDates & "\" & sKBName & ".kbo"
            oOtInfo = New FileInfo(sKBPathOrder)

            If oOtInfo.Exists Then

                If MessageBox.Show(String.Format(m_oResMgr.GetString("OverwriteText"), sKBPathOrder.ToString), _
                        oIApplication.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = _
                        Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If

            End If

            If optKBAlgo.CheckedIndex = 0 Then
                oOrderKB.StartTraining(oOrderExtr, CscKnowledgeBaseAlgo.CSC_KBA_GENERAL)
            Else
                oOrderKB.StartTraining(oOrderExtr, CscKnowledgeBaseAlgo.CSC_KBA_SPECIFIC)
            End If

        End If

        Try

            ' Disabling the form blocks input during the long training run. It is enabled again
            ' both on success and after a caught exception.
            Enabled = False

            ' Walks only the checked folders. Files are listed again here, so the count can differ
            ' from the one shown in the item's label.
            For lIndex = 0 To chklbTrainingFolder.CheckedItems.Count - 1

                With CType(chklbTrainingFolder.CheckedItems(lIndex), CheckBoxItem)

                    lblInfo.Text = String.Format(m_oResMgr.GetString("InfoAddCurrentFolder"), _
                            .FolderInfo.Name)

                    With .FolderInfo

                        ' Adding the training documents to the knowledge base
                        Dim aDocFiles() As FileInfo = .GetFiles("*.xdc")

                        ' The progress bar restarts for each folder, and its maximum is that
                        ' folder's file count.
                        upbDocs.Value = 0
                        upbDocs.Maximum = aDocFiles.GetLength(0)
                        upbDocs.Refresh()

                        For lDocIndex = 0 To aDocFiles.GetLength(0) - 1

                            upbDocs.Value = lDocIndex

                            Try

                                oDoc = New Galtarix.Cascade.XDoc.CscXDocumentClass()

                                Dim sFileName As String = aDocFiles(lDocIndex).FullName

                                oDoc.Load(sFileName)

                                If bTypeAmounts And Not oAmountKB Is Nothing Then

                                    ' Looks up, on the loaded document, the locator that matches
                                    ' the method name, subtype and legacy locator name. A result
                                    ' of -1 means none was found, and this document then adds
                                    ' nothing to that knowledge base.
                                    lInvLocIndex = GetLocatorIndexByTypeAndName(oDoc, _
                                                    oExtrAmount.Name, oExtrAmount.GetSubTypeName(), _
                                                    GetOldAmountLocName())
                                    If lInvLocIndex > -1 Then

                                        oAmountKB.TrainDocument(oDoc, lInvLocIndex)

                                    End If

                                End If

                                If bTypeDates And Not oDTKB Is Nothing Then

                                    lTrainDocNo = GetLocatorIndexByTypeAndName(oDoc, oExtrDate.Name, _
                                        oExtrDate.GetSubTypeName(), GetOldInvoiceLocName())
                                    If lTrainDocNo > -1 Then
                                        oDTKB.TrainDocument(oDoc, lTrainDocNo)
                                    End If

                                End If

                                If bTypeOrder And Not oOrderKB Is Nothing Then

                                    lTrainDocNo = GetLocatorIndexByTypeAndName(oDoc, oExtrOrder.Name, _
                                                        oExtrOrder.GetSubTypeName(), _
                                                        GetOldOrderDateLocName1)

                                    ' For orders, a second legacy locator name is tried when the
                                    ' first gives -1.
                                    If lTrainDocNo = -1 Then

                                        lTrainDocNo = GetLocatorIndexByTypeAndName(oDoc, _
                                                            oExtrOrder.Name, oExtrOrder.GetSubTypeName(), _
                                                            GetOldOrderDateLocName2)

                                    End If

                                    If lTrainDocNo > -1 Then

                                        oOrderKB.TrainDocument(oDoc, lTrainDocNo)

                                    End If

                                End If

                                upbDocs.Value += 1
                                upbDocs.Refresh()

                            Catch ex As Exception

                                ' An error on one document is shown, and the loop goes on with the
                                ' next file.
                                dlgErrorMessage.ShowErrorEx(ex, "", "", False)

                            End Try

                            oDoc = Nothing

                            ' Forces a garbage collection after every 20th document (the 20th,
                            ' 40th and so on) to free the released document objects during long
                            ' runs.
                            lCurrTrainDocCount += 1
                            If lCurrTrainDocCount = 20 Then
                                lCurrTrainDocCount = 0
                                GC.Collect()
                            End If

                        Next


                    End With

                End With

            Next

            GC.Collect()

            upbDocs.Value = upbDocs.Maximum
            upbDocs.Refresh()

            ' Training is stopped before each knowledge base is saved to the path worked out when
            ' it was set up.
            If bTypeAmounts And Not oAmountKB Is Nothing Then

                oAmountKB.StopTraining()
                oAmountKB.Save(sKBPathAmounts)
                oAmountKB = Nothing

            End If

            If bTypeDates And Not oDTKB Is Nothing Then

                oDTKB.StopTraining()
                oDTKB.Save(sKBPathOrdD)
                oDTKB = Nothing

            End If

            If bTypeOrder And Not oOrderKB Is Nothing Then

                oOrderKB.StopTraining()
                oOrderKB.Save(sKBPathOrder)
                oOrderKB = Nothing

            End If

            ' The success message names the file from the name box.
            sMsg = String.Format(m_oResMgr.GetString("CreateSuccess"), txtName.Text)
            MsgBox(sMsg, , oIApplication.MsgBoxTitle)

            Enabled = True
            Close()

        Catch ex As Exception

            dlgErrorMessage.ShowErrorEx(ex, "", "", False)

        End Try

        ' Also reached after a caught exception, so the form never stays disabled.
        Enabled = True

    End Sub

    ''' <summary>
    ''' Lets the user pick a folder and name without creating anything. Choosing "C:\KB\mykb.kba"
    ''' sets the path box to "C:\KB" and the name box to "mykb.kba".
    ''' </summary>
    Private Sub btnSelName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelName.Click

        With SaveFileDialog1

            If txtPath.Text.EndsWith("\") Then
                .FileName = txtPath.Text.Substring(0, txtPath.Text.Length - 1)
            Else
                .FileName = txtPath.Text
            End If

            .FileName &= "\" & txtName.Text
            .Title = m_oResMgr.GetString("SaveAsTitle")
            .Filter = m_oResMgr.GetString("Amount Knowledge Base") & " (*.kba)|*.kba|" & _
                    m_oResMgr.GetString("Order Knowledge Base") & " (*.kbo)|*.kbo|" & _
                    m_oResMgr.GetString("Invoice Date Knowldege Base") & " (*.kbi)|*.kbi"

            If .ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then

                Return

            End If

            txtPath.Text = .FileName.Substring(0, .FileName.LastIndexOf("\"))
            txtName.Text = .FileName.Substring(.FileName.LastIndexOf("\") + 1)

        End With

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Close()

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        InternalShowHelp()

    End Sub

    Private Sub dlgCreateKnowledgeBase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub InternalShowHelp()
        ' Opens web help at this dialog's context number, using the application's help module and
        ' registry settings.
        ShowWebHelp(lCONTEXTID, oIApplication.WebHelp_Modulename, _
            Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(oIApplication.WebHelp_RegRoot), _
            oIApplication.WebHelp_ValueName, oIApplication.MsgBoxTitle)

    End Sub

    ''' <summary>
    ''' Ticking the box prompts for a password. An empty result unticks the box again, which raises
    ''' this event with Checked False, so there is no second prompt.
    ''' </summary>
    Private Sub chkCreateLicensedKB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCreateLicensedKB.CheckedChanged
        If (chkCreateLicensedKB.Checked = True) Then
            m_KBPassword = dlgKnowledgeBasePassword.GetNewKnowledgeBasePassword(Me)
            If Len(m_KBPassword) = 0 Then
                chkCreateLicensedKB.Checked = False
            End If
        End If
    End Sub
End Class
