Imports System.IO
Imports System.Data.OleDb
Imports ZenmeZo.Shellfldr
Imports Independentsoft.Email.Msg
Imports System.ComponentModel ' for backgroundworker
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Text.RegularExpressions.Regex

Imports System.Security.Permissions

Partial Public Class Engine

    ''' <summary>
    ''' Runs in two passes: while blnAddTitles is False it writes the header cell for the column,
    ''' otherwise it applies the column's alignment, number format and font.
    ''' </summary>
    Public Sub AddTitle(ByVal intBase As Integer, ByVal intCol As Integer, ByVal strTitle As String, _
                    ByVal lngHorAlign As Long, ByVal strNumberFormat As String, ByVal strFontName As String, _
                     ByVal intFontSize As Integer, ByVal strType As String)

        ' A zero intCol means the column is not exported, except "Kind Text", which is written
        ' even at offset zero and so lands on column intBase.
        If intCol <> 0 Or strTitle = "Kind Text" Then

            ' Turns the relative index into a sheet column, e.g. base 2 and column 3 give column
            ' 5.
            intCol = intCol + intBase
            With xlApp

                If blnAddTitles = False Then
                    If UCase(Strings.Left(Args, 13)) = "E:\B\MY F1LES" Then FileIO.FileSystem.WriteAllText("E:\b\exportnow.txt", strTitle + vbTab + FPD(strTitle) + vbCrLf, True)
                    ' --------------------------------------
                    ' for the new column only
                    ' If colwidth is less than 0.6, don't show title
                    If .activesheet.columns(intCol).columnwidth < 0.6 Then

                        ' A width under 0.6 counts as hidden, so the column is collapsed to zero
                        ' and given a tiny placeholder title instead of its real one.
                        .activesheet.columns(intCol).columnwidth = 0

                        .activesheet.cells(lngTitle, intCol).Font.Size = 3
                        ' intBlank numbers the placeholders so each hidden title is distinct, e.g.
                        ' 7 gives "Blank007".
                        .activesheet.cells(lngTitle, intCol).Value = "Blank" + Strings.Format(intBlank, "000")
                        intBlank = intBlank + 1
                    Else
                        ' for the new column only
                        ' --------------------------------------
                        .activesheet.cells(lngTitle, intCol).Value = FPD(strTitle)

                        ' Several categories share a fill index (Audio and Calendar both use 14),
                        ' and any unknown type falls back to index 4.
                        Select Case strType ' now in column color

                            Case Is = "Audio"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(14) ' audio
                            Case Is = "Document"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(13) ' document
                            Case Is = "Image"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(12) ' image
                            Case Is = "Media"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(11) ' media
                            Case Is = "Music"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(10)
                            Case Is = "Photo"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(9) ' photo
                            Case Is = "System"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(8)
                            Case Is = "Video"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(7) ' video
                            Case Is = "Standard"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(6)
                            Case Is = "PhotoGPS"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(5)
                            Case Is = "Calendar"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(14) ' calendar message
                            Case Is = "Communication"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(12) ' communication message
                            Case Is = "CommunicationBody"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(11) ' communication body
                            Case Is = "ContactCommon"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(10)
                            Case Is = "ContactLessCommon"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(9)
                            Case Is = "Journal"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(8) ' journal
                            Case Is = "Email"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(7) ' email
                            Case Is = "Note"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(6) ' notes
                            Case Is = "Task"
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(5)
                            Case Else
                                .activesheet.cells(lngTitle, intCol).Interior.ColorIndex = FolderBackgroundColorIndex(4)
                        End Select

                        ' ----------------------------
                        Select Case strTitle
                            ' These text columns keep their existing format and skip the re-parse
                            ' below.
                            Case Is = "Body", "Body Html Text", "Transport Message Headers", _
                               "Folder or File Name", "Open", "Folder"
                            Case Else

                                .ActiveSheet.Columns(intCol).NumberFormat = strNumberFormat
                                ' The column number is padded to three digits, e.g. column 7 shows
                                ' "- 12.007/14".
                                CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 12." & Format(intCol, "000") & "/14"

                                RaiseEvent ProgressChanged(Me)


                                ' TextToColumns (delimited, no text qualifier) re-enters each cell
                                ' in place so values stored as text take the new number format; a
                                ' failure is ignored so one column cannot stop the export.
                                Try
                                    .ActiveSheet.columns(intCol).TextToColumns(Destination:=.ActiveSheet.Columns(intCol), DataType:=1, _
                                                                               TextQualifier:=-4142)
                                Catch
                                End Try
                        End Select
                        ' -------------------------------------------

                    End If

                Else
                    'need to set page formats for columns. 
                    .ActiveSheet.Columns(intCol).HorizontalAlignment = lngHorAlign
                    .ActiveSheet.Columns(intCol).NumberFormat = strNumberFormat
                    .ActiveSheet.Columns(intCol).Font.Name = strFontName
                    .ActiveSheet.Columns(intCol).Font.Size = intFontSize

                    ' Maps the title to itself, so a later title pass writes the plain title for
                    ' this key.
                    FPD(strTitle) = strTitle

                End If ' of addtitles

            End With  ' of .xlApp

        End If
    End Sub


End Class
