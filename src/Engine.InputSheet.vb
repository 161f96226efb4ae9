Imports System.Threading
Imports System.Windows.Forms ' for Timer
Imports System.IO
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices ' to discover other file types (other than through registry) by calling DllImport
Imports Microsoft.Win32 ' to discover other file types by calling the registry
Imports System.Text.RegularExpressions ' to extract numbers or filter out unacceptable characters
Imports Independentsoft
Imports System.ComponentModel
Imports System.Runtime.InteropServices.Marshal

Partial Public Class Engine

    'XML Control Characters are forbidden for values of formulae for cells: <, >, &, ", '


    Public Sub subTheEnd()

        '* Flag no more updates!
        FileCountOffset = -2
        UpdateForm() 'Update once
        ' Set only after the final UpdateForm, so DoAsyncWork stops polling at its next one-second
        ' check.
        blnTheEnd = True

        '* Metadata on output spreadsheet!
        xlApp.sheets(2).cells(11, 2) = Time.ToString
        CurrentPath = My.Resources.FP.CataloguingcompletedPleasesavetheExcelworkbook
        RaiseEvent ProgressChanged(Me)
        xlApp.sheets(2).cells(9, 2) = Me.FileCount
        xlApp.sheets(2).cells(10, 2) = Me.FolderCount
        ' For example, 3.46 becomes Int(35.1)/10 = 3.5.
        xlApp.sheets(2).cells(12, 2) = Int(10 * FileRate + 0.5) / 10 ' 1 d.p.
        xlApp.Sheets(2).Columns("B:B").EntireColumn.AutoFit()
        xlApp.WindowState = -4137 'xlMaximised, Final is Maximised form
        xlApp.Visible = True 'at start of Run button pressed and now at end: also note there must be a condition to make False
        xlApp.Application.Dialogs(5).Show() 'xlDialogSaveAs = 5
    End Sub

    Protected Sub DoAsyncWork(ByVal state As Object)

        Do While Not (myShouldCancel Or blnTheEnd)
            Thread.Sleep(1000)
            UpdateForm()
        Loop

    End Sub


    Public Sub AddSheet2(ByVal strName As String, ByVal blnValue As Boolean, Optional ByVal isHeading As Boolean = False)

        ' A heading leaves the current row blank, writes at the next row, then skips one more, so
        ' it gets a blank row above and below; blnValue is ignored for headings.
        If isHeading Then lngRowActual += 1
        xlApp.sheets(2).cells(lngRowActual, 1) = strName
        If isHeading Then
            xlApp.sheets(2).rows(lngRowActual).Interior.Color = &HF0B000 'RGB(0, 176, 240)
            xlApp.sheets(2).cells(lngRowActual, 1).font.bold = True
            xlApp.sheets(2).cells(lngRowActual, 1).font.underline = xlUnderlineStyleSingle
            lngRowActual += 1
        Else
            If blnValue Then
                xlApp.sheets(2).cells(lngRowActual, 2) = My.Resources.FP.Yes
            Else
                xlApp.sheets(2).cells(lngRowActual, 2) = My.Resources.FP.No
            End If
        End If
        lngRowActual += 1

    End Sub

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UpdateForm()
    End Sub

    ''' <summary>
    ''' Handles 1 to 702 (ZZ) only; no three-letter columns are built.
    ''' </summary>
    Public Function ColumnABC(ByVal lngColumn As Long) 'Converts integer to Excel type Column (A, Y, [A,F]BC)
        Select Case lngColumn
            Case 1 To 26
                Return Chr(64 + lngColumn)
            Case Else
                ' Two letters: 27 gives Int(26/26)=1 for "A" and 26 Mod 26=0 for "A", so "AA"; 52
                ' gives "AZ".
                Return Chr(64 + Int((lngColumn - 1) / 26)) & Chr(65 + ((lngColumn - 1) Mod 26)) '2014-5-13 As end letter must range across 1/6 to 6/6 and not 0/5 to 5/5
        End Select
    End Function

End Class
