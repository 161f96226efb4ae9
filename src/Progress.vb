Imports System.Configuration

''' <summary>
''' The program's one window: it starts the Engine on the folder given on the command line and shows
''' its progress until the Engine says the window should close.
''' </summary>
Public Class Progress
    Inherits Form

    Private WithEvents myEngine As Engine
    Private WithEvents btnCancel As New Button With {.Text = "Cancel", .Dock = DockStyle.Bottom}
    Private lblPath As New Label With {.Dock = DockStyle.Top, .Height = 40}
    Private lblFiles As New Label With {.Dock = DockStyle.Top}
    Private lblFolders As New Label With {.Dock = DockStyle.Top}
    Private lblTime As New Label With {.Dock = DockStyle.Top}
    Private lblRate As New Label With {.Dock = DockStyle.Top}

    Public Shared Sub Main()
        Application.Run(New Progress)
    End Sub

    Public Sub New()
        Text = My.Resources.FP.CataloguingPleaseWait
        Width = 500
        Height = 220
        Controls.AddRange({lblRate, lblTime, lblFolders, lblFiles, lblPath, btnCancel})
        CancelButton = btnCancel
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        myEngine = New Engine
        ' Each option property of the Engine is set from the appSetting of the same name.
        For Each strKey In ConfigurationManager.AppSettings.AllKeys
            CallByName(myEngine, strKey, CallType.Let, CBool(ConfigurationManager.AppSettings(strKey)))
        Next
        Task.Run(AddressOf myEngine.Start)
    End Sub

    ' Raised from the Engine's threads too, so the labels are updated on the window's thread.
    Private Sub myEngine_ProgressChanged(ByVal engine As Engine) Handles myEngine.ProgressChanged
        If IsHandleCreated Then BeginInvoke(New Action(AddressOf ShowProgress))
    End Sub

    Private Sub ShowProgress()
        lblPath.Text = myEngine.CurrentPath
        lblFiles.Text = My.Resources.FP.Numberoffilesexamined & ": " & myEngine.FileCount
        lblFolders.Text = My.Resources.FP.Numberoffoldersexamined & ": " & myEngine.FolderCount
        lblTime.Text = My.Resources.FP.Timetaken & ": " & myEngine.Time.ToString("h\:mm\:ss")
        lblRate.Text = My.Resources.FP.FilesCataloguedpersecond & ": " & myEngine.FileRate
        ' A run that ended in an error (Start's Catch) is over too.
        If myEngine.ShouldClose Or myEngine.WasError Then Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        myEngine.Cancel()
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        ' Closed while a run is going: the Engine finishes the workbook and shows Excel.
        If Not (myEngine.ShouldClose Or myEngine.WasError) Then myEngine.Closed()
        MyBase.OnFormClosing(e)
    End Sub
End Class
