' Engine runs one export job at a time and reports on it through the ProgressChanged event and a
' set of result properties. Start guards against re-entry with myIsBusy, runs PLBCode, and turns
' any exception into WasError and ErrorMessage. Cancel and Closed raise myShouldCancel, and
' BreezeEndroutine later fills in Time and ResultFilename and clears both flags so the engine can
' run again. The Boolean group properties choose which metadata groups are active. AddStart gives
' each active group a block of columns by advancing the shared startstart cursor.
Partial Public Class Engine
    Private myIsBusy As Boolean = False
    Private myShouldCancel As Boolean = False
    ''' <summary>
    ''' Handlers receive the engine itself and read progress or outcome from its public properties,
    ''' such as FileCount, WasError and ResultFilename.
    ''' </summary>
    Public Event ProgressChanged(ByVal engine As Engine)
    Dim FPD As New Dictionary(Of String, String)

    ''' <summary>
    ''' VB array bounds are upper indexes, so 200 gives rows 0 to 200, which is 201 rows; likewise 6
    ''' string columns gives 7 columns per row in ToAddString.
    ''' </summary>
    Private Const ToAddMaxRows As Integer = 200 'Zero Indexed
    Private Const ToAddStringMaxCols As Integer = 6 'Zero Indexed
    Private Const ToAddIntMaxCols As Integer = 1 'Zero Indexed
    Private Const ToAddLongMaxCols As Integer = 0 'Zero Indexed
    Private Const ToAddDatesMaxCols As Integer = 2 'Zero Indexed
    Private ToAddMetaDataStringMaxCols As Integer = 206 'Zero Indexed
    Private strDenominator As String = " Denominator"
    Private strNumerator As String = " Numerator"
    Private strText As String = " Text"
    Private Const ToAddMetaDataIntMaxCols As Integer = 1 'Zero Indexed
    Private Const ToAddMetaDataDatesMaxCols As Integer = 2 'Zero Indexed
    Private Const intVersion As Integer = 1
    ''' <summary>
    ''' Each ToAdd buffer has the same 201 rows and differs only by element type and column count,
    ''' so one row index addresses the matching entry in every buffer.
    ''' </summary>
    Private ToAddString(ToAddMaxRows, ToAddStringMaxCols) As String 'Zero Indexed
    Private ToAddInt(ToAddMaxRows, ToAddIntMaxCols) As Integer 'Zero Indexed
    Private ToAddLong(ToAddMaxRows, ToAddLongMaxCols) As Long 'Zero Indexed
    Private ToAddLongUsed As Boolean = False
    Private ToAddDates(ToAddMaxRows, ToAddDatesMaxCols) As Date 'Zero Indexed
    Private ToAddMetadataString(ToAddMaxRows, ToAddMetaDataStringMaxCols) As String 'Zero Indexed
    Private ToAddMetadataInt(ToAddMaxRows, ToAddMetaDataIntMaxCols) As Integer 'Zero Indexed
    Private ToAddMetadataDates(ToAddMaxRows, ToAddMetaDataDatesMaxCols) As Date 'Zero Indexed
    Private lngFileSize As Long
    Private FontName As String
    Private FontSize As Integer
    Private HeadingsFontSize As Integer
    Private HeadingsBackgroundColorIndex As Integer
    Private FolderBackgroundColorIndex(14) As Integer
    Private Args As String
    Private fso As Object, strFolder As String, fils, fil, sfols As Object
    Private strFolder2 As String
    Private lngRowActual As Long
    Private lngRowVirtual As Long
    Private FolPathLength As Long
    Private lngRowFolder As Long
    Private lngRowFolderIndentFrom As Long
    Private lngFolderCount As Long
    Private xlCentre, xlRight, xlLeft As Long
    Private strTemp As String
    Private lngTitle As Long = 4
    Private intnum As Integer
    Private intnum2 As Integer
    Private UPN() As Object
    Private I As Long
    Private DocParts As Object
    Private PropVal As Object
    Private xlApp As Object
    Private xlTop As Integer = -4160
    Private xlUnderlineStyleSingle As Integer = 2
    Private intAddNum As Integer
    Private strCurrentFile As String
    Private strCurrentFile2 As Object
    Dim fiCurrentFile As System.IO.FileInfo
    Private pgSetup, head, foot As String
    ''' <summary>
    ''' Declared as 1048577 by 3 Longs because both bounds are upper indexes.
    ''' </summary>
    Private RowsToHighlight(1048576, 2) As Long
    Dim lngDirectories, lngMaximumRows, Dummy As Long
    Private dblLatitude, dblLongitude, dblGPSLevel As Double
    Private HasGPS As Boolean = False
    Private strExcelListSeparator As String
    Private blnAccess As Boolean
    Private lngmaxIndent As Long
    Private timStart, timNow, timLastUpdate, timTime4 As Date
    Dim timResult As TimeSpan = New TimeSpan
    Private blnIsRoot As Boolean
    Private MetaDataFile As Microsoft.WindowsAPICodePack.Shell.ShellObject, MetaDataFile2, MetaDataFile3, objMetaData As Object
    Private strFiles() As String
    Private lngFileCount, lngFileCounter As Long
    Private MetaDataFileImage, MetaDataFilePhoto, MetaDataFileMedia, MetaDataFileVideo, MetaDataFileAudio, MetaDataFileMusic, MetaDataFileDocument As Object
    Private blnAddTitles As Boolean


    ''' <summary>
    ''' Each lenX constant is the number of columns a metadata group occupies. The matching startX
    ''' field receives that group's first column from AddStart, and only when the group is enabled.
    ''' </summary>
    Private startDocumentCommon As Long
    Private Const lenDocumentCommon As Integer = 10
    Private startDocumentLessCommon As Long
    Private Const lenDocumentLessCommon As Integer = 15
    Private startAudio As Long
    Private Const lenAudio As Integer = 10
    Private startVideo As Long
    Private Const lenVideo As Integer = 14
    Private startMedia As Long
    Private Const lenMedia As Integer = 32
    Private startMusic As Long
    Private Const lenMusic As Integer = 18
    Private startPhotoCommon As Long
    Private Const lenPhotoCommon As Integer = 12
    Private startPhotoLessCommon As Long
    Private Const lenPhotoLessCommon As Integer = 73
    Private startPhotoGPS As Long
    Private Const lenPhotoGPS As Integer = 56
    Private Const lenCalendar As Integer = 11
    Private startCalendar As Long
    Private Const lenOutlook As Integer = 5
    Private startOutlook As Long
    Private Const lenCommunication As Integer = 25
    Private startCommunication As Long
    Private lenCommunicationBody = 3
    Private startCommunicationBody As Long
    Private Const lenContactCommon As Integer = 38
    Private startContactCommon As Long
    Private Const lenContactLessCommon As Integer = 41
    Private startContactLessCommon As Long
    Private Const lenJournal As Integer = 5
    Private startJournal As Long
    Private Const lenEmailCommon As Integer = 8
    Private startEmailCommon As Long
    Private Const lenEmailLessCommon As Integer = 33
    Private startEmailLessCommon As Long
    Private Const lenNote As Integer = 5
    Private startNote As Long
    Private Const lenTask As Integer = 15
    Private startTask As Long
    Private Const lenRecordedTV As Integer = 16
    Private startRecordedTV As Long
    Private startImage As Long
    Private Const lenImage As Integer = 14

    Private startMeta As Long = 14
    ''' <summary>
    ''' Running column cursor shared by every AddStart call; its final value is the total column
    ''' count of all enabled groups.
    ''' </summary>
    Private startstart As Long = 0
    Private startstart2 As Long
    Private Const startSystem As Integer = 0
    Private startStandardCommon As Long, lenStandardCommon = 9
    Private startStandardAuthors As Long
    Private Const lenStandardAuthors As Integer = 1
    Private startStandardCategories As Long
    Private Const lenStandardCategories As Integer = 1
    Private startStandardComments As Long
    Private Const lenStandardComments As Integer = 1
    Private startStandardTags As Long
    Private Const lenStandardTags As Integer = 1
    Private startStandardLessCommon As Long
    Private Const lenStandardLessCommon As Integer = 2
    Dim intDebug As Long
    Private Const intKindText As Integer = 0
    Private Const intPerceivedType As Integer = 1
    Private strstartstart As String
    Private strstartstart2 As String
    ''' <summary>
    ''' Set when the Engine is constructed, so the elapsed Time reported later counts from
    ''' construction rather than from the call to Start.
    ''' </summary>
    Dim datstart As Date = Now
    Dim dblFileRate As Double
    Dim Timer As New Timers.Timer
    Dim intFileLimit As Long
    Dim intBlank As Long = 1
    Dim blnTheEnd As Boolean = False
    Dim FileCountOffset As Integer = 0
    Dim DateFirst As Date = New Date(1900, 1, 1)
    Dim ExportPlease As Boolean = True

#Region "Properties"

    ''' <summary>
    ''' Group switches set by the caller before Start; chkStandard, chkDocument and chkPhoto combine
    ''' them into per-family tests.
    ''' </summary>
    Public Property StandardCommon As Boolean
    Public Property StandardAuthors As Boolean
    Public Property StandardCategories As Boolean
    Public Property StandardComments As Boolean
    Public Property StandardTags As Boolean
    Public Property StandardLessCommon As Boolean
    Public Property DocumentCommon As Boolean
    Public Property DocumentLessCommon As Boolean
    Public Property Image As Boolean
    Public Property PhotoCommon As Boolean
    Public Property PhotoLessCommon As Boolean
    Public Property PhotoGPS As Boolean
    Public Property Media As Boolean
    Public Property Audio As Boolean
    Public Property Music As Boolean
    Public Property Video As Boolean
    Public Property RecordedTV As Boolean
    Public Property Outlook As Boolean
    Public Property Communication As Boolean
    Public Property EmailCommon As Boolean
    Public Property Calendar As Boolean
    Public Property ContactCommon As Boolean
    Public Property Task As Boolean
    Public Property JournalNote As Boolean
    Public Property EmailLessCommon As Boolean
    Public Property ContactLessCommon As Boolean
    Public Property CommunicationBody As Boolean
    Public Property ShouldClose As Boolean = False

    ''' <summary>
    ''' Progress and outcome values written by BreezeUpdateForm, BreezeEndroutine and the error
    ''' path, then read by ProgressChanged handlers.
    ''' </summary>
    Public Property FileCount As Integer
    Public Property FolderCount As Integer
    Public Property Time As TimeSpan
    Public Property FileRate As Single
    Public Property CurrentPath As String
    Public Property WasError As Boolean
    Public Property ErrorMessage As String
    Public Property WasCancelled As Boolean
    Public Property ResultFilename As String

#End Region

#Region "Methods"

    Public Sub Start()
        Try
            ' A second call while a run is active returns silently. myIsBusy is cleared only by
            ' the catch block and by BreezeEndroutine.
            If myIsBusy Then
                Exit Sub
            End If

            myIsBusy = True

            ' A cancel requested before the run only marks WasCancelled; execution still continues
            ' into PLBCode.
            If myShouldCancel Then
                WasCancelled = True
                System.Diagnostics.Debug.WriteLine("Process cancelled!")
            End If

            PLBCode()

            ' Raised only after PLBCode returns normally; myIsBusy stays set here and is cleared
            ' in BreezeEndroutine.
            RaiseEvent ProgressChanged(Me)

        Catch ex As Exception
            WasError = True
            ErrorMessage = ex.Message
            ' Clearing the busy flag after a failure lets Start be called again instead of being
            ' blocked by the re-entry guard.
            myIsBusy = False

            ' Exceptions thrown by handlers are swallowed so that reporting the original error
            ' cannot throw out of Start.
            Try
                RaiseEvent ProgressChanged(Me)
            Catch

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Only sets the flag. Start reads it at its beginning, and BreezeEndroutine resets it.
    ''' </summary>
    Public Sub Cancel()
        myShouldCancel = True
    End Sub

    ''' <summary>
    ''' The cancel flag is raised before the closing work runs. ShouldClose and blnTheEnd are set
    ''' before the event fires, so handlers already see the closed state.
    ''' </summary>
    Public Sub Closed()
        myShouldCancel = True
        EndFormatting()
        xlApp.windowstate = -4137
        subTheEnd()
        blnTheEnd = True
        ShouldClose = True
        RaiseEvent ProgressChanged(Me)
    End Sub

#End Region

#Region "Folder and File Level"

    Private Function getAppParentFolder() As String
        Dim assemblyPath = System.Reflection.Assembly.GetExecutingAssembly().Location
        ' The result is the parent of the folder holding the running assembly. For an assembly in
        ' C:\App\bin\Engine.dll, the folder is C:\App\bin and the result is C:\App.
        Return System.IO.Directory.GetParent(System.IO.Path.GetDirectoryName(assemblyPath)).ToString()
    End Function

    Public Sub AddStart(ByVal blnCondition As Object, ByRef intstart As Object, ByVal intLength As Object)
        ' Only an enabled group reserves columns.
        ' Enabled groups get back-to-back blocks: DocumentCommon (10) then Audio (10) get starts 0
        ' and 10, leaving startstart at 20.
        If blnCondition Then
            intstart = startstart
            startstart += intLength
        End If
    End Sub

    Public Sub BreezeEndroutine()

        Time = Now - datstart
        ' The result file is always test.xlsx in that parent folder, whatever was exported.
        ResultFilename = System.IO.Path.Combine(getAppParentFolder(), "test.xlsx")
        RaiseEvent ProgressChanged(Me)

        ' Resetting both flags here returns the engine to idle, so a later Start is accepted and
        ' is not treated as cancelled.
        myIsBusy = False
        myShouldCancel = False

    End Sub

    Public Sub BreezeUpdateForm()
        ' All counters are derived from I. For I = 20, FolderCount = CInt(20 / 7) = CInt(2.857) =
        ' 3 and FileCount = 20. CInt rounds halves to even, so 3.5 would become 4.
        FolderCount = CInt(I / 7)
        FileCount = CInt(I)
        CurrentPath = "hithere"
        ' Mod binds tighter than +, so this is 10 + (FolderCount Mod 3). FolderCount 3 gives 10,
        ' and FolderCount 2 gives 12.
        FileRate = 10 + FolderCount Mod 3
        Time = Now - datstart
    End Sub

    ''' <summary>
    ''' Has no declared return type, so it returns the Boolean as Object. It is True when any of the
    ''' six Standard switches is on. Or evaluates every operand, but they are plain property reads.
    ''' </summary>
    Public Function chkStandard()
        Return StandardCommon Or StandardAuthors Or StandardCategories Or StandardComments Or StandardTags Or StandardLessCommon
    End Function

    ''' <summary>
    ''' True when either document group is enabled.
    ''' </summary>
    Public Function chkDocument()
        Return DocumentCommon Or DocumentLessCommon
    End Function

    ''' <summary>
    ''' True when any of the three photo groups, including GPS, is enabled.
    ''' </summary>
    Public Function chkPhoto()
        Return PhotoCommon Or PhotoLessCommon Or PhotoGPS
    End Function

#End Region

End Class
