Imports System.Runtime.InteropServices

''' <summary>
''' One start of ZenmeZo.exe under mono, as a user starts it, in a fresh working folder where the
''' Excel stand-in saves the workbook; the window and message boxes are worked through X.
''' </summary>
Public Class Run
    Public Shared ReadOnly Exe As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(Run).Assembly.Location), "../../../../src/bin/Debug/net48/ZenmeZo.exe"))
    Public ReadOnly WorkFolder As String = Dirs.Make()
    Public ReadOnly Process As New Process

    ''' <summary>Starts the program with the given command line, through prefix (e.g. setpriv) where given.</summary>
    Public Sub New(ByVal args As String, Optional ByVal env As Dictionary(Of String, String) = Nothing, Optional ByVal exePath As String = Nothing, Optional ByVal prefix As String = "")
        With Process.StartInfo
            .FileName = "/usr/bin/env"
            .Arguments = prefix & " mono """ & If(exePath, Exe) & """ " & args
            .WorkingDirectory = WorkFolder
            .UseShellExecute = False
            .EnvironmentVariables("MONO_IOMAP") = "all"
            If env IsNot Nothing Then
                For Each pair In env
                    .EnvironmentVariables(pair.Key) = pair.Value
                Next
            End If
        End With
        Process.Start()
    End Sub

    ''' <summary>True when the program ended by itself within the time.</summary>
    Public Function Ended(Optional ByVal seconds As Integer = 120) As Boolean
        If Process.WaitForExit(seconds * 1000) Then Return True
        Process.Kill()
        Return False
    End Function

    ''' <summary>Waits for a top-level window whose title matches, and gives its X window id.</summary>
    Public Shared Function WindowOf(ByVal title As String) As String
        Return Xdotool("search --sync --onlyvisible --name """ & title & """").Split(ControlChars.Lf)(0)
    End Function

    ''' <summary>Answers the message box (titled with the program's name) with Enter; fails when none shows.</summary>
    Public Sub AnswerMessage()
        Dim window = WindowOf("^ZenmeZo$")
        Assert.True(window <> "", "No message box titled ZenmeZo showed.")
        Xdotool("key --window " & window & " Return")
    End Sub

    ''' <summary>Presses Escape in the progress window, which clicks its Cancel button.</summary>
    Public Sub PressCancel()
        Xdotool("key --window " & WindowOf("^Cataloguing") & " Escape")
    End Sub

    ''' <summary>The titles of all windows: for the progress window's labels, their texts.</summary>
    Public Shared Function WindowTitles() As String()
        Return Xdotool("search --name """" getwindowname %@").Split(ControlChars.Lf)
    End Function

    Private Shared Function Xdotool(ByVal args As String) As String
        Using p = Diagnostics.Process.Start(New ProcessStartInfo("timeout", "60 xdotool " & args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text.Trim()
        End Using
    End Function

    ''' <summary>The workbook that Save As wrote: each sheet's rows, each row's cells.</summary>
    Public Function Saved() As Dictionary(Of String, List(Of String()))
        Dim book As New Dictionary(Of String, List(Of String()))
        For Each line In File.ReadAllLines(Path.Combine(WorkFolder, "Book1.txt"))
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                book(line.Trim("["c, "]"c)) = New List(Of String())
            Else
                book.Last().Value.Add(line.Split(ControlChars.Tab))
            End If
        Next
        Return book
    End Function

    ''' <summary>The Catalogue row whose name (column B) is given, as heading to cell; a heading met twice keeps its first cell.</summary>
    Public Function Row(ByVal name As String) As Dictionary(Of String, String)
        Dim rows = Saved()("Catalogue")
        Dim cells = rows.First(Function(r) r.Length > 1 AndAlso r(1) = name)
        Dim entry As New Dictionary(Of String, String)
        For column = 0 To rows(3).Length - 1
            If Not entry.ContainsKey(rows(3)(column)) Then entry(rows(3)(column)) = If(column < cells.Length, cells(column), "")
        Next
        Return entry
    End Function

    Public ReadOnly Property HasSaved As Boolean
        Get
            Return File.Exists(Path.Combine(WorkFolder, "Book1.txt"))
        End Get
    End Property

    ''' <summary>Closes the progress window as a window manager does, with WM_DELETE_WINDOW.</summary>
    Public Sub CloseWindow()
        Dim display = XOpenDisplay(IntPtr.Zero)
        Dim message As New XClientMessageEvent With {.type = 33, .format = 32,
            .window = New IntPtr(Long.Parse(WindowOf("^Cataloguing"))),
            .messageType = XInternAtom(display, "WM_PROTOCOLS", False),
            .data0 = XInternAtom(display, "WM_DELETE_WINDOW", False)}
        XSendEvent(display, message.window, False, IntPtr.Zero, message)
        XCloseDisplay(display)
    End Sub

    <StructLayout(LayoutKind.Explicit, Size:=192)>
    Private Structure XClientMessageEvent
        <FieldOffset(0)> Public type As Integer
        <FieldOffset(32)> Public window As IntPtr
        <FieldOffset(40)> Public messageType As IntPtr
        <FieldOffset(48)> Public format As Integer
        <FieldOffset(56)> Public data0 As IntPtr
    End Structure

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XInternAtom Lib "libX11.so.6" (ByVal display As IntPtr, ByVal name As String, ByVal onlyIfExists As Boolean) As IntPtr
    Private Declare Function XSendEvent Lib "libX11.so.6" (ByVal display As IntPtr, ByVal window As IntPtr, ByVal propagate As Boolean, ByVal mask As IntPtr, ByRef message As XClientMessageEvent) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal display As IntPtr) As Integer
End Class

''' <summary>Fresh folders for the tests' input and output.</summary>
Public Module Dirs
    Public Function Make() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "zenmezo-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function
End Module
