' Reads Windows shell properties for one file into row intAddNum of ToAddMetadataString, and
' flattens multi-valued and GPS properties into single values. GetMetaData2 fills the fixed
' columns and every optional column group whose start index is nonzero. It then runs type-specific
' readers chosen by the perceived-type code, and last replaces that code with a localized label.
' Because every method uses On Error Resume Next, a failed property read skips that assignment and
' processing continues.
Imports Microsoft.WindowsAPICodePack
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports System.Data.OleDb
Imports Independentsoft.Msg
Imports System.Data.SqlClient
Imports ZenmeZo.Tables

Partial Public Class Engine

    ''' <summary>
    ''' Writes myText to FPD under the heading unless myText is empty or equals strNumerator or
    ''' strDenominator; in that case a nonempty myText2 is written instead, and if both are rejected
    ''' FPD is left alone.
    ''' </summary>
    Public Sub ImportHeading(ByVal strHeading As Object, myText As Object, Optional ByVal myText2 As Object = "")
        On Error Resume Next
        If myText <> "" And myText <> strNumerator And myText <> strDenominator Then FPD(strHeading) = myText Else If myText2 <> "" Then FPD(strHeading) = myText2

    End Sub
    Public Sub GetMetaData2()
        On Error Resume Next
        MetaDataFile2 = MetaDataFile.Properties.System
        ' Headings are imported only on a call made while ExportPlease is set; the flag is then
        ' cleared, so later files skip this.
        If ExportPlease Then ImportHeadings(MetaDataFile2) : ExportPlease = False

        ToAddMetadataString(intAddNum, 0) = MetaDataFile2.KindText.value
        ToAddMetadataString(intAddNum, 1) = MetaDataFile2.PerceivedType.value

        ' Columns 2 to 8 are written only when chkStandard() is true; otherwise they keep their
        ' earlier contents.
        If chkStandard() Then
            ToAddMetadataString(intAddNum, 2) = ConvertDate(MetaDataFile2.DateAccessed.value)
            ToAddMetadataString(intAddNum, 3) = ConvertDate(MetaDataFile2.DateCreated.value)
            ToAddMetadataString(intAddNum, 4) = ConvertDate(MetaDataFile2.DateModified.value)
            ToAddMetadataString(intAddNum, 5) = ConvertDate(MetaDataFile2.ItemDate.value)
            ToAddMetadataString(intAddNum, 6) = MetaDataFile2.Company.value
            ToAddMetadataString(intAddNum, 7) = MetaDataFile2.ItemTypeText.value
            ToAddMetadataString(intAddNum, 8) = MetaDataFile2.Title.value
        End If

        ' A start index of 0 means the group is disabled, which is safe because column 0 always
        ' holds KindText.
        If startStandardAuthors <> 0 Then AddValueAsObject(ToAddMetadataString(intAddNum, startStandardAuthors), MetaDataFile2.author.valueasobjecT)
        If startStandardCategories <> 0 Then AddValueAsObject(ToAddMetadataString(intAddNum, startStandardCategories), MetaDataFile2.Category.valueasobjecT)
        If startStandardComments <> 0 Then ToAddMetadataString(intAddNum, startStandardComments) = MetaDataFile2.Comment.Value
        If startStandardTags <> 0 Then AddValueAsObject(ToAddMetadataString(intAddNum, startStandardTags), MetaDataFile2.Keywords.valueasobjecT)

        If startStandardLessCommon <> 0 Then
            ' This group takes two adjacent columns, starting at startStandardLessCommon.
            AddValueAsObject(ToAddMetadataString(intAddNum, startStandardLessCommon), MetaDataFile2.ItemAuthors.valueasobjecT)
            AddValueAsObject(ToAddMetadataString(intAddNum, startStandardLessCommon + 1), MetaDataFile2.ItemParticipants.valueasobjecT)
        End If

        ' This dispatch must run before the relabelling below, since both tests need the numeric
        ' code; for example "3" runs the audio, music and media readers.
        Select Case ToAddMetadataString(intAddNum, 1)
            Case "2" 'Image
                GetMetaDataImage()
                GetMetaDataPhoto()
            Case "3" 'Audio
                GetMetaDataAudio()
                GetMetaDataMusic()
                GetMetaDataMedia()
            Case "4" 'Video
                GetMetaDataVideo()
                GetMetaDataMedia()
            Case "6" 'document
                GetMetaDataDocument()
            Case "-3", "-2"
                GetMetaDataDocument()
                ' Communication fields are read only when at least one of their column groups is
                ' enabled.
                If startCalendar <> 0 Or startCommunication <> 0 Or startContactCommon <> 0 Or startContactLessCommon <> 0 Or startJournal <> 0 Or startEmailCommon <> 0 Or startEmailLessCommon <> 0 Or startNote <> 0 Or startTask <> 0 Then GetMetaDataCommunication()
        End Select


        ' Codes outside -3 to 10 keep their numeric text.
        Select Case ToAddMetadataString(intAddNum, 1)
            Case "-3" : ToAddMetadataString(intAddNum, 1) = My.Resources.FP.Custom
            Case "-2" : ToAddMetadataString(intAddNum, 1) = My.Resources.FP.Other
            Case "-1" : ToAddMetadataString(intAddNum, 1) = My.Resources.FP.Folder
            Case "0" : ToAddMetadataString(intAddNum, 1) = My.Resources.FP.Unknown
            Case "1" : ToAddMetadataString(intAddNum, 1) = My.Resources.FP.Text
            Case "2" : ToAddMetadataString(intAddNum, 1) = My.Resources.FP.Image
            Case "3" : ToAddMetadataString(intAddNum, 1) = My.Resources.FP.Audio
            Case "4" : ToAddMetadataString(intAddNum, 1) = My.Resources.FP.Video
            Case "5" : ToAddMetadataString(intAddNum, 1) = My.Resources.FP.Compressed
            Case "6" : ToAddMetadataString(intAddNum, 1) = My.Resources.FP.Document
            Case "7" : ToAddMetadataString(intAddNum, 1) = My.Resources.FP.System
            Case "8" : ToAddMetadataString(intAddNum, 1) = My.Resources.FP.Application
            Case "9" : ToAddMetadataString(intAddNum, 1) = My.Resources.FP.GameMedia
            Case "10" : ToAddMetadataString(intAddNum, 1) = My.Resources.FP.Contacts
        End Select


    End Sub

    ''' <summary>
    ''' Joins the elements with "; ", so {"Ann","Bob"} gives "Ann; Bob"; Nothing or an empty
    ''' collection leaves "" and clears any earlier value.
    ''' </summary>
    Public Sub AddValueAsObject(ByRef strOutput, ByVal objMetaData)
        On Error Resume Next
        Dim strItem
        strOutput = ""
        If IsNothing(objMetaData) Then Exit Sub
        For Each strItem In objMetaData
            If strOutput <> "" Then strOutput = strOutput & "; "
            strOutput = strOutput & strItem
        Next
    End Sub
    ''' <summary>
    ''' Sums the elements as degrees, minutes and seconds: {10,30,36} gives 10 + 30/60 + 36/3600 =
    ''' 10.51. With no elements the result stays -2000 and HasGPS is not set.
    ''' </summary>
    Public Sub AddGPSAsObject(ByRef dblOutput, ByVal objMetaData)
        On Error Resume Next
        Dim strItem
        dblOutput = -2000 : dblGPSLevel = 1
        If IsNothing(objMetaData) Then Exit Sub
        For Each strItem In objMetaData
            If dblOutput = -2000 Then dblOutput = 0
            dblOutput += Val(strItem) / dblGPSLevel
            dblGPSLevel = dblGPSLevel * 60
            HasGPS = True
        Next
    End Sub
End Class
