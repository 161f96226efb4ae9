' Builds a spreadsheet catalogue of a folder through late-bound Excel automation. PLBCode first
' fixes Excel constants and colours, then calls AddStart for each metadata group to lay out
' columns and sizes the ToAddMetadataString buffer from the resulting startstart. It then cleans
' the folder path from the command line, opens Excel, and prepares an Input sheet listing paths,
' timings and which groups were chosen. After that it lays out the Catalogue sheet. Cataloguing
' runs as DoAsyncWork on the thread pool alongside a synchronous HandleFolder walk, followed by
' NextLine, EndFormatting and subTheEnd. Every exit path ends at the EndOfRun label, which flags
' the engine to close.
Imports System.Globalization
Imports System.Runtime
Imports System.Threading.ThreadPool
Imports System.Runtime.InteropServices.Marshal


Partial Public Class Engine

    ''' <summary>
    ''' Runs one whole catalogue from the command-line path to the finished workbook; it is the only
    ''' entry point shown, and it resets the counters and flags it uses, so the same instance can
    ''' run again.
    ''' </summary>
    Public Sub PLBCode()

        'Main body of code

        myShouldCancel = False

        ' Excel is late bound with no type library, so its alignment constants are written out as
        ' numbers.
        xlCentre = -4108 'constants
        xlRight = -4152
        xlLeft = -4131

        FontName = "Arial"
        FontSize = 10
        HeadingsFontSize = 12
        HeadingsBackgroundColorIndex = 8
        ' Palette of Excel ColorIndex values for folders; slots 0 to 14 are all set here, so any
        ' lookup into it must stay inside that range.
        FolderBackgroundColorIndex(0) = 7
        FolderBackgroundColorIndex(1) = 6
        FolderBackgroundColorIndex(2) = 4
        FolderBackgroundColorIndex(3) = 3
        FolderBackgroundColorIndex(4) = 8
        FolderBackgroundColorIndex(5) = 44
        FolderBackgroundColorIndex(6) = 45
        FolderBackgroundColorIndex(7) = 46
        FolderBackgroundColorIndex(8) = 34
        FolderBackgroundColorIndex(9) = 35
        FolderBackgroundColorIndex(10) = 36
        FolderBackgroundColorIndex(11) = 19
        FolderBackgroundColorIndex(12) = 20
        FolderBackgroundColorIndex(13) = 15
        FolderBackgroundColorIndex(14) = 16
        ' Counters start at zero for this run; blnAddTitles stays True until AddTitles has run
        ' further down.
        intAddNum = 0
        lngDirectories = 0
        blnAddTitles = True

        If chkStandard() Then
            AddStart(StandardCommon, startStandardCommon, lenStandardCommon)
            AddStart(StandardAuthors, startStandardAuthors, lenStandardAuthors)
            AddStart(StandardCategories, startStandardCategories, lenStandardCategories)

            AddStart(StandardComments, startStandardComments, lenStandardComments)

            AddStart(StandardTags, startStandardTags, lenStandardTags)

            AddStart(StandardLessCommon, startStandardLessCommon, lenStandardLessCommon)
        Else
            ' With standard metadata off, startstart is set to 2 as a marker; the checks at the
            ' two "= 2" tests below turn it back to 0 only if no later AddStart call has moved it.
            lenStandardCommon = 2
            startstart = lenStandardCommon
        End If

        If chkDocument() Then
            AddStart(DocumentCommon, startDocumentCommon, lenDocumentCommon)
            AddStart(DocumentLessCommon, startDocumentLessCommon, lenDocumentLessCommon)
        End If
        If chkPhoto() Then
            AddStart(PhotoCommon, startPhotoCommon, lenPhotoCommon)
            AddStart(PhotoLessCommon, startPhotoLessCommon, lenPhotoLessCommon)


            AddStart(PhotoGPS, startPhotoGPS, lenPhotoGPS)

        End If
        ' These groups are always passed to AddStart; their own flags decide what AddStart does
        ' with them.
        AddStart(Image, startImage, lenImage)

        AddStart(Media, startMedia, lenMedia)
        AddStart(Audio, startAudio, lenAudio)
        AddStart(Music, startMusic, lenMusic)

        AddStart(Video, startVideo, lenVideo)
        AddStart(RecordedTV, startRecordedTV, lenRecordedTV)

        AddStart(Outlook, startOutlook, lenOutlook)
        AddStart(Communication, startCommunication, lenCommunication)
        AddStart(Calendar, startCalendar, lenCalendar)
        ' One JournalNote flag drives two column blocks, one for journals and one for notes.
        AddStart(JournalNote, startJournal, lenJournal)
        AddStart(JournalNote, startNote, lenNote)
        AddStart(Task, startTask, lenTask)
        AddStart(ContactCommon, startContactCommon, lenContactCommon)
        AddStart(ContactLessCommon, startContactLessCommon, lenContactLessCommon)
        AddStart(EmailCommon, startEmailCommon, lenEmailCommon)
        AddStart(EmailLessCommon, startEmailLessCommon, lenEmailLessCommon)

        ' startstart2 is taken before the body column is added below, so strstartstart2 marks the
        ' last column before the body. Example: startstart 10 and startMeta 5 give 10 - 1 + 5 =
        ' 14.
        startstart2 = startstart
        If startstart2 = 2 Then
            lenStandardCommon = 0
            startstart2 = 0
        End If

        startstart2 = startstart2 - 1 + startMeta

        strstartstart2 = ColumnABC(startstart2)

        ' When EmailLessCommon is off, the body block is forced to a width of 1 before it is
        ' placed.
        If Not EmailLessCommon Then lenCommunicationBody = 1
        AddStart(CommunicationBody, startCommunicationBody, lenCommunicationBody)

        ' The buffer is sized before the marker reset below, so when startstart is still the
        ' marker 2, the array gets 2 columns.
        ToAddMetaDataStringMaxCols = startstart
        ReDim ToAddMetadataString(ToAddMaxRows, ToAddMetaDataStringMaxCols)


        If startstart = 2 Then
            lenStandardCommon = 0
            startstart = 0
        End If

        startstart = startstart - 1 + startMeta

        strstartstart = ColumnABC(startstart)


        ' Command() returns the raw argument text; an empty string means no folder was given, so
        ' the run skips straight to EndOfRun without starting Excel.
        Args = Command()

        If Args = "" Then
            MsgBox(My.Resources.FP.Thankyou)
            GoTo EndOfRun
        End If

        'check all delimiters
        Dim strFirst, strLast, strLast1 As String
        ' At most one character is trimmed at each step. Example: "C:\Data\" with its quotes loses
        ' the leading quote, then the closing quote, then the backslash, leaving C:\Data.
        strFirst = Mid(Args, 1, 1)
        If strFirst = Chr(34) Or strFirst = " " Then
            Args = Mid(Args, 2, Len(Args) - 1)
        End If

        strLast = Mid(Args, Len(Args), 1)
        If strLast = Chr(34) Or strLast = " " Then
            Args = Mid(Args, 1, Len(Args) - 1)
        End If

        strLast1 = Mid(Args, Len(Args), 1)
        If strLast1 = "\" Or strLast1 = " " Then
            Args = Mid(Args, 1, Len(Args) - 1)
        End If

        ' Shell library paths of Documents, Music and Pictures are mapped to their real known
        ' folders; any other library path is left as it is.
        If Left(Args, 2) = "::" And Right(Args, 10) = "library-ms" Then
            If Right(Args, 20) = "Documents.library-ms" Then
                Args = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
            ElseIf Right(Args, 16) = "Music.library-ms" Then
                Args = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyMusic)
            ElseIf Right(Args, 19) = "Pictures.library-ms" Then
                Args = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyPictures)
            End If

        End If

        ' Only one trailing backslash was removed above, so this is true only when the cleaned
        ' path still ends in a backslash.
        blnIsRoot = (Mid(Args, Len(Args), 1) = "\")

        CurrentPath = My.Resources.FP.OpeningMicrosoftExcel
        RaiseEvent ProgressChanged(Me)

        Try
            ' If Excel cannot be created, the outer Catch shows a message and jumps to EndOfRun,
            ' which also skips subTheEnd.
            xlApp = CreateObject("Excel.Application")
            Dim xlVersion As Object = xlApp.version

            ' Versions 7.0 to 11.0 have the old 65536-row and 256-column sheet limit, so they get
            ' the lower row ceiling and a column check; any other version gets the larger ceiling.
            If xlVersion <> "7.0" And xlVersion <> "8.0" And xlVersion <> "9.0" And xlVersion <> "10.0" And xlVersion <> "11.0" Then

                lngMaximumRows = 1048370
            Else
                lngMaximumRows = 65330
                If startstart > 255 Then
                    MsgBox(My.Resources.FP.Unabletocatalogue)
                    ' Exit Try leaves the outer Try, so control falls through to subTheEnd.
                    xlApp.close()
                    Exit Try
                End If
            End If
            Try


                With xlApp

                    ' International(5) is Excel's list separator, which depends on the locale and
                    ' is needed when formulas are built as text.
                    strExcelListSeparator = .International(5)
                    .visible = False
                    .workbooks.Add()

                    ' Two sheets are required because sheets(1) and sheets(2) are named and used
                    ' below.
                    If .sheets.count = 1 Then .activeworkbook.sheets.add

                    'Set DateFirst to 1900 Or 1904 as appropriate
                    If .activeworkbook.Date1904 Then
                        ' DateFirst changes only for workbooks that use the 1904 date system;
                        ' otherwise it keeps its current value.
                        DateFirst = #1/2/1904#
                    End If

                    .activeworkbook.sheets(1).name = "Catalogue"
                    .activeworkbook.sheets(2).name = "Input"
                    .activeworkbook.sheets(1).pagesetup.printtitlerows = "$1:$4" 'catalogue sheet Row 2 always needs to be visible while printing to enable calculations
                    .activeworkbook.sheets(1).pagesetup.printtitlecolumns = "$A:$B"
                    .sheets("Catalogue").select()
                    ' Freezing at column D of row lngTitle+1 keeps columns A to C and every row up
                    ' to lngTitle in view while scrolling.
                    .Range("D" & lngTitle + 1).Select()
                    ' Freeze view
                    .ActiveWindow.FreezePanes = True

                    ' The &A, &D, &T, &P, &N and &F codes are Excel header and footer fields for
                    ' sheet name, date, time, page, page count and file name.
                    PageSetupXL4M(My.Resources.FP.CreatedwithSolreviaProfessional, "&A", "", "&D &T", "Page &P of &N", "&F", "", "", "", "", "", "", "", "", "", "", True, True, 2, "", "", "", 2, "", "")


                    With .Sheets(1).PageSetup
                        .Zoom = 55
                        .FitToPagesWide = False
                        .FitToPagesTall = False
                    End With


                    With .Sheets(2).PageSetup
                        .Zoom = 55
                        .FitToPagesWide = False
                        .FitToPagesTall = False
                    End With

                    With .sheets(2)

                        ' lngRowActual is set before each AddSheet2 heading to choose the Input
                        ' row it uses.
                        lngRowActual = 0
                        AddSheet2(My.Resources.FP.DetailsofCatalogue, False, True)

                        .cells(3, 1) = My.Resources.FP.OriginalPath
                        .cells(3, 2) = Args
                        .cells(4, 1) = My.Resources.FP.SpreadsheetPath
                        ' The formula takes the saved workbook's folder. Example:
                        ' C:\Cat\[Book.xlsx]Catalogue finds "[" at 8 and keeps 6 characters,
                        ' giving C:\Cat; in an unsaved book IFERROR falls back to the original
                        ' path in B3.
                        .cells(4, 2) = "=IFERROR(LEFT(CELL(""filename""),FIND(""["",CELL(""filename""))-2),B3)"
                        .cells(5, 1) = My.Resources.FP.CustomPath
                        ' A lone apostrophe leaves B5 as empty text for the user to fill in.
                        .cells(5, 2) = "'"


                        lngRowActual = 6
                        AddSheet2(My.Resources.FP.RunTimeAnalytics, False, True)
                        .cells(9, 1) = My.Resources.FP.Numberoffilesexamined
                        .cells(10, 1) = My.Resources.FP.Numberoffoldersexamined

                        .cells(11, 1) = My.Resources.FP.Timetaken

                        .cells(12, 1) = My.Resources.FP.FilesCataloguedpersecond
                        .columns("A:A").ColumnWidth = 30
                    End With

                    lngRowActual = 13
                    AddSheet2(My.Resources.FP.StandardMetadata, False, True) 'MEAN NOTHING
                    ' Each group row gets its selection flag; the heading rows above pass False
                    ' with True as the third argument instead.
                    AddSheet2(My.Resources.FP.Common, StandardCommon, False)
                    AddSheet2(My.Resources.FP.Authors, StandardAuthors, False)
                    AddSheet2(My.Resources.FP.Categories, StandardCategories, False)
                    AddSheet2(My.Resources.FP.Comments, StandardComments, False)
                    AddSheet2(My.Resources.FP.Tags, StandardTags, False)
                    AddSheet2(My.Resources.FP.LessCommon, StandardLessCommon, False)


                    AddSheet2(My.Resources.FP.MicrosoftOfficeDocuments, False, True) 'MEAN NOTHING
                    AddSheet2(My.Resources.FP.Common, DocumentCommon, False)
                    AddSheet2(My.Resources.FP.LessCommon, DocumentLessCommon, False)

                    AddSheet2(My.Resources.FP.ImageMetadata, False, True) 'MEAN NOTHING
                    AddSheet2(My.Resources.FP.Image, Image, False)
                    AddSheet2(My.Resources.FP.PhotoCommon, PhotoCommon, False)
                    AddSheet2(My.Resources.FP.PhotoLessCommon, PhotoLessCommon, False)
                    AddSheet2(My.Resources.FP.PhotoGPS, PhotoGPS, False)

                    AddSheet2(My.Resources.FP.MediaMetadata, False, True) 'MEAN NOTHING
                    AddSheet2(My.Resources.FP.Media, Media, False)
                    AddSheet2(My.Resources.FP.Audio, Audio, False)
                    AddSheet2(My.Resources.FP.Music, Music, False)
                    AddSheet2(My.Resources.FP.Video, Video, False)
                    AddSheet2(My.Resources.FP.RecordedTV, RecordedTV, False)

                    AddSheet2(My.Resources.FP.OutlookMetadata, False, True) 'MEAN NOTHING
                    AddSheet2(My.Resources.FP.Outlook, Outlook, False)
                    AddSheet2(My.Resources.FP.Communication, Communication, False)
                    AddSheet2(My.Resources.FP.EmailCommonMetadata, EmailCommon, False)
                    AddSheet2(My.Resources.FP.Calendar, Calendar, False)
                    AddSheet2(My.Resources.FP.ContactCommonMetadata, ContactCommon, False)
                    AddSheet2(My.Resources.FP.Task, Task, False)
                    AddSheet2(My.Resources.FP.JournalandNote, JournalNote, False)
                    AddSheet2(My.Resources.FP.EmailLessCommonMetadata, EmailLessCommon, False)
                    AddSheet2(My.Resources.FP.ContactLessCommonMetadata, ContactLessCommon, False)
                    AddSheet2(My.Resources.FP.Body, CommunicationBody, False)

                    ' Type 2 is an expression rule: rows whose column B equals the localised Yes
                    ' get a coloured font, and StopIfTrue False lets the border rule below apply
                    ' as well.
                    With .Sheets(2).Columns("A:B").FormatConditions 'worksheets 
                        .Add(Type:=2, Formula1:="=$B1=""" & My.Resources.FP.Yes & """")
                    End With

                    With .Sheets(2).Columns("A:B").FormatConditions(1).Font 'worksheets 
                        .Color = -16776961
                    End With

                    With .Sheets(2).Columns("A:B").FormatConditions(1) 'worksheets 
                        .StopIfTrue = False
                    End With


                    ' The second rule outlines every row with a non-empty B cell with thin
                    ' continuous borders on all four sides, where -4107 is the bottom edge.
                    With .Sheets(2).Columns("A:B").FormatConditions 'worksheets 
                        .Add(Type:=2, Formula1:="=$B1<>""""")
                    End With
                    With .Sheets(2).Columns("A:B").FormatConditions(2).Borders(xlLeft) 'worksheets 
                        .LineStyle = 1
                    End With
                    With .Sheets(2).Columns("A:B").FormatConditions(2).Borders(xlLeft) 'worksheets 
                        .Weight = 2
                    End With
                    With .Sheets(2).Columns("A:B").FormatConditions(2).Borders(xlRight) 'worksheets 
                        .LineStyle = 1
                    End With
                    With .Sheets(2).Columns("A:B").FormatConditions(2).Borders(xlRight) 'worksheets 
                        .Weight = 2
                    End With
                    With .Sheets(2).Columns("A:B").FormatConditions(2).Borders(xlTop) 'worksheets 
                        .LineStyle = 1
                    End With
                    With .Sheets(2).Columns("A:B").FormatConditions(2).Borders(xlTop) 'worksheets 
                        .Weight = 2
                    End With
                    With .Sheets(2).Columns("A:B").FormatConditions(2).Borders(-4107) 'worksheets 
                        .LineStyle = 1
                    End With
                    With .Sheets(2).Columns("A:B").FormatConditions(2).Borders(-4107) 'worksheets 
                        .Weight = 2
                    End With
                    With .Sheets(2).Columns("A:B").FormatConditions(2) 'worksheets 
                        .StopIfTrue = False
                    End With

                    With .Sheets(2).Columns("B:B") 'worksheets 
                        .HorizontalAlignment = xlCentre
                    End With

                    ' The Catalogue sheet is active since it was selected above, so this
                    ' placeholder lands in its A1.
                    .activeSheet.cells(1, 1) = My.Resources.FP.CataloguingPleaseWait

                    ' Catalogue data starts on the row after the title row, with the actual and
                    ' virtual row counters equal at the start.
                    lngRowActual = lngTitle + 1
                    lngRowVirtual = lngRowActual


                    ' Resizing the window can fail, and the empty Catch keeps that from stopping
                    ' the run.
                    Try
                        .windowstate = -4143
                        .width = 400
                        .height = 400
                    Catch ex As Exception
                    End Try
                    ' Screen updating stays off for the whole walk; the inner Catch turns it back
                    ' on if the walk fails.
                    .ScreenUpdating = False
                    .ActiveSheet.Range("A" & lngTitle).Activate()
                    AddTitles()
                    blnAddTitles = False

                    'start catalogue
                    .cells(1, 6) = My.Resources.FP.OriginalPath

                    ' Type 3 is a list validation, so F1 becomes a drop-down of the three path
                    ' labels on Input; G1 returns B3 or B4 when F1 matches A3 or A4, and B5 for
                    ' anything else.
                    .CELLS(1, 6).Validation.Add(Type:=3, AlertStyle:=1, Operator:=1, Formula1:="=Input!$A$3:$A$5")
                    .cells(1, 7) = "=IF(F1=Input!A3,Input!B3,IF(F1=Input!A4,Input!B4,Input!B5))"

                    ' The three start times are set together so the elapsed-time and rate figures
                    ' all begin from the same moment.
                    timStart = Now()
                    timLastUpdate = Now()
                    timTime4 = Now()

                    timer.Interval = 500
                    Debug.Print(Now)
                    ' DoAsyncWork is queued before HandleFolder starts on this thread, so both run
                    ' at once and any state they share is touched from two threads.
                    Threading.ThreadPool.QueueUserWorkItem(AddressOf DoAsyncWork)
                    HandleFolder(Args, 0)


                    ' blnTheEnd is set before the final NextLine(True) and EndFormatting calls, so
                    ' they run with the end flag already raised.
                    FileCountOffset = -2
                    blnTheEnd = True
                    NextLine(True)
                    EndFormatting() 'formatting

                    .windowstate = -4137

                End With


            Catch ex As Exception
                ' Error 91, object variable not set, is reported as Excel having been closed
                ' during the run; any other error number is shown as it is.
                If Err.Number = 91 Then
                    MsgBox(My.Resources.FP.DidyoucloseExcel)
                Else
                    MsgBox("Error " & Err.Number & " has occurred")
                End If
                xlApp.ScreenUpdating = True
            End Try
        Catch ex As Exception
            MsgBox("Unable to find Microsoft Excel!Error " & Err.Number & " has occurred")
            GoTo EndOfRun
        End Try

        ' subTheEnd runs after normal completion and after errors caught inside, but not when
        ' there were no arguments or Excel could not be created.
        subTheEnd()

EndOfRun:
        ' Every path reaches this label; the flags are set before ProgressChanged is raised, so
        ' listeners see the run as over and ready to close.
        blnTheEnd = True
        ShouldClose = True
        RaiseEvent ProgressChanged(Me)


    End Sub

End Class
