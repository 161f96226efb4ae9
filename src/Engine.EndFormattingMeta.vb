' Tidies columns M through the column named by strstartstart2 on the active Excel sheet, and only
' when lenStandardCommon is positive. EndFormattingMeta1a rewrites one text in place, and
' EndFormattingMeta2 sizes the columns, each setting CurrentPath and raising ProgressChanged so
' listeners see the step.
Imports Independentsoft.Msg
Imports System.ComponentModel

Partial Public Class Engine

    Public Sub EndFormattingMeta1()
Finish:

    End Sub

    Public Sub EndFormattingMeta1a(strText)
        If lenStandardCommon > 0 Then
            CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 10." & strText & "/14"
            RaiseEvent ProgressChanged(Me)
            With xlApp
                ' Find guards Replace, so Replace runs only when the text occurs; LookAt 2 matches
                ' part of a cell and SearchOrder 1 searches by rows.
                If Not .activesheet.columns("M:" + strstartstart2).find(What:=strText) Is Nothing Then .activesheet.Columns("M:" + strstartstart2).Replace(What:=strText, Replacement:=strText, LookAt:=2, SearchOrder:=1, MatchCase:=False, SearchFormat:=False, ReplaceFormat:=False)
            End With
        End If
Finish:

    End Sub



    Public Sub EndFormattingMeta2()
        Dim arr As String = ""
        If lenStandardCommon > 0 Then
            With xlApp
                .activesheet.columns("M:" + strstartstart2).columnwidth = 0.5

                .ActiveSheet.Columns("M:" + strstartstart2).AutoFit()

                ' Column 13 is M, the start of the range above.
                For I = 13 To startstart2

                    ' Worked case: width 45 becomes 30, 5 becomes 12, 0.5 stays, 20 stays; bounds
                    ' are inclusive.
                    Select Case .activesheet.columns(I).columnwidth
                        Case Is > 30
                            .activesheet.columns(I).columnwidth = 30
                            If arr <> "" Then arr = arr & ", "
                            arr = arr & ColumnABC(I) & "1"

                            ' Capped columns get wrapped text only when startCommunicationBody is
                            ' zero.
                            If startCommunicationBody = 0 Then
                                With .activesheet.columns(I)
                                    .wraptext = True

                                End With
                            End If
                        Case 0.6 To 12
                            .activesheet.columns(I).columnwidth = 12


                    End Select
                    CurrentPath = My.Resources.FP.Formattingspreadsheet & " - 11. " & Format(I, "000") & "/14"
                    RaiseEvent ProgressChanged(Me)

                Next

                If Len(arr) > 0 Then
                    arr = ""

                End If
            End With
        End If
    End Sub

End Class
