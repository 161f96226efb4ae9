' Converts file attribute bit masks into letter codes, and collects row data in two-dimensional
' buffers that are written to the spreadsheet as one block per column group. NextLine counts each
' added row and flushes the string, integer, date and metadata buffers at columns A, H, J and N
' when a batch fills or a flush is forced. After a flush it moves the actual row down and clears
' the buffers. UpdateForm derives counts and a rate from the shared row counters and raises
' ProgressChanged.
Option Explicit On
Imports System.IO
Imports System.IO.Compression
Imports System.Security.AccessControl
Imports Independentsoft.Msg

Partial Public Class Engine

    Public Function ConvertAttributes(ByVal att As Long) As Object
        ' A zero value shows "-" so it stands apart from a nonzero value whose bits are all
        ' unlisted.
        If att = 0 Then
            Return "-"
        Else
            ' Masks 1, 2, 4, 16, 32, 1024 and 2048 give letters in this fixed
            ' order. For example, 33 gives "RA", and 128 gives "".
            Return AttLet(att, 1, "R") & _
            AttLet(att, 2, "H") & AttLet(att, 4, "S") & _
            AttLet(att, 16, "D") & AttLet(att, 32, "A") & AttLet(att, 1024, "L") & _
            AttLet(att, 2048, "Z")
        End If
    End Function

    Public Function AttLet(ByVal intAttBig, ByVal intAttSmall, ByVal strAtt) As Object
        ' And is bitwise here, and any nonzero result counts as true; for example, 33 And 32 gives
        ' 32, so "A" is returned.
        If intAttBig And intAttSmall Then
            Return strAtt
        Else
            Return ""
        End If
    End Function

    Public Sub NextLine(Optional ByVal blnImport As Boolean = False)
        Dim intTemp As Integer
        ' Reaching the limit only sets the cancel flag, and this row is still counted.
        If lngRowActual >= lngMaximumRows Then
            myShouldCancel = True
        End If
        intAddNum += 1
        ' The comparison binds before And. With ToAddMaxRows at 100, a count of 100 gives 1 =
        ' Int(1), so the batch flushes.
        If blnImport = False Then blnImport = intAddNum / ToAddMaxRows = Int(intAddNum / ToAddMaxRows) And intAddNum > 0
        lngRowVirtual += 1

        If blnImport = True Then
            ' The buffers are indexed from 0, so intAddNum + 1 rows are written starting at the
            ' actual row.
            xlApp.range("A" & lngRowActual).resize(intAddNum + 1, ToAddStringMaxCols + 1).value = ToAddString
            xlApp.range("H" & lngRowActual).resize(intAddNum + 1, ToAddIntMaxCols + 1).value = ToAddInt
            xlApp.range("J" & lngRowActual).resize(intAddNum + 1, ToAddDatesMaxCols + 1).value = ToAddDates
            xlApp.range("N" & lngRowActual).resize(intAddNum + 1, ToAddMetaDataStringMaxCols + 1).value = ToAddMetadataString
            If ToAddLongUsed = True Then
                For intTemp = 1 To ToAddMaxRows
                    ' Empty entries are skipped, so the integer values already written in column H
                    ' stay.
                    If Not ToAddLong(intTemp, 0) = Nothing Then xlApp.range("H" & _
                    CStr(lngRowActual + intTemp)).value = ToAddLong(intTemp, 0)
                Next
                ReDim ToAddLong(ToAddMaxRows, ToAddLongMaxCols)
                ToAddLongUsed = False
            End If
            lngRowActual += intAddNum
            intAddNum = 0
            UpdateForm()
            ' ReDim without Preserve empties each buffer for the next batch.
            ReDim ToAddString(ToAddMaxRows, ToAddStringMaxCols)
            ReDim ToAddDates(ToAddMaxRows, ToAddDatesMaxCols)
            ReDim ToAddInt(ToAddMaxRows, ToAddIntMaxCols)
            ReDim ToAddMetadataString(ToAddMaxRows, ToAddMetaDataStringMaxCols)
            ReDim ToAddMetadataDates(ToAddMaxRows, ToAddMetaDataDatesMaxCols)
            ReDim ToAddMetadataInt(ToAddMaxRows, ToAddMetaDataIntMaxCols)
        Else
            timNow = Now
            timResult = timNow - timLastUpdate
            If timResult.Duration().Seconds > 1 Then
                UpdateForm()
            End If
        End If
    End Sub

    Public Sub UpdateForm()
        ' Title and folder rows are taken out of the virtual row count before the offset is added.
        FileCount = lngRowVirtual - lngTitle - lngFolderCount + FileCountOffset
        FolderCount = lngFolderCount
        timNow = Now
        timResult = timNow - timStart
        Time = timResult
        ' When no time has elapsed, the division is skipped and FileRate keeps its previous value.
        If timResult.Duration().TotalSeconds = 0 Then GoTo LetContinue
        dblFileRate = (lngRowVirtual - lngTitle - lngFolderCount) / timResult.Duration().TotalSeconds
        ' For example, 150.6 rounds to 151, and 12.34 becomes Int(123.9)/10, which is 12.3.
        If dblFileRate > 99.5 Then FileRate = Int(dblFileRate + 0.5) Else FileRate = Int(dblFileRate * 10 + 0.5) / 10
LetContinue:
        timLastUpdate = Now
        On Error GoTo 0 'On error not working here, because most likely will be run by another thread
        RaiseEvent ProgressChanged(Me)
    End Sub


End Class
