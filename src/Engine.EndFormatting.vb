Partial Public Class Engine

    Public Sub EndFormatting()

        Dim strIndentRows() As String
        Dim intRow As Integer
        Dim intIndent As Integer
        Dim aColumn As Object

        ' CurrentPath carries the step text that ProgressChanged reports.
        CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 01/14"
        RaiseEvent ProgressChanged(Me)
        myIsBusy = False

        With xlApp
            .DisplayAlerts = False

            'clear empty rows in case images were cut off during the writing process
            If Not startstart2 + 1 < startstart Then
                .activesheet.range(.activesheet.columns(startstart2 + 1), .activesheet.columns(startstart)).columnwidth = 30
                .activesheet.range(.activesheet.columns(startstart2 + 1), .activesheet.columns(startstart)).wraptext = False
            End If
            ' Up to three trailing rows whose column 9 holds "0" are deleted. lngRowActual moves
            ' up with each deletion, so the later ranges end at the last kept row. These checks
            ' must come before any step that uses lngRowActual.
            If .activesheet.cells(lngRowActual, 9).value = "0" Then
                .activesheet.rows(lngRowActual).entirerow.delete()
                lngRowActual = lngRowActual - 1
            End If
            If .activesheet.cells(lngRowActual, 9).value = "0" Then
                .activesheet.rows(lngRowActual).entirerow.delete()
                lngRowActual = lngRowActual - 1
            End If
            If .activesheet.cells(lngRowActual, 9).value = "0" Then
                .activesheet.rows(lngRowActual).entirerow.delete()
                lngRowActual = lngRowActual - 1
            End If

            With .ActiveSheet.Range("A" & lngTitle & ":" & strstartstart & lngTitle)
                .Font.Name = FontName
                .Font.Bold = True                           ' Make the heading bold.
                .Font.Size = HeadingsFontSize
                .WrapText = True
                .VerticalAlignment = xlCentre
            End With

            '  Deal with each sheet individually, as regards formatting.
            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 02/14"
            RaiseEvent ProgressChanged(Me)
            .ActiveSheet.Columns("A:A").HorizontalAlignment = xlCentre         '  The first Column in the spreadsheet should be centre aligned.
            .ActiveSheet.Columns("C:C").HorizontalAlignment = xlCentre         '  The thumbs and cataloguing columnS should be centre aligned.
            .ActiveSheet.Columns("B:G").AutoFit()                              '  In the sheet, Autofit columns B-G.
            .ActiveSheet.Columns("M:M").AutoFit()                              '  In the sheet, Autofit column M.
            '  Make sure that the first columns from B (which contains the thumbnails) doesn't exceed the given size.
            If .activesheet.columns("B:B").columnWidth > 70 Then
                .activesheet.columns("B:B").columnWidth = 70
            End If

            For Each aColumn In .activesheet.columns("D:I")
                If aColumn.columnWidth > 30 Then aColumn.columnWidth = 30
            Next

            ' These fixed widths are set after the cap of 30, so they override it.
            .activesheet.columns("E:E").columnwidth = 14
            .activesheet.columns("H:H").columnwidth = 14
            .activesheet.columns("J:J").columnwidth = 17
            .activesheet.columns("K:K").columnwidth = 17
            .activesheet.columns("L:L").columnwidth = 20
            '==================================================================================================================
            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 03/14"
            RaiseEvent ProgressChanged(Me)

            ' Only the data rows below the heading row get this row height.
            .Rows(lngTitle + 1 & ":" & lngRowActual).RowHeight = 12
            With .range("A" & lngTitle & ":" & strstartstart & lngRowActual)
                .Activate()
                ' get rid of the default lines and add colorindex and weight
                .Borders(5).LineStyle = -4142 '(xlnone)
                .Borders(6).LineStyle = -4142 'remove diagonal borders
                With .Borders
                    .LineStyle = 1 'continuous
                    .Weight = 2 'thin
                    .ColorIndex = -4105 'automatic
                End With
            End With
            '==================================================================================================================

            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 04/14"
            RaiseEvent ProgressChanged(Me)
            With .Range("A1")
                ' An asterisk is appended to the title when cancellation has been requested.
                .Value = My.Resources.FP.CatalogueOf & " " & Args & IIf(myShouldCancel, "*", "")
                .Font.Size = 20
            End With
            With .rows(1) : .HorizontalAlignment = xlLeft : .VerticalAlignment = xlTop : .Font.Bold = True : .RowHeight = 42.75 : End With
            .activesheet.cells(1, 6).HorizontalAlignment = xlRight
            .activesheet.cells(1, 6).Font.Size = 16
            .activesheet.cells(1, 7).Font.Size = 16
            '==================================================================================================================
            '===============  Populate Column C ========  
            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 05.1/14"
            RaiseEvent ProgressChanged(Me)
            ' G$1 is anchored to row 1 while the row references shift, so the fill-down keeps the
            ' base path from row 1 and reads each row's own cells. Column B is appended only when
            ' column D does not hold the folder label. A "#" is encoded as %23 because HYPERLINK
            ' would otherwise treat it as the start of a location within the target. A ":" is encoded
            ' only after the base path, so its drive or scheme colon stays. IFERROR leaves the cell
            ' empty when the link cannot be built.
            .activesheet.Cells(lngTitle + 1, 3).Formula = "=iferror(hyperlink(substitute(g$1 & substitute(g" & lngTitle + 1 & " & if(d" & lngTitle + 1 & "=""" & My.Resources.FP.Folder & """,""""" & ", b" & lngTitle + 1 & "),"":"",""%3A""),""#"",""%23""),""" & My.Resources.FP.Open & """),"""")"
            ' In Excel's colour order this value is blue, and underline style 2 is a single
            ' underline.
            .activesheet.Cells(lngTitle + 1, 3).font.color = 16711680
            .activesheet.Cells(lngTitle + 1, 3).font.underline = xlUnderlineStyleSingle

            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 05.2/14"
            RaiseEvent ProgressChanged(Me)
            ' The formula and the link formatting are copied from the first data row down to
            ' lngRowActual, and the row references shift with each row.
            .activesheet.range(.cells(lngTitle + 1, 3), .cells(lngRowActual, 3)).filldown()
            '===================================================================================================================
            '===============  Populate Column M    ========  
            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 05.3/14"
            RaiseEvent ProgressChanged(Me)
            .activesheet.Cells(lngTitle + 1, 13).Formula = "=iferror(hyperlink(substitute(g$1 & substitute(g" & lngTitle + 1 & ","":"",""%3A""),""#"",""%23""),""" & My.Resources.FP.Open & """),"""")"
            .activesheet.Cells(lngTitle + 1, 13).font.color = 16711680
            .activesheet.Cells(lngTitle + 1, 13).font.underline = xlUnderlineStyleSingle

            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 05.4/14"
            RaiseEvent ProgressChanged(Me)
            .activesheet.range(.cells(lngTitle + 1, 13), .cells(lngRowActual, 13)).filldown()

            If HasGPS Then
                CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 05.5/14"
                RaiseEvent ProgressChanged(Me)
                ' When the previous column is empty, the cell stays empty. Otherwise it links to
                ' the prefix in row 1 of this column followed by the previous column's value.
                .activesheet.Cells(lngTitle + 1, startPhotoGPS + 7 + startMeta).Formula = "=IF(" & ColumnABC(startPhotoGPS + 7 + startMeta - 1) & (lngTitle + 1) & "=""" & """,""""" & "," & "HYPERLINK(" & ColumnABC(startPhotoGPS + 7 + startMeta) & "$1" & "&" & ColumnABC(startPhotoGPS + 7 + startMeta - 1) & (lngTitle + 1) & "," & """" & My.Resources.FP.Open & """" & "))"
                .activesheet.Cells(lngTitle + 1, startPhotoGPS + 7 + startMeta).font.color = 16711680
                .activesheet.Cells(lngTitle + 1, startPhotoGPS + 7 + startMeta).font.underline = xlUnderlineStyleSingle
                CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 05.6/14"
                RaiseEvent ProgressChanged(Me)
                .activesheet.range(.cells(lngTitle + 1, startPhotoGPS + 7 + startMeta), .cells(lngRowActual, startPhotoGPS + 7 + startMeta)).filldown()
            End If
            '===================================================================================================================

            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 06/14"
            RaiseEvent ProgressChanged(Me)
            ' Slots 0 to lngmaxIndent each hold the pending row list for one indent level.
            ReDim strIndentRows(lngmaxIndent)                          '  Set up a counting system...
            '==================================================================================================================  

            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 07/14"
            RaiseEvent ProgressChanged(Me)
            ' RowsToHighlight(I, 1) is the row number and RowsToHighlight(I, 2) is the indent
            ' level. The rows are collected per level as a list such as "5:5,9:9" so each level
            ' can be highlighted in a few calls.
            For I = 1 To lngDirectories
                intIndent = RowsToHighlight(I, 2)
                intRow = RowsToHighlight(I, 1)
                ' The separator goes only between entries, so a list never starts with one.
                If strIndentRows(intIndent) <> "" Then strIndentRows(intIndent) = strIndentRows(intIndent) & strExcelListSeparator
                strIndentRows(intIndent) = strIndentRows(intIndent) & intRow & ":" & intRow
                Debug.Print(strIndentRows(intIndent))

                ' Once a level's list grows past 200 characters, it is highlighted and
                ' cleared. This keeps each range address passed to HighlightRows short.
                If Len(strIndentRows(intIndent)) > 200 Then
                    HighlightRows(strIndentRows(intIndent), intIndent)
                    strIndentRows(intIndent) = ""
                End If
            Next

            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 08/14"
            RaiseEvent ProgressChanged(Me)
            '       HighLight any that reamain unhighlighted.
            For intIndent = 0 To lngmaxIndent
                If Len(strIndentRows(intIndent)) > 0 Then
                    HighlightRows(strIndentRows(intIndent), intIndent)
                    strIndentRows(intIndent) = ""
                End If
            Next
            .DisplayAlerts = False
            '==================================================================================================================
            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 09/14"
            RaiseEvent ProgressChanged(Me)
            .DisplayAlerts = True

            .Range("B3").Select()                                                      '  People will often want to move this as these details become no longer required. So put the cursor in an obvious place..
            .ActiveSheet.cells(2, 2) = My.Resources.FP.CatalogedOn & " " & FormatDateTime(Now, DateFormat.GeneralDate)
            '==================================================================================================================

            '  Those tasks specific to the metadata workbook.
            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 10/14"
            RaiseEvent ProgressChanged(Me)
            EndFormattingMeta1()
            '   Whoops! This bit gets done by the Meta section.
            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 11/14"
            RaiseEvent ProgressChanged(Me)
            .DisplayAlerts = True
            EndFormattingMeta2()

            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 12.000/14"
            RaiseEvent ProgressChanged(Me)
            ' Put the column headers on every workbook
            AddTitles()

            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 13/14"
            RaiseEvent ProgressChanged(Me)

            ' The width and no-wrap settings are applied again after the metadata and title steps.
            ' The loop does nothing when startstart2 + 1 exceeds startstart.
            For I = startstart2 + 1 To startstart
                .activesheet.columns(I).columnwidth = 30
                .activesheet.columns(I).wraptext = False
            Next

            ' Rows are autofitted last, so their heights follow the final content.
            .Rows(lngTitle + 1 & ":" & lngRowActual).EntireRow.AutoFit()

            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 14/14"
            RaiseEvent ProgressChanged(Me)

            ' The GPS formulas read this row 1 cell as their link prefix.
            If HasGPS Then xlApp.activesheet.cells(1, startPhotoGPS + 7 + startMeta).Value = "http://maps.google.com/?q="

            ' The filter is placed on the heading row, so it covers the data below it.
            .Range(lngTitle & ":" & lngTitle).Select()
            .Selection.AutoFilter()
            .ScreenUpdating = True
            .ActiveWindow.Zoom = 85
        End With
        On Error Resume Next
    End Sub

End Class
