' Shared public state and helper routines that drive Microsoft Word through COM interop.
' UpdateFieldsAndContents refreshes the active document's fields and tables of contents, pausing
' revision tracking around the refresh. It does this through DisableTrackRevisions and
' RestoreTrackRevisions, which pass the earlier tracking state through the module-level
' TrackRevisionsWasOn flag, so they must be called as a pair, disable first, on the same document.
' GetDocumentVariableValue reads one named document variable, and ConfigureViewSettings applies a
' fixed set of window and application options. InitializeLookupTable fills LookupTable from
' StringLookup and must run before anything reads that table.
Imports Selledor
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word

Namespace Global.DocumentTools
Module WordDocumentHelpers
#Region "Variables"
    Public IsSpellCheckEnabled As Boolean

    'Special case variables
    Public IsAutoSaveEnabled As Boolean
    Public RetryCount As Integer
    Public DefaultFontName As String, DefaultFooterText As String, DefaultHeaderText As String, OutputFolderPath As String
    Public IsPrintPreviewActive As Boolean
    Public IsDraftMode As Boolean
    Public IsProtected As Boolean
    Public PageLimit As Integer
    Public IsLoggingEnabled As Boolean
    Public LastErrorMessage As String, TemplateFilePath As String
    ''' <summary>
    ''' Declared with no As clause, so it is typed Object and member calls on it are late-bound.
    ''' </summary>
    Public SharedObject
    Public IsDocumentDirty As Boolean
    Public IsBackupCreated As Boolean
    Public IsReadOnlyMode As Boolean
    Public ReportTitle As String, ReportSubtitle As String, IsTableFormatted As Boolean
    ''' <summary>
    ''' Written by DisableTrackRevisions and read then cleared by RestoreTrackRevisions. It is one
    ''' flag for the whole module, so a second disable overwrites the first. For example, disabling
    ''' on document A (tracking on, flag True) and then on document B (tracking off, flag False)
    ''' leaves A with tracking off after a restore.
    ''' </summary>
    Public TrackRevisionsWasOn As Boolean
    Dim lastFilePath As String
    Dim lastFileName As String
    Dim lastStyleName As String
    Dim lastTemplateName As String
    Dim lastBookmarkName As String
    Dim isUpdating As Boolean
    Dim isLoaded As Boolean
    Dim currentSectionName As String
    Dim currentPaneTitle As String
    ''' <summary>
    ''' Set from a resource string when the module is first initialized, not at each call.
    ''' </summary>
    Dim collectionPaneName As String = Resources.ResourceStrings.pane_Collection_Default
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 64 by 2 by 2, or 256, strings.
    ''' InitializeLookupTable writes only slots whose third index is 0. Slots with third index 1
    ''' stay Nothing unless other code sets them.
    ''' </summary>
    Public LookupTable(63, 1, 1) As String
#End Region
#Region "Start Up Procedures"
    ''' <summary>
    ''' Works on whatever document is active in the given Word instance. The document is fetched
    ''' before tracking is touched, so if that fetch fails, the tracking state is left unchanged.
    ''' </summary>
    Public Sub UpdateFieldsAndContents(ByVal o As Word.Application)

        'code to help prevent Word from Nagging
        Dim doc As Word.Document = o.ActiveDocument
        ' Tracking is paused so the field and table-of-contents refreshes below are not recorded
        ' as tracked changes. It is restored even when an update fails; the error still reaches
        ' the caller.
        DisableTrackRevisions(doc)

        Try
            doc.Fields.Update()
            'Update Tables of Contents without tab leaders
            For Each myTOC As TableOfContents In doc.TablesOfContents
                ' Each table of contents is rebuilt first, and its tab leader is then set to
                ' spaces on the rebuilt table.
                myTOC.Update()
                myTOC.TabLeader = WdTabLeader.wdTabLeaderSpaces
            Next
        Finally
            RestoreTrackRevisions(doc)
        End Try

        ' Runs only after tracking has been restored. Because it sits outside the Try, it is
        ' skipped when a field or table-of-contents update throws.
        o.ScreenRefresh()

    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns Object, and since nothing is assigned the
    ''' result is Nothing. Callers use it only for its side effects on the document and on
    ''' TrackRevisionsWasOn. Errors are suppressed, so a failed read or write of TrackRevisions does
    ''' not stop the caller.
    ''' </summary>
    Function DisableTrackRevisions(ByRef o As Word.Document)

        On Error Resume Next
        ' Saves the state as it was before the change, so the later restore turns tracking back on
        ' only when it was on to begin with.
        If o.TrackRevisions = True Then
            TrackRevisionsWasOn = True
            o.TrackRevisions = False
        Else
            TrackRevisionsWasOn = False
        End If

    End Function

    ''' <summary>
    ''' Turns tracking back on only if the matching disable found it on. Errors are suppressed here
    ''' too, so a failed restore is silent.
    ''' </summary>
    Function RestoreTrackRevisions(ByRef o As Word.Document)

        On Error Resume Next
        If TrackRevisionsWasOn = True Then
            o.TrackRevisions = True
        End If
        ' Clearing the flag makes a second restore do nothing, and stops a stale True from a
        ' previous document turning tracking on in another one.
        TrackRevisionsWasOn = False

    End Function


    ''' <summary>
    ''' Scans the document's variables in order and returns the value of the first one whose name
    ''' equals the given name. It returns an empty string when none matches, so a missing variable
    ''' and an empty value look the same. The name comes first and the document second; neither
    ''' argument is changed, although both are passed ByRef.
    ''' </summary>
    Function GetDocumentVariableValue(ByRef o As String, ByRef s As Word.Document) As String

        GetDocumentVariableValue = ""
        For Each y As Variable In s.Variables
            ' Name matching follows the project's Option Compare setting, which is case-sensitive
            ' under the default Binary mode.
            If y.Name = o Then
                GetDocumentVariableValue = y.Value
                Exit For
            End If
        Next

    End Function


    ''' <summary>
    ''' Each setting is tried on its own under On Error Resume Next, so one that fails, such as when
    ''' the document has no active window, does not block the rest. The function still returns True
    ''' whatever happened.
    ''' </summary>
    Function ConfigureViewSettings(ByVal o As Word.Application, ByVal s As Word.Document) As Boolean

        On Error Resume Next

        'Display fields and hidden text and add formatting
        s.ActiveWindow.View.ShowAll = True
        'set the View back to Print View
        With s.ActiveWindow.View
            ' Print layout is set inside the same With block that turns on bookmarks, full
            ' formatting marks and field shading, so all of them apply to the document's active
            ' window view.
            .Type = WdViewType.wdPrintView
            .ShowBookmarks = True
            ' Field results, not field codes, are shown, and the always-on shading keeps those
            ' results visible as fields.
            .ShowFieldCodes = False
            .ShowAll = True
            .FieldShading = WdFieldShading.wdFieldShadingAlways
        End With
        'disable Track Changes
        s.TrackRevisions = False
        'Disable AutoCorrect Replace Text while typing
        o.AutoCorrect.ReplaceText = False
        'browse by page
        o.Browser.Target = WdBrowseTarget.wdBrowsePage
        'Show Table Gridlines
        s.ActiveWindow.View.TableGridlines = True

        ' Always reached, because errors above are resumed past, so True does not mean every
        ' setting took effect.
        ConfigureViewSettings = True

    End Function

#End Region

    ''' <summary>
    ''' Fills 64 rows, numbered 0 to 63, in column 0 and column 1 of the first plane of LookupTable.
    ''' Each value is looked up in StringLookup by a numeric id. Calling it again overwrites the
    ''' same slots with fresh lookups.
    ''' </summary>
    Public Sub InitializeLookupTable()
        LookupTable(0, 0, 0) = StringLookup.StringLookup.GetString(34590)
        LookupTable(0, 1, 0) = StringLookup.StringLookup.GetString(34612)
        LookupTable(1, 0, 0) = StringLookup.StringLookup.GetString(34638)
        LookupTable(1, 1, 0) = StringLookup.StringLookup.GetString(34648)
        LookupTable(2, 0, 0) = StringLookup.StringLookup.GetString(34674)
        LookupTable(2, 1, 0) = StringLookup.StringLookup.GetString(34694)
        LookupTable(3, 0, 0) = StringLookup.StringLookup.GetString(34752)
        LookupTable(3, 1, 0) = StringLookup.StringLookup.GetString(34774)
        LookupTable(4, 0, 0) = StringLookup.StringLookup.GetString(34812)
        LookupTable(4, 1, 0) = StringLookup.StringLookup.GetString(34842)
        LookupTable(5, 0, 0) = StringLookup.StringLookup.GetString(34884)
        LookupTable(5, 1, 0) = StringLookup.StringLookup.GetString(34896)
        LookupTable(6, 0, 0) = StringLookup.StringLookup.GetString(24754)
        LookupTable(6, 1, 0) = StringLookup.StringLookup.GetString(34942)
        LookupTable(7, 0, 0) = StringLookup.StringLookup.GetString(34986)
        LookupTable(7, 1, 0) = StringLookup.StringLookup.GetString(35008)
        LookupTable(8, 0, 0) = StringLookup.StringLookup.GetString(35038)
        LookupTable(8, 1, 0) = StringLookup.StringLookup.GetString(35060)
        LookupTable(9, 0, 0) = StringLookup.StringLookup.GetString(35090)
        LookupTable(9, 1, 0) = StringLookup.StringLookup.GetString(35112)
        LookupTable(10, 0, 0) = StringLookup.StringLookup.GetString(35150)
        LookupTable(10, 1, 0) = StringLookup.StringLookup.GetString(35178)
        LookupTable(11, 0, 0) = StringLookup.StringLookup.GetString(35222)
        LookupTable(11, 1, 0) = StringLookup.StringLookup.GetString(35236)
        LookupTable(12, 0, 0) = StringLookup.StringLookup.GetString(35266)
        LookupTable(12, 1, 0) = StringLookup.StringLookup.GetString(35276)
        LookupTable(13, 0, 0) = StringLookup.StringLookup.GetString(35318)
        LookupTable(13, 1, 0) = StringLookup.StringLookup.GetString(35338)
        LookupTable(14, 0, 0) = StringLookup.StringLookup.GetString(35374)
        LookupTable(14, 1, 0) = StringLookup.StringLookup.GetString(35388)
        LookupTable(15, 0, 0) = StringLookup.StringLookup.GetString(35416)
        LookupTable(15, 1, 0) = StringLookup.StringLookup.GetString(35436)
        LookupTable(16, 0, 0) = StringLookup.StringLookup.GetString(35460)
        LookupTable(16, 1, 0) = StringLookup.StringLookup.GetString(35472)
        LookupTable(17, 0, 0) = StringLookup.StringLookup.GetString(35508)
        LookupTable(17, 1, 0) = StringLookup.StringLookup.GetString(35520)
        LookupTable(18, 0, 0) = StringLookup.StringLookup.GetString(35556)
        LookupTable(18, 1, 0) = StringLookup.StringLookup.GetString(35578)
        LookupTable(19, 0, 0) = StringLookup.StringLookup.GetString(35616)
        LookupTable(19, 1, 0) = StringLookup.StringLookup.GetString(35638)
        LookupTable(20, 0, 0) = StringLookup.StringLookup.GetString(35676)
        LookupTable(20, 1, 0) = StringLookup.StringLookup.GetString(35688)
        LookupTable(21, 0, 0) = StringLookup.StringLookup.GetString(35728)
        LookupTable(21, 1, 0) = StringLookup.StringLookup.GetString(35756)
        LookupTable(22, 0, 0) = StringLookup.StringLookup.GetString(35800)
        LookupTable(22, 1, 0) = StringLookup.StringLookup.GetString(35824)
        LookupTable(23, 0, 0) = StringLookup.StringLookup.GetString(35864)
        LookupTable(23, 1, 0) = StringLookup.StringLookup.GetString(35888)
        LookupTable(24, 0, 0) = StringLookup.StringLookup.GetString(35928)
        LookupTable(24, 1, 0) = StringLookup.StringLookup.GetString(35950)
        LookupTable(25, 0, 0) = StringLookup.StringLookup.GetString(35988)
        LookupTable(25, 1, 0) = StringLookup.StringLookup.GetString(36020)
        LookupTable(26, 0, 0) = StringLookup.StringLookup.GetString(36052)
        LookupTable(26, 1, 0) = StringLookup.StringLookup.GetString(36078)
        LookupTable(27, 0, 0) = StringLookup.StringLookup.GetString(36120)
        LookupTable(27, 1, 0) = StringLookup.StringLookup.GetString(36134)
        LookupTable(28, 0, 0) = StringLookup.StringLookup.GetString(36164)
        LookupTable(28, 1, 0) = StringLookup.StringLookup.GetString(36186)
        LookupTable(29, 0, 0) = StringLookup.StringLookup.GetString(36224)
        LookupTable(29, 1, 0) = StringLookup.StringLookup.GetString(36244)
        LookupTable(30, 0, 0) = StringLookup.StringLookup.GetString(36286)
        LookupTable(30, 1, 0) = StringLookup.StringLookup.GetString(36304)
        LookupTable(31, 0, 0) = StringLookup.StringLookup.GetString(36224)
        LookupTable(31, 1, 0) = StringLookup.StringLookup.GetString(36340)
        LookupTable(32, 0, 0) = StringLookup.StringLookup.GetString(36388)
        LookupTable(32, 1, 0) = StringLookup.StringLookup.GetString(36412)
        LookupTable(33, 0, 0) = StringLookup.StringLookup.GetString(36442)
        LookupTable(33, 1, 0) = StringLookup.StringLookup.GetString(36460)
        LookupTable(34, 0, 0) = StringLookup.StringLookup.GetString(36494)
        ' Rows 34 and 35 have no column 1 text and hold an empty string there rather than Nothing,
        ' so string comparisons on these slots behave like other empty entries.
        LookupTable(34, 1, 0) = ""
        LookupTable(35, 0, 0) = StringLookup.StringLookup.GetString(36520)
        LookupTable(35, 1, 0) = ""
        LookupTable(36, 0, 0) = StringLookup.StringLookup.GetString(36548)
        LookupTable(36, 1, 0) = StringLookup.StringLookup.GetString(36576)
        LookupTable(37, 0, 0) = StringLookup.StringLookup.GetString(36600)
        LookupTable(37, 1, 0) = StringLookup.StringLookup.GetString(36628)
        LookupTable(38, 0, 0) = StringLookup.StringLookup.GetString(36652)
        LookupTable(38, 1, 0) = StringLookup.StringLookup.GetString(36680)
        LookupTable(39, 0, 0) = StringLookup.StringLookup.GetString(36704)
        LookupTable(39, 1, 0) = StringLookup.StringLookup.GetString(36732)
        LookupTable(40, 0, 0) = StringLookup.StringLookup.GetString(36756)
        LookupTable(40, 1, 0) = StringLookup.StringLookup.GetString(36784)
        LookupTable(41, 0, 0) = StringLookup.StringLookup.GetString(36808)
        LookupTable(41, 1, 0) = StringLookup.StringLookup.GetString(36836)
        LookupTable(42, 0, 0) = StringLookup.StringLookup.GetString(36860)
        LookupTable(42, 1, 0) = StringLookup.StringLookup.GetString(36888)
        LookupTable(43, 0, 0) = StringLookup.StringLookup.GetString(36912)
        LookupTable(43, 1, 0) = StringLookup.StringLookup.GetString(36940)
        LookupTable(44, 0, 0) = StringLookup.StringLookup.GetString(36964)
        LookupTable(44, 1, 0) = StringLookup.StringLookup.GetString(36992)
        LookupTable(45, 0, 0) = StringLookup.StringLookup.GetString(37016)
        LookupTable(45, 1, 0) = StringLookup.StringLookup.GetString(37046)
        LookupTable(46, 0, 0) = StringLookup.StringLookup.GetString(37072)
        LookupTable(46, 1, 0) = StringLookup.StringLookup.GetString(37102)
        LookupTable(47, 0, 0) = StringLookup.StringLookup.GetString(37128)
        LookupTable(47, 1, 0) = StringLookup.StringLookup.GetString(37158)
        LookupTable(48, 0, 0) = StringLookup.StringLookup.GetString(37184)
        LookupTable(48, 1, 0) = StringLookup.StringLookup.GetString(37214)
        LookupTable(49, 0, 0) = StringLookup.StringLookup.GetString(37240)
        LookupTable(49, 1, 0) = StringLookup.StringLookup.GetString(37270)
        LookupTable(50, 0, 0) = StringLookup.StringLookup.GetString(37296)
        LookupTable(50, 1, 0) = StringLookup.StringLookup.GetString(37326)
        LookupTable(51, 0, 0) = StringLookup.StringLookup.GetString(37352)
        LookupTable(51, 1, 0) = StringLookup.StringLookup.GetString(37374)
        LookupTable(52, 0, 0) = StringLookup.StringLookup.GetString(24794)
        LookupTable(52, 1, 0) = StringLookup.StringLookup.GetString(37412)
        ' From row 53 up to row 63, column 0 is set to an empty string and only column 1 gets a
        ' looked-up value.
        LookupTable(53, 0, 0) = ""
        LookupTable(53, 1, 0) = StringLookup.StringLookup.GetString(37444)
        LookupTable(54, 0, 0) = ""
        LookupTable(54, 1, 0) = StringLookup.StringLookup.GetString(37476)
        LookupTable(55, 0, 0) = ""
        LookupTable(55, 1, 0) = StringLookup.StringLookup.GetString(37508)
        LookupTable(56, 0, 0) = ""
        LookupTable(56, 1, 0) = StringLookup.StringLookup.GetString(37540)
        LookupTable(57, 0, 0) = ""
        LookupTable(57, 1, 0) = StringLookup.StringLookup.GetString(37580)
        LookupTable(58, 0, 0) = ""
        LookupTable(58, 1, 0) = StringLookup.StringLookup.GetString(37620)
        LookupTable(59, 0, 0) = ""
        LookupTable(59, 1, 0) = StringLookup.StringLookup.GetString(37660)
        LookupTable(60, 0, 0) = ""
        LookupTable(60, 1, 0) = StringLookup.StringLookup.GetString(37694)
        LookupTable(61, 0, 0) = ""
        LookupTable(61, 1, 0) = StringLookup.StringLookup.GetString(37722)
        LookupTable(62, 0, 0) = ""
        LookupTable(62, 1, 0) = StringLookup.StringLookup.GetString(37756)
        LookupTable(63, 0, 0) = ""
        ' Row 63 is the array's upper bound, so every row index in the first dimension is written
        ' in column 0 and column 1.
        LookupTable(63, 1, 0) = StringLookup.StringLookup.GetString(37794)
    End Sub
End Module
End Namespace
