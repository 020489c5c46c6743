' Holds state and helpers shared across the add-in's Word and PowerPoint code: public fields that
' other code reads and writes, slide tag names, and routines for a Word document. UpdateAllFields
' wraps its refresh of fields and tables of contents in TrkChgOff and TrkChgReset. Those two pass
' the earlier track-changes setting from one to the other through the module-level trkchgSet flag.
' SetLGPEnvironment applies fixed view and editing settings, getDocVar reads a document variable
' by name, and LoadImageArray fills the table that pairs block names with icon names.
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Interop

Module Common

    Dim wrkDir As String
    Public strArray
    Public userCancel As Boolean
    Public btnOKClicked As Boolean
    Dim zPath As String
    Dim scaleSize As String
    Dim Qlevel As String
    Dim formType As String
    Private defaultName As String = Resources.ResourceStrings.pane_Collection_Default
    Dim bReplace As Boolean
    Dim bSelective As Boolean
    Dim docLayout As String
    Dim docBlock As String
    Public iLayout As Integer
    ''' <summary>
    ''' Bounds are 0 to 63, 0 to 1 and 0 to 1. LoadImageArray fills only the slice whose last index
    ''' is 0, with a block name at (i, 0, 0) and an icon name at (i, 1, 0). Nothing in this module
    ''' writes the slice whose last index is 1.
    ''' </summary>
    Public imageArray(63, 1, 1) As String
    Public CurrentDOC As String
    Public CurrentPPT As String
    Public CurTopic As String
    Public CurSubTopic As String
    Public Landscape As Boolean
    Public bFrame As Boolean
    Public SelectiveReplace As Boolean
    Public QualityLevel As Integer
    Public SameSubTopic As Boolean
    Public sCoverPageTitle As String
    Public sCoverPageSubtitle As String
    Public PCdoc As Boolean
    Public MACdoc As Boolean
    Public skipMsg As Boolean
    Public slideLocation As String
    Public noteLocation As String
    Public FirstAddOfSlides As Boolean
    ''' <summary>
    ''' TrkChgOff sets this to whether tracking was on, and TrkChgReset reads and clears it. Because
    ''' it is one flag for the whole module, it holds only one saved setting at a time: a second
    ''' TrkChgOff before the matching reset overwrites it.
    ''' </summary>
    Public trkchgSet As Boolean
    ''' <summary>Slide tags: topic markers (read by the document build), and slides marked for one run.</summary>
    Public Const cTagTopicExists As String = "TopicsExist"
    Public Const cTagTopicExistsYES As String = "Yes"
    Public Const cTagTopicExistsNo As String = "No"
    Public Const cTagPPTTopic As String = "Topic"
    Public Const cTagPPTSubTopic As String = "Sub Topic"
    Public Const cTagDoNotExtract As String = "Skip"
    Public Const globalKey As String = "EXTRACT"
    Public Const globalValue As String = "YES"
    Public Const cmtextTag As String = "LANGUAGE"
    Public Const cmTagYes As String = "YES"
    ''' <summary>
    ''' Works on the active document, not on one passed in. Document fields are updated first, then
    ''' each table of contents is rebuilt and given a space tab leader. If an update throws, the
    ''' Finally block still restores tracking, but the screen refresh at the end is skipped and the
    ''' exception reaches the caller.
    ''' </summary>
    Public Sub UpdateAllFields(ByVal wApp As Microsoft.Office.Interop.Word.Application)
        Dim doc As Microsoft.Office.Interop.Word.Document = wApp.ActiveDocument
        ' Called before the Try, so the saved setting is already in place whenever the Finally
        ' block runs.
        TrkChgOff(doc)
        Try
            doc.Fields.Update()

            For Each toc As Microsoft.Office.Interop.Word.TableOfContents In doc.TablesOfContents
                toc.Update()
                toc.TabLeader = Microsoft.Office.Interop.Word.WdTabLeader.wdTabLeaderSpaces
            Next
        Finally
            ' Tracking is restored only after every update has run, so none of them is tracked,
            ' and also when an update fails.
            TrkChgReset(doc)
        End Try
        wApp.ScreenRefresh()
    End Sub
    ''' <summary>
    ''' Turns revision tracking off and records in trkchgSet whether it was on, so TrkChgReset can
    ''' put it back. On Error Resume Next suppresses any error here.
    ''' </summary>
    Public Function TrkChgOff(ByRef doc As Microsoft.Office.Interop.Word.Document)
        On Error Resume Next

        If doc.TrackRevisions = True Then
            trkchgSet = True
            doc.TrackRevisions = False
        Else
            trkchgSet = False
        End If
    End Function

    ''' <summary>
    ''' Turns tracking back on only if the matching TrkChgOff found it on, then clears the flag. A
    ''' second reset, or a reset with no TrkChgOff before it, leaves tracking as it is. The flag
    ''' does not record which document it came from, so the reset must follow TrkChgOff for the same
    ''' document.
    ''' </summary>
    Public Function TrkChgReset(ByRef doc As Microsoft.Office.Interop.Word.Document)
        On Error Resume Next

        If trkchgSet = True Then
            doc.TrackRevisions = True
        End If
        trkchgSet = False
    End Function
    ''' <summary>
    ''' Scans the document's variables in order and returns the value of the first one whose name
    ''' equals vName. When nothing matches it returns an empty string, so a missing variable and one
    ''' holding an empty value look the same to the caller.
    ''' </summary>
    Public Function getDocVar(ByRef vName As String, ByRef doc As Microsoft.Office.Interop.Word.Document) As String

        getDocVar = ""
        Dim v As Microsoft.Office.Interop.Word.Variable
        For Each v In doc.Variables
            If v.Name = vName Then
                getDocVar = v.Value
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Applies fixed settings to the document's active window: print layout, all formatting marks,
    ''' bookmarks, field results with shading always on, and table gridlines; the browse buttons
    ''' step by page. On Error Resume Next lets any setting fail without stopping the rest. The
    ''' function returns True either way, so its result says nothing about success.
    ''' </summary>
    Public Function SetLGPEnvironment(ByVal wApp As Microsoft.Office.Interop.Word.Application, ByVal doc As Microsoft.Office.Interop.Word.Document) As Boolean
        On Error Resume Next

        With doc.ActiveWindow.View
            .ShowAll = True     'Show whitespace by default
            .Type = Microsoft.Office.Interop.Word.WdViewType.wdPrintView
            .ShowBookmarks = True
            .ShowFieldCodes = False
            .ShowAll = True
            .FieldShading = Microsoft.Office.Interop.Word.WdFieldShading.wdFieldShadingAlways
        End With

        ' Sets tracking off directly rather than through TrkChgOff, so trkchgSet is not touched
        ' and a later TrkChgReset will not turn tracking back on.
        doc.TrackRevisions = False
        ' This is an application setting, so it applies to every open document, not only to doc.
        wApp.AutoCorrect.ReplaceText = True
        wApp.Browser.Target = Microsoft.Office.Interop.Word.WdBrowseTarget.wdBrowsePage
        doc.ActiveWindow.View.TableGridlines = True

        Return True
    End Function

    ''' <summary>
    ''' Fills rows 0 to 63 of the first slice of imageArray: each row pairs a block name at (i, 0,
    ''' 0) with an icon name at (i, 1, 0). Rows 34 and 35 have no icon name, and rows 53 to 63 have
    ''' an icon but no block name. Calling it again writes the same values.
    ''' </summary>
    Public Sub LoadImageArray()
        imageArray(0, 0, 0) = "ShowSlide"
        imageArray(0, 1, 0) = "zLGPIconLCD"
        imageArray(1, 0, 0) = "Say"
        imageArray(1, 1, 0) = "zLGPIconSay"
        imageArray(2, 0, 0) = "Workbook"
        imageArray(2, 1, 0) = "zLGPIconParticipantWorkbook"
        imageArray(3, 0, 0) = "KeyPoints"
        imageArray(3, 1, 0) = "zLGPIconKeyPoints"
        imageArray(4, 0, 0) = "ImportantNote"
        imageArray(4, 1, 0) = "zLGPIconTrainerNote"
        imageArray(5, 0, 0) = "Team"
        imageArray(5, 1, 0) = "zLGPIconGroupActivity"
        imageArray(6, 0, 0) = "Pictures"
        imageArray(6, 1, 0) = "zLGPIconPictureImage"
        imageArray(7, 0, 0) = "PlayAudio"
        imageArray(7, 1, 0) = "zLGPIconAudio"
        imageArray(8, 0, 0) = "PlayVideo"
        imageArray(8, 1, 0) = "zLGPIconVideo"
        imageArray(9, 0, 0) = "FlipChart"
        imageArray(9, 1, 0) = "zLGPIconFlipchart"
        imageArray(10, 0, 0) = "ProcessSteps"
        imageArray(10, 1, 0) = "zLGPIconProcessSteps"
        imageArray(11, 0, 0) = "Check"
        imageArray(11, 1, 0) = "zLGPIconCheck"
        imageArray(12, 0, 0) = "Lab"
        imageArray(12, 1, 0) = "zLGPIconLabExercise"
        imageArray(13, 0, 0) = "Computer"
        imageArray(13, 1, 0) = "zLGPIconComputer"
        imageArray(14, 0, 0) = "Tools"
        imageArray(14, 1, 0) = "zLGPIconTool"
        imageArray(15, 0, 0) = "Question"
        imageArray(15, 1, 0) = "zLGPIconQA"
        imageArray(16, 0, 0) = "Game"
        imageArray(16, 1, 0) = "zLGPIconInstGame"
        imageArray(17, 0, 0) = "Mask"
        imageArray(17, 1, 0) = "zLGPIconRolePlay"
        imageArray(18, 0, 0) = "Highlight"
        imageArray(18, 1, 0) = "zLGPIconHighlight"
        imageArray(19, 0, 0) = "Objective"
        imageArray(19, 1, 0) = "zLGPIconObjective"
        imageArray(20, 0, 0) = "Time"
        imageArray(20, 1, 0) = "zLGPIconLessonTime"
        imageArray(21, 0, 0) = "SpeakerNotes"
        imageArray(21, 1, 0) = "zLGPIconSpeakerNotes"
        imageArray(22, 0, 0) = "Transition"
        imageArray(22, 1, 0) = "zLGPIconTransition"
        imageArray(23, 0, 0) = "Assessment"
        imageArray(23, 1, 0) = "zLGPIconAssessment"
        imageArray(24, 0, 0) = "TrueFalse"
        imageArray(24, 1, 0) = "zLGPIconTrueFalse"
        imageArray(25, 0, 0) = "FillintheBlank"
        imageArray(25, 1, 0) = "zLGPIconFillIn"
        imageArray(26, 0, 0) = "MultiChoice"
        imageArray(26, 1, 0) = "zLGPIconMultiChoice"
        imageArray(27, 0, 0) = "Match"
        imageArray(27, 1, 0) = "zLGPIconMatch"
        imageArray(28, 0, 0) = "CaseStudy"
        imageArray(28, 1, 0) = "zLGPIconCaseStudy"
        imageArray(29, 0, 0) = "CaseText"
        imageArray(29, 1, 0) = "zLGPIconExtractCase"
        imageArray(30, 0, 0) = "Handout"
        imageArray(30, 1, 0) = "zLGPIconHandouts"
        imageArray(31, 0, 0) = "CaseText"
        imageArray(31, 1, 0) = "zLGPIconExtractHandout"
        imageArray(32, 0, 0) = "EmptyBlock"
        imageArray(32, 1, 0) = "zLGPIconEmpty"
        imageArray(33, 0, 0) = "Capture"
        imageArray(33, 1, 0) = "zLGPIconCapture"
        imageArray(34, 0, 0) = "CapturePage"
        imageArray(34, 1, 0) = ""
        imageArray(35, 0, 0) = "CaptureLines"
        imageArray(35, 1, 0) = ""
        imageArray(36, 0, 0) = "CustomBlock1"
        imageArray(36, 1, 0) = "zLGPIconC1"
        imageArray(37, 0, 0) = "CustomBlock2"
        imageArray(37, 1, 0) = "zLGPIconC2"
        imageArray(38, 0, 0) = "CustomBlock3"
        imageArray(38, 1, 0) = "zLGPIconC3"
        imageArray(39, 0, 0) = "CustomBlock4"
        imageArray(39, 1, 0) = "zLGPIconC4"
        imageArray(40, 0, 0) = "CustomBlock5"
        imageArray(40, 1, 0) = "zLGPIconC5"
        imageArray(41, 0, 0) = "CustomBlock6"
        imageArray(41, 1, 0) = "zLGPIconC6"
        imageArray(42, 0, 0) = "CustomBlock7"
        imageArray(42, 1, 0) = "zLGPIconC7"
        imageArray(43, 0, 0) = "CustomBlock8"
        imageArray(43, 1, 0) = "zLGPIconC8"
        imageArray(44, 0, 0) = "CustomBlock9"
        imageArray(44, 1, 0) = "zLGPIconC9"
        imageArray(45, 0, 0) = "CustomBlock10"
        imageArray(45, 1, 0) = "zLGPIconC10"
        imageArray(46, 0, 0) = "CustomBlock11"
        imageArray(46, 1, 0) = "zLGPIconC11"
        imageArray(47, 0, 0) = "CustomBlock12"
        imageArray(47, 1, 0) = "zLGPIconC12"
        imageArray(48, 0, 0) = "CustomBlock13"
        imageArray(48, 1, 0) = "zLGPIconC13"
        imageArray(49, 0, 0) = "CustomBlock14"
        imageArray(49, 1, 0) = "zLGPIconC14"
        imageArray(50, 0, 0) = "CustomBlock15"
        imageArray(50, 1, 0) = "zLGPIconC15"
        imageArray(51, 0, 0) = "PicHolder"
        imageArray(51, 1, 0) = "zLGPIconPicHolder"
        imageArray(52, 0, 0) = "Tables"
        imageArray(52, 1, 0) = "zLGPIconTables"
        imageArray(53, 0, 0) = ""
        imageArray(53, 1, 0) = "zLGP2ColumnTbl"
        imageArray(54, 0, 0) = ""
        imageArray(54, 1, 0) = "zLGP3ColumnTbl"
        imageArray(55, 0, 0) = ""
        imageArray(55, 1, 0) = "zLGP4ColumnTbl"
        imageArray(56, 0, 0) = ""
        imageArray(56, 1, 0) = "zLGPIcon2ColumnTbl"
        imageArray(57, 0, 0) = ""
        imageArray(57, 1, 0) = "zLGPIcon3ColumnTbl"
        imageArray(58, 0, 0) = ""
        imageArray(58, 1, 0) = "zLGPIcon4ColumnTbl"
        imageArray(59, 0, 0) = ""
        imageArray(59, 1, 0) = "zLGPIconPurpose"
        imageArray(60, 0, 0) = ""
        imageArray(60, 1, 0) = "zLGPIconTime"
        imageArray(61, 0, 0) = ""
        imageArray(61, 1, 0) = "zLGPIconProcess"
        imageArray(62, 0, 0) = ""
        imageArray(62, 1, 0) = "zLGPIconMaterials"
        imageArray(63, 0, 0) = ""
        imageArray(63, 1, 0) = "zLGPIconDemo"

    End Sub


End Module
