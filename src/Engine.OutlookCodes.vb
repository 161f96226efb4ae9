' Turns numeric status and property codes into readable text taken from the FP resource set, one
' function per kind of code. Each function takes an untyped value and runs it through a Select
' Case. A known code becomes the matching resource string. One reserved code per function becomes
' an empty string, so that value shows as blank. Any code not listed is returned unchanged as the
' original object, which is why every function returns Object rather than String.
Imports System.Data.OleDb
Imports vb = Microsoft.VisualBasic
Imports System.Windows
Imports System.Windows.Forms
Imports Independentsoft

Partial Public Class Engine

#Region "Functions"

    ''' <summary>
    ''' Codes 0, 1 and 2 give the Low, Normal and High texts, and 3 gives an empty string. For
    ''' example, 7 comes back as 7 itself, so a caller cannot assume the result is always a resource
    ''' string.
    ''' </summary>
    Public Function strPriority(ByVal strResult) As Object
        Select Case strResult
            Case 0
                Return My.Resources.FP.Low
            Case 1
                Return My.Resources.FP.Normal
            Case 2
                Return My.Resources.FP.High
            Case 3

                Return ""
            Case Else
                Return strResult
        End Select
    End Function
    '==Outlook Sensitivity
    Public Function strSensitivity(ByVal strResult) As Object
        ' Code 3 returns the same Normal resource text that strPriority uses for its code 1, so
        ' both functions can show the same word for different codes.
        Select Case strResult
            Case 0
                Return My.Resources.FP.Personal
            Case 1
                Return My.Resources.FP.transPrivate
            Case 2
                Return My.Resources.FP.Confidential
            Case 3
                Return My.Resources.FP.Normal
            Case Else
                Return strResult
        End Select
    End Function

    ''' <summary>
    ''' The checks compare against the text "True" and "False" and turn them into the single letters
    ''' Y and N; any other value, including an empty one, passes through untouched.
    ''' </summary>
    Public Function strBoolean(ByVal strResult) As Object
        Select Case strResult
            Case "True"
                Return "Y"
            Case "False"
                Return "N"
            Case Else
                Return strResult
        End Select
    End Function

    ''' <summary>
    ''' Code 0 means no colour and gives an empty string, and codes 1 to 6 each give one colour
    ''' name. The Case order does not matter because every value appears only once.
    ''' </summary>
    Public Function strFlagIcon(ByVal strValue) As Object
        Select Case strValue
            Case 5
                Return My.Resources.FP.Blue
            Case 3
                Return My.Resources.FP.Green
            Case 0
                Return ""
            Case 2
                Return My.Resources.FP.Orange
            Case 1
                Return My.Resources.FP.Purple
            Case 6
                Return My.Resources.FP.Red
            Case 4
                Return My.Resources.FP.Yellow
            Case Else
                Return strValue
        End Select
    End Function
    ''' <summary>
    ''' Code 2 is the blank one here, not the highest listed code. Code 0 gives Complete and 1 gives
    ''' Marked.
    ''' </summary>
    Public Function strFlagStatus(ByVal strValue) As Object
        Select Case strValue
            Case 0
                Return My.Resources.FP.Complete
            Case 1
                Return My.Resources.FP.Marked
            Case 2
                Return ""
            Case Else
                Return strValue

        End Select
    End Function

    ''' <summary>
    ''' Codes 0 to 4 each give a meeting state text and 5 gives blank. For example, 3 gives the text
    ''' for a cancelled meeting that is still in the calendar.
    ''' </summary>
    Public Function strMeetingStatus(ByVal strValue) As Object
        Select Case strValue
            Case 4
                Return My.Resources.FP.Meetingcancelled
            Case 3
                Return My.Resources.FP.Meetingcancelledbutstillincalendar
            Case 1
                Return My.Resources.FP.Meetingscheduled
            Case 5
                Return ""
            Case 0
                Return My.Resources.FP.Noattendees
            Case 2
                Return My.Resources.FP.Received
            Case Else
                Return strValue
        End Select
    End Function

    ''' <summary>
    ''' Code 4 is the blank value. Codes 0 to 3 give Free, Tentative, Busy and Out of Office in
    ''' turn.
    ''' </summary>
    Public Function strBusyStatus(ByVal strValue) As Object
        Select Case strValue
            Case 2
                Return My.Resources.FP.Busy
            Case 0
                Return My.Resources.FP.Free
            Case 4
                Return ""
            Case 3
                Return My.Resources.FP.OutofOffice
            Case 1
                Return My.Resources.FP.Tentative
            Case Else
                Return strValue
        End Select
    End Function

    ''' <summary>
    ''' Code 0 gives the organiser text and 5 is blank. Codes 1 to 4 cover tentative, accepted,
    ''' declined and no reply.
    ''' </summary>
    Public Function strResponseStatus(ByVal strValue) As Object
        Select Case strValue
            Case 2
                Return My.Resources.FP.Meetingaccepted
            Case 3
                Return My.Resources.FP.Meetingdeclined
            Case 5
                Return ""
            Case 4
                Return My.Resources.FP.Recipienthasnotresponded
            Case 0
                Return My.Resources.FP.Organiser
            Case 1
                Return My.Resources.FP.Tentativelyaccepted
            Case Else
                Return strValue
        End Select
    End Function

    ''' <summary>
    ''' Codes 0 to 2 give Business, Home and Other, and 3 gives an empty string.
    ''' </summary>
    Public Function strSelectedMailingAddress(ByVal strValue) As Object
        Select Case strValue
            Case 0
                Return My.Resources.FP.Business
            Case 1
                Return My.Resources.FP.Home
            Case 3
                Return ""
            Case 2
                Return My.Resources.FP.Other
            Case Else
                Return strValue

        End Select
    End Function
    ''' <summary>
    ''' Only 0 and 1 give text; 2 gives an empty string and other values pass through.
    ''' </summary>
    Public Function strGender(ByVal strValue) As Object

        Select Case strValue
            Case 0
                Return My.Resources.FP.Female
            Case 1
                Return My.Resources.FP.Male
            Case 2
                Return ""
            Case Else
                Return strValue
        End Select

    End Function
    ''' <summary>
    ''' This uses some of the same colour resources as strFlagIcon but with different numbers. For
    ''' example, 0 is Blue here but blank for a flag icon, and 5 is blank here but Blue there.
    ''' </summary>
    Public Function strNoteColor(ByVal strValue) As Object
        Select Case strValue
            Case 0
                Return My.Resources.FP.Blue
            Case 1
                Return My.Resources.FP.Green
            Case 5
                Return ""
            Case 2
                Return My.Resources.FP.Pink
            Case 4
                Return My.Resources.FP.White
            Case 3
                Return My.Resources.FP.Yellow
            Case Else
                Return strValue
        End Select
    End Function

#Region "TaskFunctions"
    ''' <summary>
    ''' There is only a Case Else, so every input is returned as is. The function has the same call
    ''' shape as its siblings but changes nothing.
    ''' </summary>
    Public Function strDelegator(ByVal strValue) As Object
        Select Case strValue
            Case Else
                Return strValue
        End Select
    End Function

    ''' <summary>
    ''' Codes 2 and 3 both return the Taskaccepted text, so the output alone cannot tell them apart.
    ''' Code 5 gives blank.
    ''' </summary>
    Public Function strTaskDelegationState(ByVal strValue) As Object
        Select Case strValue
            Case 3
                Return My.Resources.FP.Taskaccepted
            Case 4
                Return My.Resources.FP.Taskdeclined
            Case 0
                Return My.Resources.FP.Nomatch
            Case 5
                Return ""
            Case 2
                Return My.Resources.FP.Taskaccepted
            Case 1
                Return My.Resources.FP.Notresponded
            Case Else
                Return strValue
        End Select
    End Function

    ''' <summary>
    ''' Code 3 is the blank value. Code 2 gives the current-user text and 1 gives the delegated
    ''' text.
    ''' </summary>
    Public Function strTaskOwnership(ByVal strValue) As Object
        Select Case strValue
            Case 1
                Return My.Resources.FP.Delegatedtoanotheruser
            Case 0
                Return My.Resources.FP.Notassigned
            Case 3
                Return ""
            Case 2
                Return My.Resources.FP.Currentuser
            Case Else
                Return strValue
        End Select
    End Function

    ''' <summary>
    ''' Code 5 gives blank. For example, 1 gives the in-progress text and 3 gives the
    ''' waiting-on-others text.
    ''' </summary>
    Public Function strTaskStatus(ByVal strValue) As Object
        Select Case strValue
            Case 2
                Return My.Resources.FP.Taskcompleted
            Case 4
                Return My.Resources.FP.Taskdeferred
            Case 1
                Return My.Resources.FP.Taskinprogress
            Case 5
                Return ""
            Case 0
                Return My.Resources.FP.Tasknotstarted
            Case 3
                Return My.Resources.FP.Waitingonothers
            Case Else
                Return strValue
        End Select
    End Function
#End Region
#End Region

End Class
