' Joins a message's recipients into one display string, and turns date values into a fractional
' day count measured from DateFirst.
Imports ZenmeZo.Engine
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Net.Mail
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem


Partial Public Class Engine


    Public Function ListRecipients(ByVal oMessage)
        ' Errors do not stop the loop, so the text built so far is still returned.
        On Error Resume Next
        Dim myList As String, myMailItem As Object
        myList = ""
        For Each myMailItem In oMessage.Recipients

            If myList <> "" Then myList = myList & "; "
            myList = myList & myMailItem.DisplayName & " [" & myMailItem.SmtpAddress & "]"

        Next
        ListRecipients = myList

    End Function

    Public Function ConvertDate(ByVal myDate)
        If IsDate(myDate) Then
            ' For example, a value one day after DateFirst at 06:00 gives 1 + 2 + 0.25 = 3.25.
            ConvertDate = DateDiff(DateInterval.Day, DateFirst, CDate(myDate), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 2 + (Hour(myDate) / 24) + (Minute(myDate) / 24 / 60) + (Second(myDate) / 24 / 60 / 60)
        Else
            ' Values that are not dates are returned unchanged.
            ConvertDate = myDate
        End If

    End Function
End Class
