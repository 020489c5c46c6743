' Helpers shared by an Office add-in that works on the host PowerPoint presentation and on Word
' documents. On the PowerPoint side, it numbers slides within tagged groups, records link paths as
' numbered tags on the first slide, and tests slides for two marker tags. On the Word side, it
' copies page borders, pulls text between marker strings into another range, adds or deletes
' header text-effect watermarks, unhides text in a fixed set of styles, and manages screen
' updating and the browse target. Most routines read the module-level `_wordApp`, `_workDocument`
' or `_powerPointApp`, so those must be set before the routines run. Many routines use On Error
' Resume Next, so COM errors there are passed over instead of reaching the caller.
Imports Selledor
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word

Namespace Global.OfficeAutomation
Module OfficeDocumentHelper

    Public ReviewTagPrefix As String
    Public DocumentStatusText As String
    Public IsTrackingEnabled As Boolean
    Public LastSlideNote As String
    Public AuxiliaryText As String
    Public TargetFileName As String
    Public HasUnsavedChanges As Boolean
    Public IsWatermarkApplied As Boolean
    Public IsPrintMode As Boolean
    Public IsSectionBordered As Boolean
    Public ShowHiddenText As Boolean
    Public IsRevisionPending As Boolean
    Public IsReadOnlyMode As Boolean
    Public SlideCounter As Integer = 0
    Public LastErrorMessage As String = Nothing
    Public CurrentSelectionText As String = Nothing
    Public IsAutoNumbering As Boolean
    Public IsExportReady As Boolean
    Public IsFormattingLocked As Boolean
    Public IsProcessing As Boolean
    Public HeaderWatermarkText As String
    Public FooterText As String
    Public ProductEditionName As String
    Public RevisionStampText As String
    Public OutputFolderPath As String

    ''' <summary>
    ''' Read from the add-in's application object when the module is first used, so the add-in must
    ''' already be loaded by then; `NumberSlides` and `HasAuxiliaryTags` take their presentation as
    ''' an argument, whereas `RegisterLocalLink` reaches the presentation through this field.
    ''' </summary>
    Private _powerPointApp As PowerPoint.Application = Globals.ThisAddin.Application

    Private _isInitialized As Boolean
    Private _isUpdating As Boolean
    Private _isCopying As Boolean
    Private _isCancelled As Boolean

    Private _isLinkMode As Boolean
    Private _sourceFileName As String

    Private _sourceFolder As String
    Private _targetFolder As String
    Private _tempFileName As String
    Private _tempFolder As String
    Private _documentName As String
    Private _slideTitle As String
    ''' <summary>
    ''' The Word instance that `CopyPageBorders`, `CloseAndDeleteDocument`, `RemoveMarkedText`,
    ''' `HideSpecial` and `UnhideSpecial` act on; it must be assigned before any of them runs.
    ''' </summary>
    Private _wordApp As Word.Application
    Private _slideTag As String
    Private _linkTag As String
    Private _linkFileName As String
    Private _styleName As String
    Private _statusText As String


    ''' <summary>
    ''' The document whose whole range `ExtractMarkedText` searches again after each extraction, so
    ''' it must be the document that holds the search range.
    ''' </summary>
    Private _workDocument As Word.Document
    Private _slideIndex As Integer
    Private _shapeIndex As Integer
    Private _pageCount As Integer
    Private _sectionCount As Integer

    Private _sourceObject As Object
    Private _targetObject As Object

    Private _startMarker As String
    Private _endMarker As String
    Private _linkCaption As String = Nothing
    ''' <summary>
    ''' The path that `RegisterLocalLink` records on the first slide; when it equals
    ''' `cZeroLengthString`, nothing is recorded.
    ''' </summary>
    Private _localLinkPath As String = Nothing
    Private _linkAddress As String = Nothing

    Private _isLinkRegistered As Boolean = False
    Private _copyFileName As String
    Private _copyFolder As String
    Private _copyTitle As String = Nothing
    Private _defaultText As String = StringLookup.StringLookup.r9YuRwb18v(41418)
    Private _sourcePath As String
    Private _targetPath As String
    Private _copyCount As Integer
    Private _pendingText As String = Nothing

    Private _headerText As String
    Private _subHeaderText As String
    Private _noteText As String
    Private _captionText As String
    Private _referenceText As String

    Private _sourceDocument As Word.Document
    Private _sourceRange As Word.Range
    ''' <summary>
    ''' Holds one browse target at a time: each `SaveBrowseTarget` call overwrites it, and
    ''' `RestoreBrowseTarget` puts back the most recent value.
    ''' </summary>
    Public _savedBrowseTarget As Long
    ''' <summary>
    ''' Declared with upper bound 15, so it has 16 elements, indexed 0 through 15.
    ''' </summary>
    Public _slideTagBuffer(15) As String

    Public _documentTitle As String
    Public _outputFileName As String
    Public _templatePath As String
    Public _userMessageText As String
    Public _retryLimit As Integer
    Public _isReplaceEnabled As Boolean
    Public _searchText As String
    Public _replaceText As String
    Public _wordStyleName As String
    Public _isFindForward As Boolean
    Public _isWrapStop As Boolean
    Public _isSilentMode As Boolean
    Public _isShowingMessage As Boolean
    Public _isNotified As Boolean
    Public _lastComObject As Object
    Public _hasSelectionCells As Boolean
    Public _isInlineShapeHidden As Boolean
    Public _isTableSelected As Boolean
    Public _isTextEffectApplied As Boolean = False
    ''' <summary>
    ''' Set by `TryGetRunningObject` only when it finds a running instance; a failed lookup leaves
    ''' the previous value in place.
    ''' </summary>
    Public _activeApplicationObject As Object
    Public _isWatermarkRemoved As Boolean = False

    ''' <summary>
    ''' Runs Convert with errors ignored; because no value is ever assigned to the function, it
    ''' returns the Boolean default False in every case.
    ''' </summary>
    Private Function ConvertDocument(ByRef document As Word.Document) As Boolean
        On Error Resume Next
        document.Convert()
    End Function

    ''' <summary>
    ''' Numbers slides within repeating groups and writes each number into a tag on its slide. The
    ''' group size comes from the group tag's fourth character. For example, if that character is 3,
    ''' the slides of one group get 1, 2, 3, 1, 2, 3. A slide whose group tag differs from the
    ''' previous slide's starts again at 1, and so does a slide carrying either of the two restart
    ''' tags.
    ''' </summary>
    Private Sub NumberSlides(ByRef presentation As PowerPoint.Presentation)

        On Error Resume Next

        Dim slideNumber As Integer
        Dim slideIndex As Integer
        Dim groupSize As Integer

        Dim slideTag As String = Nothing
        Dim previousTag As String = Nothing

        For slideIndex = 1 To presentation.Slides.Count

            slideTag = presentation.Slides(slideIndex).Tags(StringLookup.StringLookup.r9YuRwb18v(23290))

            ' Slides whose tag here equals the looked-up value are skipped entirely; they neither
            ' get a number nor update `previousTag`.
            If presentation.Slides(slideIndex).Tags(StringLookup.StringLookup.r9YuRwb18v(22438)) <> StringLookup.StringLookup.r9YuRwb18v(30934) Then

                If slideTag <> previousTag Then
                    slideNumber = 0
                End If

                ' Drops the first three characters; the next character must be a digit, because it
                ' is read as the group size.
                slideTag = Right(slideTag, Len(slideTag) - 3)
                groupSize = CInt(Left(slideTag, 1))

                If slideNumber = 0 Then
                    slideNumber = 1
                End If
                If presentation.Slides(slideIndex).Tags(StringLookup.StringLookup.r9YuRwb18v(22402)) <> Resources.ResourceStrings.cEmptyDblQuote Then
                    slideNumber = 1
                End If
                If presentation.Slides(slideIndex).Tags(StringLookup.StringLookup.r9YuRwb18v(22416)) <> Resources.ResourceStrings.cEmptyDblQuote Then
                    slideNumber = 1
                End If

                presentation.Slides(slideIndex).Tags.Add(StringLookup.StringLookup.r9YuRwb18v(42640), CStr(slideNumber))

                ' After the group's last number, the counter goes to 0, and the next slide turns
                ' that into 1, which starts a new cycle.
                slideNumber = slideNumber + 1

                If slideNumber > groupSize Then
                    slideNumber = 0
                End If

                ' Reads the tag again instead of using `slideTag`, because `slideTag` was
                ' shortened above and would never match the next slide's full tag.
                previousTag = presentation.Slides(slideIndex).Tags(StringLookup.StringLookup.r9YuRwb18v(23290))

            End If

        Next

    End Sub

    ''' <summary>
    ''' Captures the full path before closing, because the document object can't be queried once it
    ''' is closed. The document is closed without saving and the file is then deleted from disk.
    ''' Because both arguments are ByRef, the caller's references are cleared. Screen updating on
    ''' `_wordApp` is turned back on at the end.
    ''' </summary>
    Public Sub CloseAndDeleteDocument(ByRef doc As Word.Document, ByRef rng As Word.Range)
        Dim fullPath As String = doc.FullName

        CType(doc, Word._Document).Close(SaveChanges:=WdSaveOptions.wdDoNotSaveChanges)
        doc = Nothing
        rng = Nothing
        File.Delete(fullPath)
        EnableScreenUpdates(_wordApp)

    End Sub

    ''' <summary>
    ''' Copies each page-border side that is drawn in the source's first section onto section
    ''' `sectionIndex` of the target. Sides with no line in the source are left as they are in the
    ''' target. Every border is then placed 24 points from the page edge. In section 1 the borders
    ''' show on its first page only; in later sections they show on every page. Errors are shown to
    ''' the user in a message box and not passed on.
    ''' </summary>
    Private Sub CopyPageBorders(source As Word.Document, target As Word.Document, sectionIndex As Integer)

        'Set page borders.

        Try

            Dim targetSection As Word.Section = target.Sections(sectionIndex)
            Dim leftBorder As Word.Border = targetSection.Borders(Word.WdBorderType.wdBorderLeft)

            If source.Sections(1).Borders(Word.WdBorderType.wdBorderLeft).LineStyle <> Word.WdLineStyle.wdLineStyleNone Then
                leftBorder.LineStyle = source.Sections(1).Borders(Word.WdBorderType.wdBorderLeft).LineStyle
                leftBorder.LineWidth = source.Sections(1).Borders(Word.WdBorderType.wdBorderLeft).LineWidth
                leftBorder.Color = source.Sections(1).Borders(Word.WdBorderType.wdBorderLeft).Color
            End If

            leftBorder = Nothing

            Dim rightBorder As Word.Border = targetSection.Borders(Word.WdBorderType.wdBorderRight)

            If source.Sections(1).Borders(Word.WdBorderType.wdBorderRight).LineStyle <> Word.WdLineStyle.wdLineStyleNone Then
                rightBorder.LineStyle = source.Sections(1).Borders(Word.WdBorderType.wdBorderRight).LineStyle
                rightBorder.LineWidth = source.Sections(1).Borders(Word.WdBorderType.wdBorderRight).LineWidth
                rightBorder.Color = source.Sections(1).Borders(Word.WdBorderType.wdBorderRight).Color
            End If

            rightBorder = Nothing

            Dim topBorder As Word.Border = targetSection.Borders(Word.WdBorderType.wdBorderTop)

            If source.Sections(1).Borders(Word.WdBorderType.wdBorderTop).LineStyle <> Word.WdLineStyle.wdLineStyleNone Then
                topBorder.LineStyle = source.Sections(1).Borders(Word.WdBorderType.wdBorderTop).LineStyle
                topBorder.LineWidth = source.Sections(1).Borders(Word.WdBorderType.wdBorderTop).LineWidth
                topBorder.Color = source.Sections(1).Borders(Word.WdBorderType.wdBorderTop).Color
            End If

            topBorder = Nothing

            Dim bottomBorder As Word.Border = targetSection.Borders(Word.WdBorderType.wdBorderBottom)

            If source.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).LineStyle <> Word.WdLineStyle.wdLineStyleNone Then

                bottomBorder.LineStyle = source.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).LineStyle
                bottomBorder.LineWidth = source.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).LineWidth
                bottomBorder.Color = source.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).Color

            End If

            bottomBorder = Nothing

            Dim sectionBorders As Word.Borders = targetSection.Borders

            With sectionBorders
                .DistanceFrom = Word.WdBorderDistanceFrom.wdBorderDistanceFromPageEdge
                .AlwaysInFront = True
                .SurroundHeader = True
                .SurroundFooter = True
                .JoinBorders = False
                .DistanceFromTop = 24
                .DistanceFromLeft = 24
                .DistanceFromBottom = 24
                .DistanceFromRight = 24
                .Shadow = False
                .EnableFirstPageInSection = True
                If sectionIndex = 1 Then
                    .EnableOtherPagesInSection = False
                Else
                    .EnableOtherPagesInSection = True
                End If
            End With

            sectionBorders = Nothing

            ' Also makes the source's bottom border the default border in Word's application
            ' options, so borders drawn later in any document use the same line.
            Dim wordOptions As Word.Options = _wordApp.Options

            If source.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).LineStyle <> Word.WdLineStyle.wdLineStyleNone Then

                wordOptions.DefaultBorderLineStyle = source.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).LineStyle
                wordOptions.DefaultBorderLineWidth = source.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).LineWidth
                wordOptions.DefaultBorderColor = source.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).Color

            End If

            wordOptions = Nothing

        Catch ex As Exception
            MsgBox(StringLookup.StringLookup.r9YuRwb18v(42714) & ex.Message, vbExclamation, Selledor.ThisAddin.ProductName)
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Moves every span that starts with `startText` into `target`, in document order, and deletes
    ''' both the markers and the span from the document. A span with no closing `endText` runs to
    ''' the end of the story. For example, with markers S and E, the text "xSabcEySdef" puts "abc"
    ''' and then "def" into `target` and leaves "xy" behind. The result is True whenever the
    ''' function reaches its end.
    ''' </summary>
    Private Function ExtractMarkedText(ByRef target As Word.Range, slide As PowerPoint.Slide, searchRange As Word.Range, startText As String, endText As String) As Boolean
        On Error Resume Next

        Dim endPosition As Long
        Dim startPosition As Long
        Dim isDone As Boolean = False

        ' Collapsing first means the search starts at the beginning of the given range, not at a
        ' leftover selection inside it.
        searchRange.Collapse(Word.WdCollapseDirection.wdCollapseStart)

        While isDone = False

            With searchRange.Find

                .ClearFormatting()
                .Forward = True
                .Text = startText
                .Wrap = Word.WdFindWrap.wdFindStop
                .Execute()

                If .Found = True Then

                    ' The found start marker is deleted, which leaves the range collapsed where
                    ' the marker was; that point is where the extracted text begins.
                    searchRange.Delete()
                    startPosition = searchRange.Start

                    With searchRange.Find

                        .ClearFormatting()
                        .Forward = True
                        .Text = endText
                        .Wrap = Word.WdFindWrap.wdFindStop
                        .Execute()

                        If .Found = True Then

                            endPosition = searchRange.Start
                            searchRange.Delete()
                            ' With the end marker gone, the range from the start point to where
                            ' the end marker stood covers exactly the enclosed text.
                            searchRange.SetRange(startPosition, endPosition)
                            target.FormattedText = searchRange.FormattedText
                            ' Collapsing `target` to its end makes the next extraction land after
                            ' this one instead of replacing it.
                            target.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                            searchRange.Delete()

                        Else

                            searchRange.SetRange(startPosition, startPosition)
                            searchRange.MoveEnd(Word.WdUnits.wdStory, 1)
                            target.FormattedText = searchRange.FormattedText
                            target.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                            searchRange.Delete()

                        End If

                    End With

                    ' The search starts again over the whole document; this ends only because each
                    ' pass deletes the start marker it found.
                    searchRange = _workDocument.Range

                Else

                    isDone = True

                End If

            End With

        End While

        Return True

    End Function

    ''' <summary>
    ''' Adds `_localLinkPath` to a numbered list kept as tags on the first slide. One count tag
    ''' holds the length of the list, and each entry tag is the looked-up prefix plus its 1-based
    ''' index. For example, if the count is 2 and neither entry matches, the count becomes 3 and
    ''' entry 3 gets the path. The presentation is saved only when a path is added.
    ''' </summary>
    Private Sub RegisterLocalLink()

        Dim presentation As PowerPoint.Presentation = _powerPointApp.ActivePresentation

        Dim linkCount As Integer = 0
        Dim linkIndex As Integer = 1
        Dim linkNumber As String = Nothing
        Dim linkPath As String = Nothing
        Dim tagName As String = Nothing
        Dim tagValue As String = Nothing

        On Error Resume Next

        linkPath = _localLinkPath

        If linkPath = Resources.ResourceStrings.cZeroLengthString Then
            Exit Sub
        End If

        linkNumber = presentation.Slides(1).Tags(StringLookup.StringLookup.r9YuRwb18v(44282))

        ' A missing count tag is replaced with a default taken from the string lookup before it is
        ' converted to a number.
        If linkNumber = Resources.ResourceStrings.cZeroLengthString Then
            linkNumber = StringLookup.StringLookup.r9YuRwb18v(38414)
        End If

        linkCount = CInt(linkNumber)

        If linkCount > 0 Then
            Do Until linkIndex > linkCount

                linkNumber = CStr(linkIndex)

                tagName = StringLookup.StringLookup.r9YuRwb18v(44294) & linkNumber
                tagValue = presentation.Slides(1).Tags(tagName)

                ' A path already in the list is never added twice; the routine stops without
                ' saving.
                If tagValue = linkPath Then
                    Exit Sub
                End If

                linkIndex = linkIndex + 1

            Loop
        End If

        linkCount = linkCount + 1
        linkNumber = CStr(linkCount)
        presentation.Slides(1).Tags.Add(StringLookup.StringLookup.r9YuRwb18v(44282), linkNumber)
        tagName = StringLookup.StringLookup.r9YuRwb18v(44294) & linkNumber
        presentation.Slides(1).Tags.Add(tagName, linkPath)
        presentation.Save()

    End Sub

    Public Sub MoveCursorToDocumentStart(ByRef app As Word.Application)
        Dim activeDocument As Word.Document = app.ActiveDocument
        ' Moving to the start of the whole story puts the insertion point at the start of the main
        ' text.
        app.Selection.HomeKey(Word.WdUnits.wdStory)
    End Sub
    Public Sub SaveBrowseTarget(ByRef app As Word.Application)
        _savedBrowseTarget = app.Browser.Target
    End Sub
    Public Sub RestoreBrowseTarget(ByRef app As Word.Application)
        app.Browser.Target = _savedBrowseTarget
    End Sub
    Public Sub DisableScreenUpdates(ByRef app As Word.Application)
        app.ScreenUpdating = False
    End Sub
    Public Sub EnableScreenUpdates(ByRef app As Word.Application)
        app.ScreenUpdating = True
    End Sub
    ''' <summary>
    ''' Looks up a running COM instance by ProgID. `Marshal.GetActiveObject` throws when no such
    ''' instance is registered, and the catch turns that into False. On success, the instance is
    ''' kept in `_activeApplicationObject`.
    ''' </summary>
    Public Function TryGetRunningObject(progId As String) As Boolean

        Dim runningObject As Object = Nothing

        TryGetRunningObject = False

        Try
            runningObject = Marshal.GetActiveObject(progId)
        Catch ex As Exception
            TryGetRunningObject = False
            Exit Function
        End Try

        If Not runningObject Is Nothing Then
            _activeApplicationObject = runningObject
            TryGetRunningObject = True
        End If

    End Function
    ''' <summary>
    ''' Wraps `File.Exists`, so an invalid or inaccessible path gives False rather than an
    ''' exception.
    ''' </summary>
    Public Function FileExists(ByRef filePath As String) As Boolean

        FileExists = False

        Try
            If File.Exists(filePath) = True Then
                FileExists = True
            End If
        Catch ex As Exception
            FileExists = False
        End Try

    End Function
    ''' <summary>
    ''' Adds one text-effect shape to every header of every section, so each call adds another shape
    ''' to every header. The text, font and preset come from fixed values; the shape is then
    ''' restyled as a bold, half-transparent solid fill with no outline. It is rotated 315 degrees,
    ''' sized in inches through `InchesToPoints`, and centred on the margins with no text wrapping.
    ''' `RemoveHeaderWatermark` finds these shapes by the same looked-up text.
    ''' </summary>
    Public Sub AddHeaderWatermark(ByRef app As Word.Application, ByRef doc As Word.Document)

        'Create watermarks.

        On Error Resume Next

        Dim docSection As Word.Section
        Dim header As Word.HeaderFooter
        Dim watermark As Word.Shape

        With doc
            For Each docSection In .Sections

                For Each header In docSection.Headers

                    With header.Shapes

                        Dim presetEffect As Integer = 1
                        Dim watermarkText As String = StringLookup.StringLookup.r9YuRwb18v(44470)
                        Dim watermarkFont As String = StringLookup.StringLookup.r9YuRwb18v(44504)
                        Dim watermarkSize As Single = 10
                        Dim boldFlag As Integer = 0
                        Dim italicFlag As Integer = 0
                        Dim leftPosition As Single = 0.0
                        Dim topPosition As Single = 0.0

                        watermark = .AddTextEffect(PresetTextEffect:=presetEffect, Text:=watermarkText, FontName:=watermarkFont, FontSize:=watermarkSize, FontBold:=boldFlag, FontItalic:=italicFlag, Left:=leftPosition, Top:=topPosition)

                        With watermark

                            .Line.Visible = Microsoft.Office.Core.MsoTriState.msoFalse

                            With .TextEffect
                                .NormalizedHeight = Microsoft.Office.Core.MsoTriState.msoFalse
                                .FontItalic = Microsoft.Office.Core.MsoTriState.msoFalse
                                .FontBold = Microsoft.Office.Core.MsoTriState.msoTrue
                            End With

                            With .Fill
                                .Visible = Microsoft.Office.Core.MsoTriState.msoTrue
                                .Solid()
                                .ForeColor.RGB = 12632256
                                .Transparency = 0.5
                            End With

                            .Rotation = 315
                            .LockAspectRatio = Microsoft.Office.Core.MsoTriState.msoTrue
                            .Height = app.InchesToPoints(1.96)
                            .Width = app.InchesToPoints(7.2)

                            With .WrapFormat
                                .AllowOverlap = True
                                .Side = Microsoft.Office.Interop.Word.WdWrapSideType.wdWrapBoth
                                .Type = Microsoft.Office.Interop.Word.WdWrapType.wdWrapNone
                            End With

                            .RelativeHorizontalPosition = Microsoft.Office.Interop.Word.WdRelativeHorizontalPosition.wdRelativeHorizontalPositionMargin
                            .RelativeVerticalPosition = Microsoft.Office.Interop.Word.WdRelativeVerticalPosition.wdRelativeVerticalPositionMargin
                            .Left = Word.WdShapePosition.wdShapeCenter
                            .Top = Word.WdShapePosition.wdShapeCenter

                        End With

                    End With

                Next

            Next

        End With

    End Sub

    ''' <summary>
    ''' Deletes header shapes whose text-effect text equals the same looked-up string that
    ''' `AddHeaderWatermark` writes, in every header of every section.
    ''' </summary>
    Public Sub RemoveHeaderWatermark(ByRef app As Word.Application, ByRef doc As Word.Document)

        'Remove watermarks.

        On Error Resume Next

        Dim docSection As Word.Section
        Dim header As Word.HeaderFooter
        Dim watermark As Word.Shape

        With doc
            For Each docSection In .Sections
                For Each header In docSection.Headers
                    For Each watermark In header.Shapes
                        If watermark.TextEffect.Text = StringLookup.StringLookup.r9YuRwb18v(44470) Then
                            watermark.Delete()
                        End If
                    Next
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' Steps through every match of the looked-up search text from the top of the document. For
    ''' each match in one of the special styles, `UnhideSpecial` clears hidden formatting. The
    ''' routine then restores the page browse target, turns screen updating back on and reports
    ''' success. Because the function declares no type, it returns True as an Object.
    ''' </summary>
    Public Function RemoveMarkedText()

        _wordApp.ScreenUpdating = False

        _wordApp.Selection.HomeKey(WdUnits.wdStory)
        Dim isDone As Boolean = False

        Do Until isDone = True

            With _wordApp.Selection.Find
                .ClearFormatting()
                .Text = StringLookup.StringLookup.r9YuRwb18v(44586)
                .Replacement.Text = Resources.ResourceStrings.cZeroLengthString
                .Forward = True
                ' Find stops at the end of the document instead of wrapping, so the loop ends
                ' after the last match.
                .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindStop
                .Execute()
            End With

            If _wordApp.Selection.Find.Found = True Then
                UnhideSpecial(CType(_wordApp.Selection.Style, Word.Style).NameLocal)
                ' Collapsing past the match makes the next Find start after it, so the same match
                ' is not found again.
                _wordApp.Selection.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
            Else
                isDone = True
            End If

        Loop

        _wordApp.Selection.HomeKey(WdUnits.wdStory)
        _wordApp.Browser.Target = WdBrowseTarget.wdBrowsePage
        _wordApp.ScreenUpdating = True
        MessageBox.Show(Resources.ResourceStrings.cMsg_ActionSuccessful, Selledor.ThisAddin.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return True

    End Function

    ''' <summary>
    ''' Hides the current selection when `styleName` is one of the special styles. Inside a table,
    ''' the first cell of the selection is selected first, so the whole cell is hidden. The
    ''' selection on `_wordApp` is therefore changed as a side effect.
    ''' </summary>
    Private Sub HideSpecial(ByVal styleName As String)

        'HideSpecial.

        Dim isSpecial As Boolean
        CheckSpecialStyle(isSpecial, styleName)

        If isSpecial = True Then
            If CBool(_wordApp.Selection.Information(WdInformation.wdWithInTable)) Then
                _wordApp.Selection.Cells(1).Select()
            End If
            _wordApp.Selection.Font.Hidden = True
        End If

    End Sub

    ''' <summary>
    ''' The reverse of `HideSpecial`: it clears the hidden flag on the current selection, or on its
    ''' first table cell, for special styles only.
    ''' </summary>
    Private Sub UnhideSpecial(ByVal styleName As String)

        'UnhideSpecial.

        Dim isSpecial As Boolean
        CheckSpecialStyle(isSpecial, styleName)

        If isSpecial = True Then
            If CBool(_wordApp.Selection.Information(WdInformation.wdWithInTable)) Then
                _wordApp.Selection.Cells(1).Select()
            End If
            _wordApp.Selection.Font.Hidden = False
        End If

    End Sub

    ''' <summary>
    ''' Sets `isSpecial` through its ByRef argument. The result is True when the name matches any
    ''' looked-up style name in either case group; both groups give the same result. Any other name,
    ''' including an empty one, leaves it False.
    ''' </summary>
    Private Sub CheckSpecialStyle(ByRef isSpecial As Boolean, ByVal styleName As String)

        isSpecial = False

        Select Case styleName
            Case StringLookup.StringLookup.r9YuRwb18v(34612), StringLookup.StringLookup.r9YuRwb18v(34648), StringLookup.StringLookup.r9YuRwb18v(34694), StringLookup.StringLookup.r9YuRwb18v(34774), StringLookup.StringLookup.r9YuRwb18v(34896), StringLookup.StringLookup.r9YuRwb18v(34942), StringLookup.StringLookup.r9YuRwb18v(35008), StringLookup.StringLookup.r9YuRwb18v(35060), StringLookup.StringLookup.r9YuRwb18v(35112), StringLookup.StringLookup.r9YuRwb18v(35178), StringLookup.StringLookup.r9YuRwb18v(35236), StringLookup.StringLookup.r9YuRwb18v(35276), StringLookup.StringLookup.r9YuRwb18v(35338), StringLookup.StringLookup.r9YuRwb18v(35388), StringLookup.StringLookup.r9YuRwb18v(35436), StringLookup.StringLookup.r9YuRwb18v(35472), StringLookup.StringLookup.r9YuRwb18v(35520), StringLookup.StringLookup.r9YuRwb18v(35578)
                isSpecial = True

            Case StringLookup.StringLookup.r9YuRwb18v(35638), StringLookup.StringLookup.r9YuRwb18v(35688), StringLookup.StringLookup.r9YuRwb18v(35756), StringLookup.StringLookup.r9YuRwb18v(35824), StringLookup.StringLookup.r9YuRwb18v(35888), StringLookup.StringLookup.r9YuRwb18v(36186), StringLookup.StringLookup.r9YuRwb18v(36304), StringLookup.StringLookup.r9YuRwb18v(36412), StringLookup.StringLookup.r9YuRwb18v(36460), StringLookup.StringLookup.r9YuRwb18v(36576), StringLookup.StringLookup.r9YuRwb18v(36628), StringLookup.StringLookup.r9YuRwb18v(36680), StringLookup.StringLookup.r9YuRwb18v(36732), StringLookup.StringLookup.r9YuRwb18v(36784), StringLookup.StringLookup.r9YuRwb18v(36836), StringLookup.StringLookup.r9YuRwb18v(44594), StringLookup.StringLookup.r9YuRwb18v(44630)
                isSpecial = True

        End Select

    End Sub

    ''' <summary>
    ''' Scans every slide, with no early exit, for either of the two tags that also restart
    ''' numbering in `NumberSlides`. It returns True if any slide has a value that differs from
    ''' `cEmptyDblQuote`, and False for a presentation with no slides.
    ''' </summary>
    Private Function HasAuxiliaryTags(ByRef presentation As PowerPoint.Presentation) As Boolean

        Dim i As Integer
        HasAuxiliaryTags = False

        With presentation
            For i = 1 To .Slides.Count
                If .Slides(i).Tags(StringLookup.StringLookup.r9YuRwb18v(22402)) <> Resources.ResourceStrings.cEmptyDblQuote Then
                    HasAuxiliaryTags = True
                End If

                If .Slides(i).Tags(StringLookup.StringLookup.r9YuRwb18v(22416)) <> Resources.ResourceStrings.cEmptyDblQuote Then
                    HasAuxiliaryTags = True
                End If
            Next
        End With

    End Function

End Module
End Namespace
