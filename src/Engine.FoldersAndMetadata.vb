' Walks a folder tree depth-first and turns each folder and file into one staged row in shared
' arrays (ToAddString, ToAddInt, ToAddLong, ToAddDates, ToAddMetadataString, all indexed by
' intAddNum), while outlining and indenting the matching rows of the sheet held by xlApp.
' HandleFolder writes the folder's own row, then lists and sorts its files. It fills each file's
' row through GetFileAttributes and, when metadata is enabled, GetMetaData, then recurses into its
' sorted subfolders one indent level deeper. The shell-metadata readers copy properties into
' ToAddMetadataString at fixed offsets from per-group start columns and skip any group whose start
' is 0, so each offset order has to stay in step with the headings laid out for those columns.
' Cancellation through myShouldCancel is polled during the walk, and ShouldIUpdateForm throttles
' the UpdateForm refreshes.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO
Imports System.Security.Permissions
Imports System.Text.RegularExpressions
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports Independentsoft.Msg

Partial Public Class Engine
    'Determine if the application should cancel

    Public Sub HandleFolder(ByVal strFolder, ByVal intIndent)
        'FOR EACH FOLDER THIS SUB IS CALLED
        'Round 1 Does the Folders

        UpdateForm()

        ' The progress text is the resource prefix plus the full folder path, and it is pushed to
        ' the form at once so the user sees which folder is being read before a slow listing
        ' starts.
        CurrentPath = My.Resources.FP.Nowcataloguing & " " & strFolder
        UpdateForm()

        Dim intFile As Long

        'Is it a Folder
        With xlApp
            lngDirectories = lngDirectories + 1
            ' RowsToHighlight keeps one entry per folder visited: the sheet row in slot 1 and the
            ' indent in slot 2. The indent is capped at 14, so a folder nested 20 deep is stored
            ' as 14.
            RowsToHighlight(lngDirectories, 1) = lngRowVirtual
            If intIndent > 14 Then
                RowsToHighlight(lngDirectories, 2) = 14
            Else
                RowsToHighlight(lngDirectories, 2) = intIndent
            End If
            ' lngmaxIndent only ever grows, so after the walk it holds the deepest level reached,
            ' uncapped, unlike the value stored in RowsToHighlight.
            If intIndent > lngmaxIndent Then lngmaxIndent = intIndent
            ' Slot 0 is the row counted from the title row rather than the absolute sheet row.
            ToAddString(intAddNum, 0) = lngRowVirtual - lngTitle
            ' This builds the display name relative to the root in Args. With Args "C:\Data" and
            ' folder "C:\Data\Sub", Mid starts at 7+2=9 and gives "Sub", shown as "\Sub". When
            ' blnIsRoot is set, one character fewer is skipped: Args "C:\" with folder "C:\Sub"
            ' starts at 4 and also gives "\Sub".
            ToAddString(intAddNum, 1) = "\" & Mid(strFolder, Len(Args) + IIf(blnIsRoot, 1, 2), 999)
            'Excel Specials
            On Error Resume Next
            ' Everything up to On Error GoTo 0 runs under Resume Next, so a failing assignment or
            ' attribute read leaves that slot unchanged and the row is still produced.
            ToAddString(intAddNum, 3) = My.Resources.FP.Folder

            ' Slot 5 holds the full path and slot 6 the relative folder ending in a backslash;
            ' file rows fill the same two slots further down.
            ToAddString(intAddNum, 5) = strFolder
            ' This starts one character earlier than the name in slot 1, so the leading separator
            ' is kept: with Args "C:\Data", "C:\Data\Sub" gives "\Sub" and then "\Sub\". The root
            ' folder itself yields an empty string and is stored as just "\".
            If Mid(strFolder, Len(Args) + IIf(blnIsRoot, 0, 1), 999) = "" Then
                ToAddString(intAddNum, 6) = "\"
            Else
                ToAddString(intAddNum, 6) = Mid(strFolder, Len(Args) + IIf(blnIsRoot, 0, 1), 999) & "\"
                ' This collapses a doubled trailing separator. With blnIsRoot and Args "C:\", the
                ' folder "C:\" gives Mid from 3 = "\", which becomes "\\" and is cut back to "\".
                If Mid(ToAddString(intAddNum, 6), Len(ToAddString(intAddNum, 6)) - 1, 2) = "\\" Then ToAddString(intAddNum, 6) = Mid(ToAddString(intAddNum, 6), 1, Len(ToAddString(intAddNum, 6)) - 1)
            End If
            ' ToAddInt slot 1 carries the folder's own indent; GetFileAttributes stores indent+1
            ' for the files under it.
            ToAddInt(intAddNum, 1) = intIndent
            ' This fills the date slots 0-2 and the attribute text in slot 4 of the folder row, or
            ' the path-too-long marker if DirectoryInfo fails.
            GetFolderAttributes(strFolder)


            On Error GoTo 0

            ' Only column 2 of the current row is formatted. A top-level folder is forced flush
            ' left, and deeper folders get two Excel indent steps per level, e.g. level 3 gives
            ' IndentLevel 6.
            If intIndent = 0 Then
                With xlApp.range(xlApp.Cells(lngRowVirtual, 2), xlApp.Cells(lngRowVirtual, 2))
                    .IndentLevel = 0
                    .HorizontalAlignment = xlLeft
                End With
            Else
                With xlApp.range(xlApp.Cells(lngRowVirtual, 2), xlApp.Cells(lngRowVirtual, 2))
                    .IndentLevel = intIndent * 2
                End With
            End If
            NextLine(False)
            ' This is read after NextLine, so that when file rows follow it marks the first of
            ' them, and the test further down only groups rows if lngRowVirtual has moved past it.
            lngRowFolder = lngRowVirtual
            ' Only folders at indent 0 or 1 reset this marker. Deeper recursion leaves it alone,
            ' so when a level-1 folder finishes, everything from just below its row to the current
            ' row is grouped under it.
            If intIndent < 2 Then lngRowFolderIndentFrom = lngRowVirtual
            lngFolderCount = lngFolderCount + 1

            ' This offset strips the folder path and its separator from each file path: for
            ' "C:\Data" (length 7) it is 9, and Mid("C:\Data\a.txt", 9) gives "a.txt".
            FolPathLength = Len(strFolder) + 2
            ' An unreadable folder still keeps its own row, but its file listing, file grouping
            ' and subfolder recursion are all skipped.
            blnAccess = AccessFiles(strFolder)
            If blnAccess Then

                'and all files
                intFileLimit = 1500
                ' The array is 1-based in use; slot 0 is never filled. It starts with room for
                ' 1500 entries before any growth.
                ReDim strFiles(intFileLimit)
                lngFileCounter = 1
                ' A backslash is appended only when the path has none at all, so a bare drive such
                ' as "C:" is listed as "C:\".
                For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                    strFolder & IIf(InStr(strFolder, "\") = 0, "\", ""))

                    strFiles(lngFileCounter) = foundFile
                    lngFileCounter += 1
                    ' The array grows when the counter reaches the limit. After the 1499th file
                    ' the counter is 1500, so the upper bound becomes 6500, and the next growth
                    ' comes at 6500 with 11500. UpdateForm also runs at each growth, which keeps
                    ' the form responsive in very large folders.
                    If lngFileCounter = intFileLimit Then
                        intFileLimit += 5000
                        ReDim Preserve strFiles(intFileLimit)
                        UpdateForm()
                    End If
                Next
                ' The counter points one past the last stored file, so the count is one less; an
                ' empty folder gives 0 and the file loop below does not run.
                lngFileCount = lngFileCounter - 1

                ' Trimming to the real count drops the unused tail. This matters because
                ' Array.Sort places Nothing first, so only the empty slot 0 holds Nothing and
                ' files stay in slots 1..lngFileCount.
                ReDim Preserve strFiles(lngFileCount)

                ' Sorting uses the default string comparer on full paths, so files within one
                ' folder come out in name order.
                Array.Sort(strFiles)

                For intFile = 1 To lngFileCount
                    strCurrentFile = strFiles(intFile)

                    ' Each file row reuses the same staging slots as the folder row; slot 2 is
                    ' cleared explicitly, while other slots are overwritten by GetFileAttributes.
                    ToAddString(intAddNum, 0) = lngRowVirtual - lngTitle
                    ToAddString(intAddNum, 1) = Mid(strCurrentFile, FolPathLength, 999)
                    ToAddString(intAddNum, 2) = ""
                    ToAddString(intAddNum, 5) = strCurrentFile
                    ' This sets size, indent, dates, extension and attributes. On failure it
                    ' writes the path-too-long marker with -1 size and indent instead of raising.
                    GetFileAttributes(strCurrentFile, intIndent)

                    ' The relative folder for a file is its parent folder, worked out exactly as
                    ' for the folder row, so a file and its folder share the same slot-6 text.
                    If Mid(strFolder, Len(Args) + IIf(blnIsRoot, 0, 1), 999) = "" Then
                        ToAddString(intAddNum, 6) = "\"
                    Else
                        ToAddString(intAddNum, 6) = Mid(strFolder, Len(Args) + IIf(blnIsRoot, 0, 1), 999) & "\"
                        If Mid(ToAddString(intAddNum, 6), Len(ToAddString(intAddNum, 6)) - 1, 2) = "\\" _
                        Then ToAddString(intAddNum, 6) = Mid(ToAddString(intAddNum, 6), 1, Len(ToAddString(intAddNum, 6)) - 1)
                    End If


                    'Start Metadata
                    If (startstart <> startMeta - 1) Then
                        ' Metadata is read only when startstart differs from startMeta - 1.
                        ' Otherwise the metadata columns of this row are left as they are.
                        GetMetaData(strCurrentFile)
                    End If
                    'End Metadata

                    NextLine(False)

                    ' Cancelling mid-folder returns at once, so this folder's file grouping and
                    ' indent formatting and all its subfolders are skipped.
                    If myShouldCancel Then Exit Sub
                Next intFile
            End If
            ' The two values differ only if file rows were written after the folder row, so an
            ' empty or unreadable folder creates no outline group.
            If lngRowFolder <> lngRowVirtual Then

                ' The file rows are grouped under their folder row. The range ends at
                ' lngRowVirtual - 1 because the current row is still unfilled.
                .Rows(lngRowFolder & ":" & lngRowVirtual - 1).Group
                ' This indent range does include the current row. File names sit one step deeper
                ' than their folder, e.g. a level-1 folder's files get IndentLevel 4 against the
                ' folder's 2.
                .range(.Cells(lngRowFolder, 2), .Cells(lngRowVirtual, 2)). _
                    IndentLevel = intIndent * 2 + 2
            End If
        End With

        ' This refreshes the form only if more than a second has passed, so a folder with no files
        ' does not force a redraw each time.
        ShouldIUpdateForm()
        If blnAccess Then
            ' The subfolders are counted first to size the array, then listed a second time to
            ' fill it.
            lngFileCount = My.Computer.FileSystem.GetDirectories( _
                strFolder & IIf(InStr(strFolder, "\") = 0, "\", "")).Count

            ' Declared with upper bound lngFileCount, this leaves slot 0 empty. Array.Sort puts
            ' that Nothing first, so subfolders stay at 1..lngFileCount.
            Dim strFolders(lngFileCount)
            lngFileCounter = 1

            For Each foundFolder As String In My.Computer.FileSystem.GetDirectories(strFolder & IIf(InStr(strFolder, "\") = 0, "\", ""))
                strFolders(lngFileCounter) = foundFolder
                lngFileCounter += 1
            Next
            ' Sorted full paths mean sibling folders are visited, and written to the sheet, in
            ' name order, after all of the parent's files.
            Array.Sort(strFolders)

            For intFile = 1 To lngFileCount
                ' The recursion is depth-first, so each subfolder's whole subtree is written
                ' before its next sibling. myShouldCancel is checked after each child returns, and
                ' one cancel unwinds every level.
                HandleFolder(strFolders(intFile), intIndent + 1)
                If myShouldCancel Then Exit For
            Next
        End If
        ' When a level-1 folder's subtree is finished and produced any rows, they all form one
        ' outer group from lngRowFolderIndentFrom, which holds the inner per-folder file groups
        ' made at deeper levels.
        If intIndent = 1 And lngRowVirtual <> lngRowFolderIndentFrom Then
            xlApp.Rows(lngRowFolderIndentFrom & ":" & lngRowVirtual - 1).Group
            lngRowFolder = 0
        End If
        If intIndent = 1 And lngRowFolder <> lngRowActual Then
            lngRowFolder = 0
        End If

    End Sub

    ''' <summary>
    ''' This throttles form refreshes by how long it has been since timLastUpdate.
    ''' </summary>
    Public Sub ShouldIUpdateForm()

        timNow = Now
        timResult = timNow - timLastUpdate
        ' Duration makes the gap positive, and Seconds is the whole-second part of the gap. A gap
        ' of 2.5 s gives 2 and refreshes, while 1.9 s gives 1 and does not.
        If timResult.Duration.Seconds > 1 Then
            UpdateForm()
        End If

    End Sub

    ''' <summary>
    ''' This fills the current row's size, indent, three dates, extension and attribute text from a
    ''' FileInfo for the given path.
    ''' </summary>
    Public Sub GetFileAttributes(ByVal strCurrentFile, ByVal intIndent)


        Try

            fiCurrentFile = New System.IO.FileInfo(strCurrentFile)

            ' Reading Length is the first file-system access; a missing or too-long path throws
            ' here and goes to the Catch.
            lngFileSize = fiCurrentFile.Length

            ' A size that will not fit an Integer goes into ToAddLong instead, and ToAddLongUsed
            ' flags that the long array has data. For example, 3,221,225,472 bytes (3 GB) exceeds
            ' 2,147,483,647 and is stored there.
            If lngFileSize > Integer.MaxValue Then
                ToAddLong(intAddNum, 0) = lngFileSize
                ToAddLongUsed = True
            Else
                ToAddInt(intAddNum, 0) = lngFileSize
            End If

            ' Files are one level deeper than the folder that listed them: a file in a level-2
            ' folder is stored as 3.
            ToAddInt(intAddNum, 1) = intIndent + 1

            ToAddDates(intAddNum, 0) = fiCurrentFile.CreationTime
            ToAddDates(intAddNum, 1) = fiCurrentFile.LastWriteTime
            ToAddDates(intAddNum, 2) = fiCurrentFile.LastAccessTime
            ' FileInfo.Extension includes the leading dot, so "report.pdf" gives ".pdf", and a
            ' name with no dot gives an empty string.
            ToAddString(intAddNum, 3) = fiCurrentFile.Extension
            ToAddString(intAddNum, 4) = ConvertAttributes(fiCurrentFile.Attributes)

        Catch ex As Exception
            ' Any exception, not just an overlong path, is recorded with the path-too-long text,
            ' and -1 stands in for size and indent so the row is still written.
            ToAddString(intAddNum, 4) = My.Resources.FP.Filepathtoolong

            ' ToAddString slot 3 and ToAddLong are not reset here, so they keep whatever they held
            ' before this call.
            ToAddInt(intAddNum, 0) = -1
            ToAddInt(intAddNum, 1) = -1
            ToAddDates(intAddNum, 0) = Nothing
            ToAddDates(intAddNum, 1) = Nothing
            ToAddDates(intAddNum, 2) = Nothing

        End Try
        Return

    End Sub

    ''' <summary>
    ''' This gives a folder row the same date and attribute slots as a file row; there is no size,
    ''' so only slots 0-2 of ToAddDates and slot 4 of ToAddString change.
    ''' </summary>
    Public Sub GetFolderAttributes(ByVal strFolder)
        Try
            Dim diFolder As New System.IO.DirectoryInfo(strFolder)
            ToAddDates(intAddNum, 0) = diFolder.CreationTime
            ToAddDates(intAddNum, 1) = diFolder.LastWriteTime
            ToAddDates(intAddNum, 2) = diFolder.LastAccessTime
            ToAddString(intAddNum, 4) = ConvertAttributes(diFolder.Attributes)
        Catch ex As Exception
            ' On failure the folder row shows the same marker as an unreadable file, and its dates
            ' are cleared to Nothing.
            ToAddString(intAddNum, 4) = My.Resources.FP.Filepathtoolong
            ToAddDates(intAddNum, 0) = Nothing
            ToAddDates(intAddNum, 1) = Nothing
            ToAddDates(intAddNum, 2) = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' False where the folder's entries can't be listed, so it keeps its row and gets no children.
    ''' </summary>
    Public Function AccessFiles(ByVal strFolder) As Boolean
        Try
            ' The list itself is discarded; only whether the call throws matters. A backslash is
            ' added to a path with none, as in HandleFolder.
            System.IO.Directory.GetFileSystemEntries(strFolder & IIf(InStr(strFolder, "\") = 0, "\", ""))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The file is opened as a shell item; if the shell cannot parse the path, the row keeps no
    ''' metadata and GetMetaData2 is never reached.
    ''' </summary>
    Public Sub GetMetaData(ByVal strCurrentFile)
        Try
            ' MetaDataFile is a shared field, so GetMetaData2 works on the object set here, not on
            ' a parameter.
            MetaDataFile = ShellObject.FromParsingName(strCurrentFile)
        Catch ex As Exception
            Return
        End Try

        ' The group readers below read MetaDataFile2; each one writes only when its start column
        ' is non-zero.
        GetMetaData2()
    End Sub

#Region "Metadata"

    ''' <summary>
    ''' Each heading that AddTitles registered takes the display name the shell gives its property
    ''' (the heading without spaces, under System or one of its groups), else the FP text of that key.
    ''' </summary>
    Public Sub ImportHeadings(ByVal objSystem As Object)
        ' Resume Next is what makes the group search work: when a group has no property of that
        ' name, CallByName throws, the assignment is skipped, and myText keeps its empty value.
        On Error Resume Next
        Dim strName As String, myText As Object
        ' Iterating over a copy of the keys leaves the loop unaffected if ImportHeading changes
        ' FPD while it runs.
        For Each strHeading As String In FPD.Keys.ToList()
            ' Headings match shell property names once spaces are removed, e.g. "Camera Model"
            ' becomes "CameraModel".
            strName = Replace(strHeading, " ", "")
            myText = ""
            ' The groups are tried in this order and the first non-empty display name wins, so a
            ' name on System itself takes priority over the same name in a subgroup.
            For Each objGroup In {objSystem, objSystem.Document, objSystem.Photo, objSystem.GPS, objSystem.Image, objSystem.Media, objSystem.Audio, objSystem.Music, objSystem.Video, objSystem.RecordedTV}
                myText = CallByName(objGroup, strName, CallType.Get).Description.DisplayName
                If myText <> "" Then Exit For
            Next
            ' If no group has the property, myText is still "" and ImportHeading gets only the
            ' resource text looked up under the space-free key.
            ImportHeading(strHeading, myText, My.Resources.FP.ResourceManager.GetString(strName))
        Next
    End Sub

    ''' <summary>
    ''' Each Document property goes to a fixed offset from its group's start column. Under Resume
    ''' Next, a property that is missing or fails to convert leaves its cell unchanged and the next
    ''' line still runs.
    ''' </summary>
    Public Sub GetMetaDataDocument()
        On Error Resume Next
        ' A start of 0 means this group's columns are not in the sheet, so none of its properties
        ' are read.
        If startDocumentCommon <> 0 Then
            ToAddMetadataString(intAddNum, startDocumentCommon + 0) = MetaDataFile2.Document.ByteCount.Value
            ToAddMetadataString(intAddNum, startDocumentCommon + 1) = MetaDataFile2.Document.CharacterCount.Value
            ' Date properties go through ConvertDate before being stored, unlike the counts and
            ' names around them, which are stored as returned.
            ToAddMetadataString(intAddNum, startDocumentCommon + 2) = ConvertDate(MetaDataFile2.Document.DateCreated.Value)
            ToAddMetadataString(intAddNum, startDocumentCommon + 3) = ConvertDate(MetaDataFile2.Document.DatePrinted.Value)
            ToAddMetadataString(intAddNum, startDocumentCommon + 4) = ConvertDate(MetaDataFile2.Document.DateSaved.Value)
            ToAddMetadataString(intAddNum, startDocumentCommon + 5) = MetaDataFile2.Document.LastAuthor.Value
            ToAddMetadataString(intAddNum, startDocumentCommon + 6) = MetaDataFile2.Document.LineCount.Value
            ToAddMetadataString(intAddNum, startDocumentCommon + 7) = MetaDataFile2.Document.PageCount.Value
            ToAddMetadataString(intAddNum, startDocumentCommon + 8) = MetaDataFile2.Document.ParagraphCount.Value
            ToAddMetadataString(intAddNum, startDocumentCommon + 9) = MetaDataFile2.Document.WordCount.Value
        End If
        If startDocumentLessCommon <> 0 Then
            ToAddMetadataString(intAddNum, startDocumentLessCommon + 0) = MetaDataFile2.Document.ClientID.Value
            ' Contributor is passed as an object to AddValueAsObject together with its target
            ' cell, instead of being assigned like the single-valued properties.
            AddValueAsObject(ToAddMetadataString(intAddNum, startDocumentLessCommon + 1), MetaDataFile2.Document.Contributor.ValueAsObject)
            ToAddMetadataString(intAddNum, startDocumentLessCommon + 2) = MetaDataFile2.Document.Division.Value
            ToAddMetadataString(intAddNum, startDocumentLessCommon + 3) = MetaDataFile2.Document.DocumentID.Value
            ToAddMetadataString(intAddNum, startDocumentLessCommon + 4) = MetaDataFile2.Document.HiddenSlideCount.Value
            ToAddMetadataString(intAddNum, startDocumentLessCommon + 5) = MetaDataFile2.Document.Manager.Value
            ToAddMetadataString(intAddNum, startDocumentLessCommon + 6) = MetaDataFile2.Document.MultimediaClipCount.Value
            ToAddMetadataString(intAddNum, startDocumentLessCommon + 7) = MetaDataFile2.Document.NoteCount.Value
            ToAddMetadataString(intAddNum, startDocumentLessCommon + 8) = MetaDataFile2.Document.PresentationFormat.Value
            ToAddMetadataString(intAddNum, startDocumentLessCommon + 9) = MetaDataFile2.Document.RevisionNumber.Value
            ToAddMetadataString(intAddNum, startDocumentLessCommon + 10) = MetaDataFile2.Document.Security.Value
            ToAddMetadataString(intAddNum, startDocumentLessCommon + 11) = MetaDataFile2.Document.SlideCount.Value
            ToAddMetadataString(intAddNum, startDocumentLessCommon + 12) = MetaDataFile2.Document.Template.Value
            ' This treats the value as 100-nanosecond units and converts it to a fraction of a day
            ' for a spreadsheet time cell: 36,000,000,000 units / 10^7 = 3600 s = 1 hour, which
            ' gives 0.041666... days. An empty value is skipped and leaves the cell unchanged.
            If Not IsNothing(MetaDataFile2.Document.TotalEditingTime.Value) Then ToAddMetadataString(intAddNum, startDocumentLessCommon + 13) = MetaDataFile2.Document.TotalEditingTime.Value / 10000000 / 60 / 60 / 24
            ToAddMetadataString(intAddNum, startDocumentLessCommon + 14) = MetaDataFile2.Document.Version.Value
        End If
    End Sub

    ''' <summary>
    ''' There is one block of 14 image properties at offsets 0-13 from startImage. The offsets must
    ''' match the order of the headings in those columns.
    ''' </summary>
    Public Sub GetMetaDataImage()
        On Error Resume Next
        ' With startImage 0, image columns are absent and nothing is read.
        If startImage <> 0 Then
            ToAddMetadataString(intAddNum, startImage + 0) = MetaDataFile2.Image.BitDepth.Value
            ToAddMetadataString(intAddNum, startImage + 1) = MetaDataFile2.Image.ColorSpace.Value
            ToAddMetadataString(intAddNum, startImage + 2) = MetaDataFile2.Image.CompressedBitsPerPixel.Value
            ToAddMetadataString(intAddNum, startImage + 3) = MetaDataFile2.Image.CompressedBitsPerPixelDenominator.Value
            ToAddMetadataString(intAddNum, startImage + 4) = MetaDataFile2.Image.CompressedBitsPerPixelNumerator.Value
            ToAddMetadataString(intAddNum, startImage + 5) = MetaDataFile2.Image.Compression.Value
            ToAddMetadataString(intAddNum, startImage + 6) = MetaDataFile2.Image.CompressionText.Value
            ToAddMetadataString(intAddNum, startImage + 7) = MetaDataFile2.Image.Dimensions.Value
            ToAddMetadataString(intAddNum, startImage + 8) = MetaDataFile2.Image.HorizontalResolution.Value
            ToAddMetadataString(intAddNum, startImage + 9) = MetaDataFile2.Image.HorizontalSize.Value
            ToAddMetadataString(intAddNum, startImage + 10) = MetaDataFile2.Image.ImageID.Value
            ToAddMetadataString(intAddNum, startImage + 11) = MetaDataFile2.Image.ResolutionUnit.Value
            ToAddMetadataString(intAddNum, startImage + 12) = MetaDataFile2.Image.VerticalResolution.Value
            ToAddMetadataString(intAddNum, startImage + 13) = MetaDataFile2.Image.VerticalSize.Value
        End If
    End Sub

    ''' <summary>
    ''' This fills three independent Photo groups, each with its own start column: common settings,
    ''' less common ones and GPS. Any of them can be turned off by a start of 0.
    ''' </summary>
    Public Sub GetMetaDataPhoto()
        On Error Resume Next
        If startPhotoCommon <> 0 Then
            ToAddMetadataString(intAddNum, startPhotoCommon + 0) = MetaDataFile2.Photo.Aperture.Value
            ToAddMetadataString(intAddNum, startPhotoCommon + 1) = MetaDataFile2.Photo.Brightness.Value
            ToAddMetadataString(intAddNum, startPhotoCommon + 2) = MetaDataFile2.Photo.CameraManufacturer.Value
            ToAddMetadataString(intAddNum, startPhotoCommon + 3) = MetaDataFile2.Photo.CameraModel.Value
            ToAddMetadataString(intAddNum, startPhotoCommon + 4) = MetaDataFile2.Photo.CameraSerialNumber.Value
            ' DateTaken is the only date in the common photo block and goes through ConvertDate.
            ToAddMetadataString(intAddNum, startPhotoCommon + 5) = ConvertDate(MetaDataFile2.Photo.DateTaken.Value)
            ToAddMetadataString(intAddNum, startPhotoCommon + 6) = MetaDataFile2.Photo.DigitalZoom.Value
            ToAddMetadataString(intAddNum, startPhotoCommon + 7) = MetaDataFile2.Photo.ExposureBias.Value
            ToAddMetadataString(intAddNum, startPhotoCommon + 8) = MetaDataFile2.Photo.ExposureIndex.Value
            ToAddMetadataString(intAddNum, startPhotoCommon + 9) = MetaDataFile2.Photo.Flash.Value
            ToAddMetadataString(intAddNum, startPhotoCommon + 10) = MetaDataFile2.Photo.FNumber.Value
            ToAddMetadataString(intAddNum, startPhotoCommon + 11) = MetaDataFile2.Photo.FocalLength.Value
        End If
        ' The less common block runs from offset 0 to 72. Multi-valued items such as Event,
        ' MakerNote, PeopleNames and TagViewAggregate go through AddValueAsObject.
        If startPhotoLessCommon <> 0 Then
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 0) = MetaDataFile2.Photo.ApertureDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 1) = MetaDataFile2.Photo.ApertureNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 2) = MetaDataFile2.Photo.BrightnessDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 3) = MetaDataFile2.Photo.BrightnessNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 4) = MetaDataFile2.Photo.Contrast.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 5) = MetaDataFile2.Photo.ContrastText.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 6) = MetaDataFile2.Photo.DigitalZoomDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 7) = MetaDataFile2.Photo.DigitalZoomNumerator.Value
            ' Event is taken as an object and handed to AddValueAsObject with its cell, unlike the
            ' plain .Value reads around it.
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoLessCommon + 8), MetaDataFile2.Photo.Event.ValueAsObject)
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 9) = MetaDataFile2.Photo.EXIFVersion.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 10) = MetaDataFile2.Photo.ExposureBiasDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 11) = MetaDataFile2.Photo.ExposureBiasNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 12) = MetaDataFile2.Photo.ExposureIndexDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 13) = MetaDataFile2.Photo.ExposureIndexNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 14) = MetaDataFile2.Photo.ExposureProgram.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 15) = MetaDataFile2.Photo.ExposureProgramText.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 16) = MetaDataFile2.Photo.ExposureTime.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 17) = MetaDataFile2.Photo.ExposureTimeDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 18) = MetaDataFile2.Photo.ExposureTimeNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 19) = MetaDataFile2.Photo.FlashEnergy.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 20) = MetaDataFile2.Photo.FlashEnergyDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 21) = MetaDataFile2.Photo.FlashEnergyNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 22) = MetaDataFile2.Photo.FlashManufacturer.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 23) = MetaDataFile2.Photo.FlashModel.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 24) = MetaDataFile2.Photo.FlashText.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 25) = MetaDataFile2.Photo.FNumberDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 26) = MetaDataFile2.Photo.FNumberNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 27) = MetaDataFile2.Photo.FocalLengthDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 28) = MetaDataFile2.Photo.FocalLengthInFilm.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 29) = MetaDataFile2.Photo.FocalLengthNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 30) = MetaDataFile2.Photo.FocalPlaneXResolution.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 31) = MetaDataFile2.Photo.FocalPlaneXResolutionDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 32) = MetaDataFile2.Photo.FocalPlaneXResolutionNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 33) = MetaDataFile2.Photo.FocalPlaneYResolution.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 34) = MetaDataFile2.Photo.FocalPlaneYResolutionDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 35) = MetaDataFile2.Photo.FocalPlaneYResolutionNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 36) = MetaDataFile2.Photo.GainControl.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 37) = MetaDataFile2.Photo.GainControlDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 38) = MetaDataFile2.Photo.GainControlNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 39) = MetaDataFile2.Photo.GainControlText.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 40) = MetaDataFile2.Photo.ISOSpeed.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 41) = MetaDataFile2.Photo.LensManufacturer.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 42) = MetaDataFile2.Photo.LensModel.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 43) = MetaDataFile2.Photo.LightSource.Value
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoLessCommon + 44), MetaDataFile2.Photo.MakerNote.ValueAsObject)
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 45) = MetaDataFile2.Photo.MakerNoteOffset.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 46) = MetaDataFile2.Photo.MaxAperture.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 47) = MetaDataFile2.Photo.MaxApertureDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 48) = MetaDataFile2.Photo.MaxApertureNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 49) = MetaDataFile2.Photo.MeteringMode.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 50) = MetaDataFile2.Photo.MeteringModeText.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 51) = MetaDataFile2.Photo.Orientation.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 52) = MetaDataFile2.Photo.OrientationText.Value
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoLessCommon + 53), MetaDataFile2.Photo.PeopleNames.ValueAsObject)
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 54) = MetaDataFile2.Photo.PhotometricInterpretation.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 55) = MetaDataFile2.Photo.PhotometricInterpretationText.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 56) = MetaDataFile2.Photo.ProgramMode.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 57) = MetaDataFile2.Photo.ProgramModeText.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 58) = MetaDataFile2.Photo.RelatedSoundFile.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 59) = MetaDataFile2.Photo.Saturation.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 60) = MetaDataFile2.Photo.SaturationText.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 61) = MetaDataFile2.Photo.Sharpness.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 62) = MetaDataFile2.Photo.SharpnessText.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 63) = MetaDataFile2.Photo.ShutterSpeed.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 64) = MetaDataFile2.Photo.ShutterSpeedDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 65) = MetaDataFile2.Photo.ShutterSpeedNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 66) = MetaDataFile2.Photo.SubjectDistance.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 67) = MetaDataFile2.Photo.SubjectDistanceDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 68) = MetaDataFile2.Photo.SubjectDistanceNumerator.Value
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoLessCommon + 69), MetaDataFile2.Photo.TagViewAggregate.ValueAsObject)
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 70) = MetaDataFile2.Photo.TranscodedForSync.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 71) = MetaDataFile2.Photo.WhiteBalance.Value
            ToAddMetadataString(intAddNum, startPhotoLessCommon + 72) = MetaDataFile2.Photo.WhiteBalanceText.Value
        End If
        ' Offsets 0-3 hold the raw latitude, longitude and their reference letters, and 4-6 hold
        ' the derived signed decimals and the pair. Offset 7 is left for a formula, and 8 onward
        ' are the remaining raw GPS fields.
        If startPhotoGPS <> 0 Then
            ' The raw coordinate objects go through AddValueAsObject; the signed decimal form is
            ' worked out separately from the same values below.
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoGPS + 0), MetaDataFile2.GPS.Latitude.ValueAsObject)
            ToAddMetadataString(intAddNum, startPhotoGPS + 1) = MetaDataFile2.GPS.LatitudeRef.Value
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoGPS + 2), MetaDataFile2.GPS.Longitude.ValueAsObject)
            ToAddMetadataString(intAddNum, startPhotoGPS + 3) = MetaDataFile2.GPS.LongitudeRef.Value
            ' AddGPSAsObject leaves -2000 when there is no coordinate, so only a real one is written.
            AddGPSAsObject(dblLatitude, MetaDataFile2.GPS.Latitude.ValueAsObject)
            AddGPSAsObject(dblLongitude, MetaDataFile2.GPS.Longitude.ValueAsObject)
            ' A southern reference makes the latitude negative, so 51.5 with "S" becomes -51.5;
            ' the sentinel is tested first so -2000 is never flipped.
            If dblLatitude <> -2000 And MetaDataFile2.GPS.LatitudeRef.Value = "S" Then dblLatitude = -dblLatitude
            If dblLongitude <> -2000 And MetaDataFile2.GPS.LongitudeRef.Value = "W" Then dblLongitude = -dblLongitude
            ' Offsets 4 and 5 take the signed decimals only when a real coordinate was found,
            ' otherwise those cells are left as they are.
            If dblLatitude <> -2000 Then ToAddMetadataString(intAddNum, startPhotoGPS + 4) = dblLatitude
            If dblLongitude <> -2000 Then ToAddMetadataString(intAddNum, startPhotoGPS + 5) = dblLongitude
            ' The maps link needs "." decimals whatever the locale.
            If dblLatitude <> -2000 And dblLongitude <> -2000 Then ToAddMetadataString(intAddNum, startPhotoGPS + 6) = dblLatitude.ToString(Globalization.CultureInfo.InvariantCulture) & "," & dblLongitude.ToString(Globalization.CultureInfo.InvariantCulture)
            ' Offset 7 (Open in Google Maps) is the formula EndFormatting writes when HasGPS is set.
            ToAddMetadataString(intAddNum, startPhotoGPS + 8) = MetaDataFile2.GPS.Altitude.Value
            ' The rational parts of each GPS value are stored as raw denominator and numerator
            ' columns next to the combined value.
            ToAddMetadataString(intAddNum, startPhotoGPS + 9) = MetaDataFile2.GPS.AltitudeDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 10) = MetaDataFile2.GPS.AltitudeNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 11) = MetaDataFile2.GPS.AltitudeRef.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 12) = MetaDataFile2.GPS.AreaInformation.Value
            ' The GPS date is converted with ConvertDate like the other date columns.
            ToAddMetadataString(intAddNum, startPhotoGPS + 13) = ConvertDate(MetaDataFile2.GPS.Date.Value)
            ToAddMetadataString(intAddNum, startPhotoGPS + 14) = MetaDataFile2.GPS.DestBearing.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 15) = MetaDataFile2.GPS.DestBearingDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 16) = MetaDataFile2.GPS.DestBearingNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 17) = MetaDataFile2.GPS.DestBearingRef.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 18) = MetaDataFile2.GPS.DestDistance.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 19) = MetaDataFile2.GPS.DestDistanceDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 20) = MetaDataFile2.GPS.DestDistanceNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 21) = MetaDataFile2.GPS.DestDistanceRef.Value
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoGPS + 22), MetaDataFile2.GPS.DestLatitude.ValueAsObject)
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoGPS + 23), MetaDataFile2.GPS.DestLatitudeDenominator.ValueAsObject)
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoGPS + 24), MetaDataFile2.GPS.DestLatitudeNumerator.ValueAsObject)
            ToAddMetadataString(intAddNum, startPhotoGPS + 25) = MetaDataFile2.GPS.DestLatitudeRef.Value
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoGPS + 26), MetaDataFile2.GPS.DestLongitude.ValueAsObject)
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoGPS + 27), MetaDataFile2.GPS.DestLongitudeDenominator.ValueAsObject)
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoGPS + 28), MetaDataFile2.GPS.DestLongitudeNumerator.ValueAsObject)
            ToAddMetadataString(intAddNum, startPhotoGPS + 29) = MetaDataFile2.GPS.DestLongitudeRef.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 30) = MetaDataFile2.GPS.Differential.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 31) = MetaDataFile2.GPS.DOP.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 32) = MetaDataFile2.GPS.DOPDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 33) = MetaDataFile2.GPS.DOPNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 34) = MetaDataFile2.GPS.ImgDirection.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 35) = MetaDataFile2.GPS.ImgDirectionDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 36) = MetaDataFile2.GPS.ImgDirectionNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 37) = MetaDataFile2.GPS.ImgDirectionRef.Value
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoGPS + 38), MetaDataFile2.GPS.LatitudeDenominator.ValueAsObject)
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoGPS + 39), MetaDataFile2.GPS.LatitudeNumerator.ValueAsObject)
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoGPS + 40), MetaDataFile2.GPS.LongitudeDenominator.ValueAsObject)
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoGPS + 41), MetaDataFile2.GPS.LongitudeNumerator.ValueAsObject)
            ToAddMetadataString(intAddNum, startPhotoGPS + 42) = MetaDataFile2.GPS.MapDatum.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 43) = MetaDataFile2.GPS.MeasureMode.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 44) = MetaDataFile2.GPS.ProcessingMethod.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 45) = MetaDataFile2.GPS.Satellites.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 46) = MetaDataFile2.GPS.Speed.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 47) = MetaDataFile2.GPS.SpeedDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 48) = MetaDataFile2.GPS.SpeedNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 49) = MetaDataFile2.GPS.SpeedRef.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 50) = MetaDataFile2.GPS.Status.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 51) = MetaDataFile2.GPS.Track.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 52) = MetaDataFile2.GPS.TrackDenominator.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 53) = MetaDataFile2.GPS.TrackNumerator.Value
            ToAddMetadataString(intAddNum, startPhotoGPS + 54) = MetaDataFile2.GPS.TrackRef.Value
            AddValueAsObject(ToAddMetadataString(intAddNum, startPhotoGPS + 55), MetaDataFile2.GPS.VersionID.ValueAsObject)
        End If
    End Sub

    ''' <summary>
    ''' There are 10 audio properties at offsets 0-9 from startAudio; a start of 0 skips the block.
    ''' </summary>
    Public Sub GetMetaDataAudio()
        On Error Resume Next
        If startAudio <> 0 Then
            ToAddMetadataString(intAddNum, startAudio + 0) = MetaDataFile2.Audio.ChannelCount.Value
            ToAddMetadataString(intAddNum, startAudio + 1) = MetaDataFile2.Audio.Compression.Value
            ToAddMetadataString(intAddNum, startAudio + 2) = MetaDataFile2.Audio.EncodingBitrate.Value
            ToAddMetadataString(intAddNum, startAudio + 3) = MetaDataFile2.Audio.Format.Value
            ToAddMetadataString(intAddNum, startAudio + 4) = MetaDataFile2.Audio.IsVariableBitRate.Value
            ToAddMetadataString(intAddNum, startAudio + 5) = MetaDataFile2.Audio.PeakValue.Value
            ToAddMetadataString(intAddNum, startAudio + 6) = MetaDataFile2.Audio.SampleRate.Value
            ToAddMetadataString(intAddNum, startAudio + 7) = MetaDataFile2.Audio.SampleSize.Value
            ToAddMetadataString(intAddNum, startAudio + 8) = MetaDataFile2.Audio.StreamName.Value
            ToAddMetadataString(intAddNum, startAudio + 9) = MetaDataFile2.Audio.StreamNumber.Value
        End If
    End Sub

    ''' <summary>
    ''' There are 18 music properties at offsets 0-17 from startMusic. Artist, Composer, Conductor,
    ''' Genre and SynchronizedLyrics are taken as objects through AddValueAsObject.
    ''' </summary>
    Public Sub GetMetaDataMusic()
        On Error Resume Next
        If startMusic <> 0 Then
            ToAddMetadataString(intAddNum, startMusic + 0) = MetaDataFile2.Music.AlbumArtist.Value
            ToAddMetadataString(intAddNum, startMusic + 1) = MetaDataFile2.Music.AlbumID.Value
            ToAddMetadataString(intAddNum, startMusic + 2) = MetaDataFile2.Music.AlbumTitle.Value
            ' Artist is read through ValueAsObject, not .Value, and stored via AddValueAsObject.
            AddValueAsObject(ToAddMetadataString(intAddNum, startMusic + 3), MetaDataFile2.Music.Artist.ValueAsObject)
            ToAddMetadataString(intAddNum, startMusic + 4) = MetaDataFile2.Music.BeatsPerMinute.Value
            AddValueAsObject(ToAddMetadataString(intAddNum, startMusic + 5), MetaDataFile2.Music.Composer.ValueAsObject)
            AddValueAsObject(ToAddMetadataString(intAddNum, startMusic + 6), MetaDataFile2.Music.Conductor.ValueAsObject)
            ToAddMetadataString(intAddNum, startMusic + 7) = MetaDataFile2.Music.ContentGroupDescription.Value
            ToAddMetadataString(intAddNum, startMusic + 8) = MetaDataFile2.Music.DisplayArtist.Value
            AddValueAsObject(ToAddMetadataString(intAddNum, startMusic + 9), MetaDataFile2.Music.Genre.ValueAsObject)
            ToAddMetadataString(intAddNum, startMusic + 10) = MetaDataFile2.Music.InitialKey.Value
            ToAddMetadataString(intAddNum, startMusic + 11) = MetaDataFile2.Music.IsCompilation.Value
            ToAddMetadataString(intAddNum, startMusic + 12) = MetaDataFile2.Music.Lyrics.Value
            ToAddMetadataString(intAddNum, startMusic + 13) = MetaDataFile2.Music.Mood.Value
            ToAddMetadataString(intAddNum, startMusic + 14) = MetaDataFile2.Music.PartOfSet.Value
            ToAddMetadataString(intAddNum, startMusic + 15) = MetaDataFile2.Music.Period.Value
            AddValueAsObject(ToAddMetadataString(intAddNum, startMusic + 16), MetaDataFile2.Music.SynchronizedLyrics.ValueAsObject)
            ToAddMetadataString(intAddNum, startMusic + 17) = MetaDataFile2.Music.TrackNumber.Value
        End If
    End Sub

    ''' <summary>
    ''' There are 32 media properties at offsets 0-31 from startMedia. Dates use ConvertDate and
    ''' Duration is turned into days.
    ''' </summary>
    Public Sub GetMetaDataMedia()
        On Error Resume Next
        If startMedia <> 0 Then
            ToAddMetadataString(intAddNum, startMedia + 0) = MetaDataFile2.Media.AuthorUrl.Value
            ToAddMetadataString(intAddNum, startMedia + 1) = MetaDataFile2.Media.AverageLevel.Value
            ToAddMetadataString(intAddNum, startMedia + 2) = MetaDataFile2.Media.ClassPrimaryID.Value
            ToAddMetadataString(intAddNum, startMedia + 3) = MetaDataFile2.Media.ClassSecondaryID.Value
            ToAddMetadataString(intAddNum, startMedia + 4) = MetaDataFile2.Media.CollectionGroupID.Value
            ToAddMetadataString(intAddNum, startMedia + 5) = MetaDataFile2.Media.CollectionID.Value
            ToAddMetadataString(intAddNum, startMedia + 6) = MetaDataFile2.Media.ContentDistributor.Value
            ToAddMetadataString(intAddNum, startMedia + 7) = MetaDataFile2.Media.ContentID.Value
            ToAddMetadataString(intAddNum, startMedia + 8) = MetaDataFile2.Media.CreatorApplication.Value
            ToAddMetadataString(intAddNum, startMedia + 9) = MetaDataFile2.Media.CreatorApplicationVersion.Value
            ToAddMetadataString(intAddNum, startMedia + 10) = ConvertDate(MetaDataFile2.Media.DateEncoded.Value)
            ToAddMetadataString(intAddNum, startMedia + 11) = ConvertDate(MetaDataFile2.Media.DateReleased.Value)
            ' Duration gets the same conversion as TotalEditingTime: for example, 3 minutes =
            ' 1,800,000,000 units / 10^7 = 180 s, which gives 0.0020833... days. An empty duration
            ' is skipped.
            If Not IsNothing(MetaDataFile2.Media.Duration.Value) Then ToAddMetadataString(intAddNum, startMedia + 12) = MetaDataFile2.Media.Duration.Value / 10000000 / 60 / 60 / 24
            ToAddMetadataString(intAddNum, startMedia + 13) = MetaDataFile2.Media.DVDID.Value
            ToAddMetadataString(intAddNum, startMedia + 14) = MetaDataFile2.Media.EncodedBy.Value
            ToAddMetadataString(intAddNum, startMedia + 15) = MetaDataFile2.Media.EncodingSettings.Value
            ToAddMetadataString(intAddNum, startMedia + 16) = MetaDataFile2.Media.FrameCount.Value
            ToAddMetadataString(intAddNum, startMedia + 17) = MetaDataFile2.Media.MCDI.Value
            ToAddMetadataString(intAddNum, startMedia + 18) = MetaDataFile2.Media.MetadataContentProvider.Value
            AddValueAsObject(ToAddMetadataString(intAddNum, startMedia + 19), MetaDataFile2.Media.Producer.ValueAsObject)
            ToAddMetadataString(intAddNum, startMedia + 20) = MetaDataFile2.Media.PromotionUrl.Value
            ToAddMetadataString(intAddNum, startMedia + 21) = MetaDataFile2.Media.ProtectionType.Value
            ToAddMetadataString(intAddNum, startMedia + 22) = MetaDataFile2.Media.ProviderRating.Value
            ToAddMetadataString(intAddNum, startMedia + 23) = MetaDataFile2.Media.ProviderStyle.Value
            ToAddMetadataString(intAddNum, startMedia + 24) = MetaDataFile2.Media.Publisher.Value
            ToAddMetadataString(intAddNum, startMedia + 25) = MetaDataFile2.Media.SubscriptionContentId.Value
            ToAddMetadataString(intAddNum, startMedia + 26) = MetaDataFile2.Media.SubTitle.Value
            ToAddMetadataString(intAddNum, startMedia + 27) = MetaDataFile2.Media.UniqueFileIdentifier.Value
            ToAddMetadataString(intAddNum, startMedia + 28) = MetaDataFile2.Media.UserNoAutoInfo.Value
            ToAddMetadataString(intAddNum, startMedia + 29) = MetaDataFile2.Media.UserWebUrl.Value
            AddValueAsObject(ToAddMetadataString(intAddNum, startMedia + 30), MetaDataFile2.Media.Writer.ValueAsObject)
            ToAddMetadataString(intAddNum, startMedia + 31) = MetaDataFile2.Media.Year.Value
        End If
    End Sub

    ''' <summary>
    ''' This fills two independent groups, Video at startVideo (offsets 0-13) and RecordedTV at
    ''' startRecordedTV (offsets 0-15), each skipped when its start is 0.
    ''' </summary>
    Public Sub GetMetaDataVideo()
        On Error Resume Next
        If startVideo <> 0 Then
            ToAddMetadataString(intAddNum, startVideo + 0) = MetaDataFile2.Video.Compression.Value
            AddValueAsObject(ToAddMetadataString(intAddNum, startVideo + 1), MetaDataFile2.Video.Director.ValueAsObject)
            ToAddMetadataString(intAddNum, startVideo + 2) = MetaDataFile2.Video.EncodingBitrate.Value
            ToAddMetadataString(intAddNum, startVideo + 3) = MetaDataFile2.Video.FourCC.Value
            ToAddMetadataString(intAddNum, startVideo + 4) = MetaDataFile2.Video.FrameHeight.Value
            ToAddMetadataString(intAddNum, startVideo + 5) = MetaDataFile2.Video.FrameRate.Value
            ToAddMetadataString(intAddNum, startVideo + 6) = MetaDataFile2.Video.FrameWidth.Value
            ToAddMetadataString(intAddNum, startVideo + 7) = MetaDataFile2.Video.HorizontalAspectRatio.Value
            ToAddMetadataString(intAddNum, startVideo + 8) = MetaDataFile2.Video.SampleSize.Value
            ToAddMetadataString(intAddNum, startVideo + 9) = MetaDataFile2.Video.StreamName.Value
            ToAddMetadataString(intAddNum, startVideo + 10) = MetaDataFile2.Video.StreamNumber.Value
            ToAddMetadataString(intAddNum, startVideo + 11) = MetaDataFile2.Video.TotalBitrate.Value
            ToAddMetadataString(intAddNum, startVideo + 12) = MetaDataFile2.Video.TranscodedForSync.Value
            ToAddMetadataString(intAddNum, startVideo + 13) = MetaDataFile2.Video.VerticalAspectRatio.Value
        End If
        ' The RecordedTV block is read even when the Video block is off, because it depends only
        ' on its own start column.
        If startRecordedTV <> 0 Then
            ToAddMetadataString(intAddNum, startRecordedTV + 0) = MetaDataFile2.RecordedTV.ChannelNumber.Value
            ToAddMetadataString(intAddNum, startRecordedTV + 1) = MetaDataFile2.RecordedTV.Credits.Value
            ' DateContentExpires is passed through ConvertDate. The other RecordedTV values are
            ' stored as returned.
            ToAddMetadataString(intAddNum, startRecordedTV + 2) = ConvertDate(MetaDataFile2.RecordedTV.DateContentExpires.Value)
            ToAddMetadataString(intAddNum, startRecordedTV + 3) = MetaDataFile2.RecordedTV.EpisodeName.Value
            ToAddMetadataString(intAddNum, startRecordedTV + 4) = MetaDataFile2.RecordedTV.IsATSCContent.Value
            ToAddMetadataString(intAddNum, startRecordedTV + 5) = MetaDataFile2.RecordedTV.IsClosedCaptioningAvailable.Value
            ToAddMetadataString(intAddNum, startRecordedTV + 6) = MetaDataFile2.RecordedTV.IsDTVContent.Value
            ToAddMetadataString(intAddNum, startRecordedTV + 7) = MetaDataFile2.RecordedTV.IsHDContent.Value
            ToAddMetadataString(intAddNum, startRecordedTV + 8) = MetaDataFile2.RecordedTV.IsRepeatBroadcast.Value
            ToAddMetadataString(intAddNum, startRecordedTV + 9) = MetaDataFile2.RecordedTV.IsSAP.Value
            ToAddMetadataString(intAddNum, startRecordedTV + 10) = MetaDataFile2.RecordedTV.NetworkAffiliation.Value
            ToAddMetadataString(intAddNum, startRecordedTV + 11) = MetaDataFile2.RecordedTV.OriginalBroadcastDate.Value
            ToAddMetadataString(intAddNum, startRecordedTV + 12) = MetaDataFile2.RecordedTV.ProgramDescription.Value
            ToAddMetadataString(intAddNum, startRecordedTV + 13) = MetaDataFile2.RecordedTV.RecordingTime.Value
            ToAddMetadataString(intAddNum, startRecordedTV + 14) = MetaDataFile2.RecordedTV.StationCallSign.Value
            ToAddMetadataString(intAddNum, startRecordedTV + 15) = MetaDataFile2.RecordedTV.StationName.Value
        End If
    End Sub

#End Region

End Class
