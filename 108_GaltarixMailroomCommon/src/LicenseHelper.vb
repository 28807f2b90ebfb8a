' Inspects a loaded project to decide which licensed features it relies on, and reports the
' profile, class, field or folder that triggered a finding through ByRef name parameters. The
' checks come in three kinds: flags read straight from the project, scans of recognition profiles
' by feature license id, and depth-first walks of the class tree over base classes and their
' subclasses. IsSimpleProject combines the other checks and calls a project simple only when none
' of them fires. All members are Shared and keep no state between calls.
Imports Galtarix.Memphis.Mixed
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.AdvZoneLoc

Public Class LicenseHelper
    ''' <summary>
    ''' OCR feature ids, compared with the FeatureLicenseId of recognition profiles; a profile with
    ''' FeatureLicenseIdMixedPrintOCR wraps a hand-print and a machine-print sub-profile, which
    ''' UsesRecoStarOcr and UsesFineReaderOcr look inside.
    ''' </summary>
    Public Const FeatureLicenseIdA2IADocumentReader As Integer = 105
    Public Const FeatureLicenseIdArabicOCR As Integer = 106
    Public Const FeatureLicenseIdClarityOCR As Integer = 567
    Public Const FeatureLicenseIdFineReaderOCR As Integer = 15
    Public Const FeatureLicenseIdRecoStarOCR As Integer = 30
    Public Const FeatureLicenseIdMixedPrintOCR As Integer = 31

    ''' <summary>
    ''' Locator and evaluator feature ids, compared with GetFeatureLicenseID of locator methods by
    ''' UsesLocatorByFeatureId.
    ''' </summary>
    Public Const FeatureLicenseIdTableLoc As Integer = 12
    Public Const FeatureLicenseIdInvoiceGroupLoc As Integer = 17
    Public Const FeatureLicenseIdAddressEvaluator As Integer = 18
    Public Const FeatureLicenseIdAdvancedZoneLoc As Integer = 20
    Public Const FeatureLicenseIdClassificationLoc As Integer = 21
    Public Const FeatureLicenseIdDBEvaluator As Integer = 22
    Public Const FeatureLicenseIdDBLocator As Integer = 23
    Public Const FeatureLicenseIdInvHeaderLoc As Integer = 24
    Public Const FeatureLicenseIdOCREvaluator As Integer = 25
    Public Const FeatureLicenseIdFormatLoc As Integer = 26
    Public Const FeatureLicenseIdRelationEvaluator As Integer = 27
    Public Const FeatureLicenseIdStandardEvaluator As Integer = 28
    Public Const FeatureLicenseIdBarcodeLocator As Integer = 29
    Public Const FeatureLicenseIdInvoiceEvaluator As Integer = 33
    Public Const FeatureLicenseIdVendorLocator As Integer = 34
    Public Const FeatureLicenseIdLineItemMatchingLoc As Integer = 35
    Public Const FeatureLicenseIdTrainableGroupLoc As Integer = 38
    Public Const FeatureLicenseIdTrainableEvaluator As Integer = 42
    Public Const FeatureLicenseIdTextContentLoc As Integer = 987
    Public Const FeatureLicenseIdA2IAFieldReader As Integer = 103
    Public Const FeatureLicenseIdA2IACheckReader As Integer = 104

    ''' <summary>
    ''' Returns the largest Fields.Count of any class reachable from BaseClasses and sets className
    ''' to the first class, in depth-first order, that reaches it; the strict comparison lets ties
    ''' keep the earlier class. Example: base A has 3 fields and its subclasses B and C have 5 each,
    ''' so the result is 5 with className B. With no classes or no fields the result is 0 and
    ''' className keeps the caller's value.
    ''' </summary>
    Public Shared Function GetMaximumFieldCount(ByVal oProject As CscProject, ByRef className As String) As Integer
        Dim fieldCount As Integer = 0

        Dim classCount As Integer = oProject.BaseClasses.Count
        ' BaseClasses and SubClasses are indexed from 1, while RecogProfiles, Fields, Locators and
        ' ClassByIndex are indexed from 0 elsewhere in this class.
        For classIndex As Integer = 1 To classCount
            Dim oClass As CscClass = oProject.BaseClasses(classIndex)
            Call CheckFieldsRecursive(oClass, fieldCount, className)
        Next

        Return fieldCount
    End Function

    ''' <summary>
    ''' Visits a class before its subclasses, so a parent wins a tie with its children;
    ''' numberOfFields and className travel by reference as the running maximum.
    ''' </summary>
    Private Shared Sub CheckFieldsRecursive(ByVal oClass As CscClass, ByRef numberOfFields As Integer, ByRef className As String)
        If oClass.Fields.Count > numberOfFields Then
            numberOfFields = oClass.Fields.Count
            className = oClass.Name
        End If

        Dim subClassCount As Integer = oClass.SubClasses.Count
        For subClassIndex As Integer = 1 To subClassCount
            Dim oSubClass As CscClass = oClass.SubClasses(subClassIndex)
            Call CheckFieldsRecursive(oSubClass, numberOfFields, className)
        Next
    End Sub

    ''' <summary>
    ''' Profile-based checks return at the first hit, and the locator loop then walks the whole
    ''' class tree once per listed id, which is the costliest part. Passing Nothing discards the
    ''' names the helpers report.
    ''' </summary>
    Public Shared Function IsSimpleProject(ByVal oProject As ICscProject) As Boolean
        If UsesContentClassifier(oProject) Then
            Return False
        End If
        If UsesTds(oProject) Then
            Return False
        End If
        If UsesClarityOcr(oProject, Nothing) Then
            Return False
        End If
        If UsesArabicOcr(oProject, Nothing) Then
            Return False
        End If
        If UsesA2iaDocumentReaderOcr(oProject, Nothing) Then
            Return False
        End If
        If UsesRecoStarOcr(oProject, Nothing) Then
            Return False
        End If

        ' Nineteen ids; FeatureLicenseIdAdvancedZoneLoc and FeatureLicenseIdBarcodeLocator are not
        ' listed, and UsesFineReaderOcr is never called, so those features alone leave a project
        ' simple.
        Dim featureLicenseIds As Integer() = {
            FeatureLicenseIdTableLoc,
            FeatureLicenseIdInvoiceGroupLoc,
            FeatureLicenseIdTrainableGroupLoc,
            FeatureLicenseIdTrainableEvaluator,
            FeatureLicenseIdAddressEvaluator,
            FeatureLicenseIdDBEvaluator,
            FeatureLicenseIdDBLocator,
            FeatureLicenseIdInvHeaderLoc,
            FeatureLicenseIdOCREvaluator,
            FeatureLicenseIdFormatLoc,
            FeatureLicenseIdRelationEvaluator,
            FeatureLicenseIdStandardEvaluator,
            FeatureLicenseIdInvoiceEvaluator,
            FeatureLicenseIdVendorLocator,
            FeatureLicenseIdLineItemMatchingLoc,
            FeatureLicenseIdA2IAFieldReader,
            FeatureLicenseIdA2IACheckReader,
            FeatureLicenseIdClassificationLoc,
            FeatureLicenseIdTextContentLoc
        }
        For Each featureLicenseId In featureLicenseIds
            If UsesLocatorByFeatureId(oProject, featureLicenseId, Nothing) Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Collects the ids of every profile using FeatureLicenseIdRecoStarOCR, directly or through a
    ''' mixed-print profile, then returns True only when one of them is used: as the default PR
    ''' profile, or by a class, field, table column or zone found by FindRecostarProfiles. A
    ''' RecoStar profile that nothing references yields False.
    ''' </summary>
    Public Shared Function UsesRecoStarOcr(ByVal oProject As ICscProject, ByRef profileName As String) As Boolean
        Dim rsProfiles = New HashSet(Of Integer)()

        For iProfile As Integer = 0 To oProject.RecogProfiles.Count - 1
            If oProject.RecogProfiles(iProfile).FeatureLicenseId = FeatureLicenseIdRecoStarOCR Then
                rsProfiles.Add(oProject.RecogProfiles(iProfile).ID)
            End If

            If oProject.RecogProfiles(iProfile).FeatureLicenseId = FeatureLicenseIdMixedPrintOCR Then
                ' CType expects every profile with the mixed-print id to be an
                ' MpsPageRecogProfileMixed; any other type raises InvalidCastException.
                Dim mpsProfile = CType(oProject.RecogProfiles(iProfile), MpsPageRecogProfileMixed)

                ' A sub-profile id that no longer exists gives -1, which never equals a feature
                ' id. Example: mixed profile 7 has hand-print sub-profile 5 carrying the RecoStar
                ' id, so both 5 and 7 end up in the set.
                Dim handWritenLicId As Integer = If(oProject.RecogProfiles.ItemExistsById(mpsProfile.HandPrintProfileID), oProject.RecogProfiles.ItemByID(mpsProfile.HandPrintProfileID).FeatureLicenseId, -1)
                Dim machineLicId As Integer = If(oProject.RecogProfiles.ItemExistsById(mpsProfile.MachinePrintProfileID), oProject.RecogProfiles.ItemByID(mpsProfile.MachinePrintProfileID).FeatureLicenseId, -1)
                If (handWritenLicId = FeatureLicenseIdRecoStarOCR) OrElse (machineLicId = FeatureLicenseIdRecoStarOCR) Then
                    rsProfiles.Add(oProject.RecogProfiles(iProfile).ID)
                End If
            End If
        Next
        ' When the default ZR OCR profile is among the collected ids, -2 is added too, so any
        ' class, field or zone with profile id -2 then matches in FindRecostarProfileInClass.
        If rsProfiles.Contains(oProject.RecogProfiles.DefaultProfileIdZrOcr) Then
            rsProfiles.Add(-2)
        End If

        ' profileName is written only on a True result.
        If rsProfiles.Count = 0 Then
            Return False
        ElseIf rsProfiles.Contains(oProject.RecogProfiles.DefaultProfileIdPr) Then
            profileName = oProject.RecogProfiles.ItemByID(oProject.RecogProfiles.DefaultProfileIdPr).Name
            Return True
        Else
            Return FindRecostarProfiles(oProject, rsProfiles, profileName)
        End If
    End Function

    ''' <summary>
    ''' Searches RootClass first, then each class from ClassByIndex, and stops at the first class
    ''' that references a collected profile; if none does, the result is False.
    ''' </summary>
    Private Shared Function FindRecostarProfiles(ByVal oProject As ICscProject, ByVal rsProfiles As HashSet(Of Integer), ByRef profileName As String) As Boolean
        If FindRecostarProfileInClass(oProject, oProject.RootClass, rsProfiles, profileName) Then
            Return True
        End If

        For classIndex As Integer = 0 To oProject.ClassCount - 1
            If FindRecostarProfileInClass(oProject, oProject.ClassByIndex(classIndex), rsProfiles, profileName) Then
                Return True
            End If
        Next
    End Function

    ''' <summary>
    ''' Looks at this one class only, not its subclasses, in a fixed order: page profile, field
    ''' reread profiles, then advanced zone locator zones; the first match names the profile and
    ''' ends the search.
    ''' </summary>
    Private Shared Function FindRecostarProfileInClass(ByVal oProject As ICscProject, ByVal oClass As ICscClass, ByVal rsProfiles As HashSet(Of Integer), ByRef profileName As String) As Boolean
        If rsProfiles.Contains(oClass.PageRecogProfileId) Then
            profileName = oProject.RecogProfiles.ItemByID(oClass.PageRecogProfileId).Name
            Return True
        End If

        ' check field rereading
        For fieldIndex As Integer = 0 To oClass.Fields.Count - 1
            Dim oFieldDef As CscFieldDef = oClass.Fields(fieldIndex)

            ' Scalar fields carry a single reread profile; every other field type is treated as a
            ' table whose reread profiles are stored per column.
            If oFieldDef.FieldType = CscExtractionFieldType.cscFieldTypeScalar Then
                If rsProfiles.Contains(oClass.Fields(fieldIndex).RereadProfileId) Then
                    profileName = oProject.RecogProfiles.ItemByID(oClass.Fields(fieldIndex).RereadProfileId).Name
                    Return True
                End If
            Else
                Dim sTableModelName As String = oFieldDef.TableModelName
                If Not String.IsNullOrEmpty(sTableModelName) Then
                    Dim oTableModel As CscTableModel = oProject.TableModels.ItemByName(sTableModelName)
                    For iColumnIndex As Integer = 0 To oTableModel.ModelColumns.Count - 1
                        Dim iGlobColId As Integer = oTableModel.ModelColumns.ItemByIndex(iColumnIndex).GlobalColumnID
                        ' Column reread profiles are keyed by the global column's default display
                        ' name, and a column without an entry under that name is skipped by
                        ' ColumnRereadProfileIdExists.
                        Dim sColumnName As String = oProject.GlobalColumns.ItemByID(iGlobColId).DisplayNameLocalizations.Default
                        If oFieldDef.ColumnRereadProfileIdExists(sColumnName) AndAlso
                             rsProfiles.Contains(oFieldDef.GetColumnRereadProfileId(sColumnName)) Then
                            profileName = oProject.RecogProfiles.ItemByID(oFieldDef.GetColumnRereadProfileId(sColumnName)).Name
                            Return True
                        End If
                    Next
                End If
            End If
        Next

        ' check as2 zones
        For locIndex As Integer = 0 To oClass.Locators.Count - 1
            Dim oLoc As CscLocatorDef = oClass.Locators(locIndex)

            If Not oLoc.LocatorMethod Is Nothing Then
                If TypeOf oLoc.LocatorMethod Is CscAdvZoneLocator Then
                    Dim oAs2Loc As CscAdvZoneLocator = CType(oLoc.LocatorMethod, CscAdvZoneLocator)
                    For iZoneIndex As Integer = 0 To oAs2Loc.Zones.Count - 1
                        If rsProfiles.Contains(oAs2Loc.Zones(iZoneIndex).RecogProfileId) Then
                            profileName = oProject.RecogProfiles.ItemByID(oAs2Loc.Zones(iZoneIndex).RecogProfileId).Name
                            Return True
                        End If
                    Next

                    For anchorIndex As Integer = 0 To oAs2Loc.AnchorZones.Count - 1
                        Dim oAnchorZone As CscAdvZoneLocAnchorZone = oAs2Loc.AnchorZones(anchorIndex)

                        ' Only anchor zones of type cscALZLockedWordZone are checked; other anchor
                        ' types are ignored even if their RecogProfileId is in the set.
                        If oAnchorZone.AnchorType = CscAdvZoneLocAnchorType.cscALZLockedWordZone AndAlso
                             rsProfiles.Contains(oAnchorZone.RecogProfileId) Then
                            profileName = oProject.RecogProfiles.ItemByID(oAnchorZone.RecogProfileId).Name
                            Return True
                        End If
                    Next
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Or evaluates all four flags without short-circuiting; the result is True if any web-based
    ''' step is enabled.
    ''' </summary>
    Public Shared Function UsesThinClients(ByVal oProject As ICscProject) As Boolean
        Return oProject.WebBasedCorrectionEnabled Or
            oProject.WebBasedDocumentReviewEnabled Or
            oProject.WebBasedVerificationEnabled Or
            oProject.WebBasedValidationEnabled
    End Function

    Public Shared Function UsesContentClassifier(ByVal oProject As ICscProject) As Boolean
        Return oProject.HasContentClassifierForLicensing
    End Function

    Public Shared Function UsesLayoutClassifier(ByVal oProject As ICscProject) As Boolean
        Return oProject.HasLayoutClassifierForLicensing
    End Function

    Public Shared Function UsesTds(ByVal oProject As ICscProject) As Boolean
        Return oProject.ADSEnabled
    End Function

    ''' <summary>
    ''' Unlike UsesRecoStarOcr, the first matching profile counts even if nothing references it; for
    ''' a mixed-print profile whose sub-profile uses the FineReader id, the reported name is the
    ''' mixed profile's own.
    ''' </summary>
    Public Shared Function UsesFineReaderOcr(ByVal oProject As ICscProject, ByRef profileName As String) As Boolean
        For iProfile As Integer = 0 To oProject.RecogProfiles.Count - 1
            If oProject.RecogProfiles.Item(iProfile).FeatureLicenseId = FeatureLicenseIdFineReaderOCR Then
                profileName = oProject.RecogProfiles.Item(iProfile).Name
                Return True
            End If

            If oProject.RecogProfiles.Item(iProfile).FeatureLicenseId = FeatureLicenseIdMixedPrintOCR Then
                Dim mpsProfile = CType(oProject.RecogProfiles.Item(iProfile), MpsPageRecogProfileMixed)

                Dim handWritenLicId As Integer = If(oProject.RecogProfiles.ItemExistsById(mpsProfile.HandPrintProfileID), oProject.RecogProfiles.ItemByID(mpsProfile.HandPrintProfileID).FeatureLicenseId, -1)
                Dim machineLicId As Integer = If(oProject.RecogProfiles.ItemExistsById(mpsProfile.MachinePrintProfileID), oProject.RecogProfiles.ItemByID(mpsProfile.MachinePrintProfileID).FeatureLicenseId, -1)
                If (handWritenLicId = FeatureLicenseIdFineReaderOCR) OrElse (machineLicId = FeatureLicenseIdFineReaderOCR) Then
                    profileName = oProject.RecogProfiles.Item(iProfile).Name
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    Public Shared Function UsesClarityOcr(cscProject As ICscProject, ByRef profileName As String) As Boolean
        Return UsesOcrFeatureId(FeatureLicenseIdClarityOCR, cscProject, profileName)
    End Function

    Public Shared Function UsesArabicOcr(cscProject As ICscProject, ByRef profileName As String) As Boolean
        Return UsesOcrFeatureId(FeatureLicenseIdArabicOCR, cscProject, profileName)
    End Function

    Public Shared Function UsesA2iaDocumentReaderOcr(cscProject As ICscProject, ByRef profileName As String) As Boolean
        Return UsesOcrFeatureId(FeatureLicenseIdA2IADocumentReader, cscProject, profileName)
    End Function

    ''' <summary>
    ''' Returns the first profile, in index order, whose own FeatureLicenseId equals featureId;
    ''' sub-profiles of mixed-print profiles are not inspected, and profileName is left untouched on
    ''' False.
    ''' </summary>
    Private Shared Function UsesOcrFeatureId(featureId As Integer, cscProject As ICscProject, ByRef profileName As String) As Boolean
        For profileIndex As Integer = 0 To cscProject.RecogProfiles.Count - 1
            If cscProject.RecogProfiles.Item(profileIndex).FeatureLicenseId = featureId Then
                profileName = cscProject.RecogProfiles.Item(profileIndex).Name
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Walks each base class tree depth-first and stops at the first class with an initialized
    ''' local validation form, whose name goes to className.
    ''' </summary>
    Public Shared Function UsesValidationForm(ByVal oProject As ICscProject, ByRef className As String) As Boolean
        Dim bUsed As Boolean = False

        Dim iClassCount As Integer = oProject.BaseClasses.Count
        For indexClass As Integer = 1 To iClassCount
            Dim oClass As CscClass = oProject.BaseClasses(indexClass)
            CheckRecursiveValForm(oProject, oClass, bUsed, className)
            If bUsed Then Return True
        Next

        Return bUsed
    End Function

    ''' <summary>
    ''' A class with its own form ends the search before its subclasses are visited, and the Exit
    ''' For stops sibling walks once any descendant has matched.
    ''' </summary>
    Private Shared Sub CheckRecursiveValForm(ByVal oProject As ICscProject, ByVal oClass As ICscClass,
         ByRef bUsed As Boolean, ByRef className As String)

        If HasLocalValidationForm(oProject, oClass) Then
            bUsed = True
            className = oClass.Name
            Exit Sub
        End If

        Dim iClassCount As Integer = oClass.SubClasses.Count
        For indexClass As Integer = 1 To iClassCount
            Dim oCurrentClass As CscClass = oClass.SubClasses(indexClass)
            CheckRecursiveValForm(oProject, oCurrentClass, bUsed, className)
            If bUsed Then Exit For
        Next
    End Sub

    ''' <summary>
    ''' Checks LocalValidationForm slots 0 to ValidationInstances - 1; with zero instances the loop
    ''' never runs and the result is False.
    ''' </summary>
    Private Shared Function HasLocalValidationForm(ByVal oProject As ICscProject, ByVal pClass As ICscClass) As Boolean
        Dim cFormIndex As Integer
        For cFormIndex = 0 To oProject.ValidationInstances - 1
            If pClass.LocalValidationForm(cFormIndex).Initialized Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Class rules take priority: the first class with any DocStructureRules sets className, and
    ''' the root folder's rules are checked only if no class had one, setting folderName to "root".
    ''' At most one name is written per call.
    ''' </summary>
    Public Shared Function UsesDocumentReviewRules(ByVal oProject As ICscProject, ByRef className As String, ByRef folderName As String) As Boolean
        Dim bUsed As Boolean = False

        For i As Integer = 0 To oProject.ClassCount - 1
            If oProject.ClassByIndex(i).DocStructureRules.Count > 0 Then
                bUsed = True
                className = oProject.ClassByIndex(i).Name
                Exit For
            End If
        Next

        If (Not bUsed) AndAlso oProject.RootFolder.FolderStructureRules.Count > 0 Then
            bUsed = True
            folderName = "root"
        End If

        Return bUsed
    End Function

    ''' <summary>
    ''' Classes whose HasFieldsToCorrect is False are skipped; a flagged class with no
    ''' ShowInCorrection field does not end the search.
    ''' </summary>
    Public Shared Function UsesCorrection(ByVal oProject As ICscProject, ByRef fieldName As String, ByRef className As String) As Boolean
        For i As Integer = 0 To oProject.ClassCount - 1
            Dim oClass As CscClass = oProject.ClassByIndex(i)
            If oClass.HasFieldsToCorrect Then
                For j As Integer = 0 To oClass.Fields.Count - 1
                    If oClass.Fields(j).ShowInCorrection Then
                        className = oClass.Name
                        fieldName = oClass.Fields(j).Name
                        Return True
                    End If
                Next
            End If
        Next

        Return False
    End Function

    Public Shared Function UsesVerification(ByVal oProject As ICscProject, ByRef fieldName As String, ByRef className As String) As Boolean
        For i As Integer = 0 To oProject.ClassCount - 1
            For j As Integer = 0 To oProject.ClassByIndex(i).Fields.Count - 1
                Dim oClass As CscClass = oProject.ClassByIndex(i)
                If oClass.Fields(j).VerificationMode <> CscFieldVerificationMode.cscFieldVerNone Then
                    className = oClass.Name
                    fieldName = oClass.Fields(j).Name
                    Return True
                End If
            Next
        Next

        Return False
    End Function

    ''' <summary>
    ''' Searches the RootClass tree first and the BaseClasses trees only when nothing was found
    ''' there.
    ''' </summary>
    Public Shared Function UsesLocatorByFeatureId(ByVal oProject As ICscProject, ByVal featureId As Integer, ByRef className As String) As Boolean
        Dim bUsed As Boolean
        FindLocatorRecursive(oProject.RootClass, featureId, bUsed, className)
        If Not bUsed Then
            Dim iClassCount As Integer = oProject.BaseClasses.Count
            For indexClass As Integer = 1 To iClassCount
                Dim oClass As CscClass = oProject.BaseClasses(indexClass)
                FindLocatorRecursive(oClass, featureId, bUsed, className)
                If bUsed Then Exit For
            Next
        End If
        Return bUsed
    End Function

    ''' <summary>
    ''' Does not stop at a match: every locator and subclass is still visited, so className ends as
    ''' the last matching class in the walk, and bUsed, once True, stays True. Example: root and its
    ''' subclass X both use the id, so className is X.
    ''' </summary>
    Private Shared Sub FindLocatorRecursive(ByVal oClass As ICscClass, ByVal featureId As Integer, ByRef bUsed As Boolean, ByRef className As String)
        For iLoc As Integer = 0 To oClass.Locators.Count - 1
            Dim oLoc As CscLocatorDef = oClass.Locators(iLoc)
            If (Not oLoc.LocatorMethod Is Nothing) AndAlso
                 (oLoc.LocatorMethod.GetFeatureLicenseID() = featureId) Then
                bUsed = True
                className = oClass.Name
            End If
        Next

        ' run recursively over all subclasses
        Dim iClassCount As Integer = oClass.SubClasses.Count
        For indexClass As Integer = 1 To iClassCount
            Dim oCurrentClass As CscClass = oClass.SubClasses(indexClass)
            FindLocatorRecursive(oCurrentClass, featureId, bUsed, className)
        Next
    End Sub
End Class
