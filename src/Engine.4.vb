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

        CurrentPath = My.Resources.FP.Nowcataloguing & " " & strFolder
        UpdateForm()

        Dim intFile As Long

        'Is it a Folder
        With xlApp
            lngDirectories = lngDirectories + 1
            RowsToHighlight(lngDirectories, 1) = lngRowVirtual
            ' Indent depth stored for highlighting is capped at 14.
            If intIndent > 14 Then
                RowsToHighlight(lngDirectories, 2) = 14
            Else
                RowsToHighlight(lngDirectories, 2) = intIndent
            End If
            If intIndent > lngmaxIndent Then lngmaxIndent = intIndent
            ToAddString(intAddNum, 0) = lngRowVirtual - lngTitle
            ' Strips the root path Args. With Args "C:\Data" (length 7) and folder "C:\Data\Sub",
            ' reading starts at position 9 and gives "\Sub". A root Args starts one position
            ' earlier.
            ToAddString(intAddNum, 1) = "\" & Mid(strFolder, Len(Args) + IIf(blnIsRoot, 1, 2), 999)
            'Excel Specials
            On Error Resume Next
            ToAddString(intAddNum, 3) = My.Resources.FP.Folder

            ToAddString(intAddNum, 5) = strFolder
            If Mid(strFolder, Len(Args) + IIf(blnIsRoot, 0, 1), 999) = "" Then
                ToAddString(intAddNum, 6) = "\"
            Else
                ToAddString(intAddNum, 6) = Mid(strFolder, Len(Args) + IIf(blnIsRoot, 0, 1), 999) & "\"
                ' Removes a doubled trailing backslash left when the relative path already ended
                ' in "\".
                If Mid(ToAddString(intAddNum, 6), Len(ToAddString(intAddNum, 6)) - 1, 2) = "\\" Then ToAddString(intAddNum, 6) = Mid(ToAddString(intAddNum, 6), 1, Len(ToAddString(intAddNum, 6)) - 1)
            End If
            ToAddInt(intAddNum, 1) = intIndent
            GetFolderAttributes(strFolder)


            On Error GoTo 0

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
            lngRowFolder = lngRowVirtual
            If intIndent < 2 Then lngRowFolderIndentFrom = lngRowVirtual
            lngFolderCount = lngFolderCount + 1

            ' Skips the folder path and its separator. For example, folder "C:\A" has length 4, so
            ' file "C:\A\x.txt" is read from position 6, giving "x.txt".
            FolPathLength = Len(strFolder) + 2
            blnAccess = AccessFiles(strFolder)
            If blnAccess Then

                'and all files
                intFileLimit = 1500
                ReDim strFiles(intFileLimit)
                lngFileCounter = 1
                ' A bare drive such as "C:" gets a "\" so the drive root is listed, not that
                ' drive's current directory.
                For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                    strFolder & IIf(InStr(CStr(strFolder), "\") = 0, "\", ""))

                    strFiles(lngFileCounter) = foundFile
                    lngFileCounter += 1
                    ' The array grows before the last slot is used: first to 6500, then by another
                    ' 5000 each time.
                    If lngFileCounter = intFileLimit Then
                        intFileLimit += 5000
                        ReDim Preserve strFiles(intFileLimit)
                        UpdateForm()
                    End If
                Next
                lngFileCount = lngFileCounter - 1

                ReDim Preserve strFiles(lngFileCount)

                ' Slot 0 stays Nothing. Nothing sorts before any string, so the names stay in
                ' slots 1 to lngFileCount.
                Array.Sort(strFiles)

                For intFile = 1 To lngFileCount
                    strCurrentFile = strFiles(intFile)

                    ToAddString(intAddNum, 0) = lngRowVirtual - lngTitle
                    ToAddString(intAddNum, 1) = Mid(strCurrentFile, FolPathLength, 999)
                    ToAddString(intAddNum, 2) = ""
                    ToAddString(intAddNum, 5) = strCurrentFile
                    GetFileAttributes(strCurrentFile, intIndent)

                    If Mid(strFolder, Len(Args) + IIf(blnIsRoot, 0, 1), 999) = "" Then
                        ToAddString(intAddNum, 6) = "\"
                    Else
                        ToAddString(intAddNum, 6) = Mid(strFolder, Len(Args) + IIf(blnIsRoot, 0, 1), 999) & "\"
                        If Mid(ToAddString(intAddNum, 6), Len(ToAddString(intAddNum, 6)) - 1, 2) = "\\" _
                        Then ToAddString(intAddNum, 6) = Mid(ToAddString(intAddNum, 6), 1, Len(ToAddString(intAddNum, 6)) - 1)
                    End If


                    'Start Metadata
                    If (startstart <> startMeta - 1) Then
                        GetMetaData(strCurrentFile)
                    End If
                    'End Metadata

                    NextLine(False)

                    ' Cancelling here skips grouping this folder and all of its subfolders.
                    If myShouldCancel Then Exit Sub
                Next intFile
            End If
            ' When no file rows were added, lngRowFolder still equals lngRowVirtual and nothing is
            ' grouped. File rows sit one indent step deeper than their folder.
            If lngRowFolder <> lngRowVirtual Then

                .Rows(lngRowFolder + 0 & ":" & lngRowVirtual - 1).Group
                .range(.Cells(lngRowFolder, 2), .Cells(lngRowVirtual, 2)). _
                    IndentLevel = intIndent * 2 + 2
            End If
        End With

        ShouldIUpdateForm()
        If blnAccess Then
            lngFileCount = My.Computer.FileSystem.GetDirectories( _
                strFolder & IIf(InStr(CStr(strFolder), "\") = 0, "\", "")).Count

            ' Local array, not the strFiles field, because each recursive HandleFolder call
            ' refills that field and would overwrite this subfolder list.
            Dim strFiles(lngFileCount)
            lngFileCounter = 1

            For Each foundFile As String In My.Computer.FileSystem.GetDirectories(strFolder & IIf(InStr(CStr(strFolder), "\") = 0, "\", ""))
                strFiles(lngFileCounter) = foundFile
                lngFileCounter += 1
            Next
            Array.Sort(strFiles)

            ' The loop bound is read once, so recursive calls that change lngFileCount do not
            ' shorten or extend this loop.
            For intFile = 1 To lngFileCount
                HandleFolder(strFiles(intFile), intIndent + 1)
                If myShouldCancel Then Exit For
            Next
        End If
        ' A depth-1 folder's whole subtree, from the row saved when intIndent < 2, becomes one
        ' outline group. Deeper folders never move that start row.
        If intIndent = 1 And lngRowVirtual <> lngRowFolderIndentFrom Then
            xlApp.Rows(lngRowFolderIndentFrom + 0 & ":" & lngRowVirtual - 1).Group
            lngRowFolder = 0
        End If
        If intIndent = 1 And lngRowFolder <> lngRowActual Then
            lngRowFolder = 0
        End If

    End Sub

    Public Sub ShouldIUpdateForm()

        timTime2 = Now
        timResult = timTime2 - timTime3
        ' Compares only the seconds component of the elapsed time.
        If timResult.Duration.Seconds > 1 Then
            UpdateForm()
        End If

    End Sub

    Public Sub GetFileAttributes(ByVal strCurrentFile, ByVal intIndent)


        Try

            fiCurrentFile = New System.IO.FileInfo(strCurrentFile)

            lngFileSize = fiCurrentFile.Length

            ' Sizes above the Int32 maximum go to ToAddLong. For example, 3,221,225,472 bytes is
            ' stored there and ToAddLongUsed is set.
            If lngFileSize > 2147483647 Then
                ToAddLong(intAddNum, 0) = lngFileSize
                ToAddLongUsed = True
            Else
                ToAddInt(intAddNum, 0) = lngFileSize
            End If

            ToAddInt(intAddNum, 1) = intIndent + 1

            ToAddDates(intAddNum, 0) = fiCurrentFile.CreationTime
            ToAddDates(intAddNum, 1) = fiCurrentFile.LastWriteTime
            ToAddDates(intAddNum, 2) = fiCurrentFile.LastAccessTime
            ToAddString(intAddNum, 3) = fiCurrentFile.Extension
            Dim strOutPut As String = ConvertAttributes(fiCurrentFile.Attributes)
            ToAddString(intAddNum, 4) = strOutPut

        Catch ex As Exception
            ' Any failure ends here, not only a long path. The row then gets -1 for size and
            ' indent, and empty dates.
            ToAddString(intAddNum, 4) = My.Resources.FP.Filepathtoolong

            ToAddInt(intAddNum, 0) = -1
            ToAddInt(intAddNum, 1) = -1
            ToAddDates(intAddNum, 0) = Nothing
            ToAddDates(intAddNum, 1) = Nothing
            ToAddDates(intAddNum, 2) = Nothing

        End Try
        Return

    End Sub


    Public Sub GetMetaData(ByVal strCurrentFile)
        Try
            ' Files the shell cannot parse get no metadata. Otherwise MetaDataFile is set before
            ' GetMetaData2 runs.
            MetaDataFile = ShellObject.FromParsingName(strCurrentFile)
        Catch ex As Exception
            Return
        End Try

        GetMetaData2()
    End Sub

#Region "Metadata"


#End Region

End Class
