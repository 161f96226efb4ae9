' Bolds and shades ranges on the active Excel sheet by indent level, and applies page setup by
' building a text PAGE.SETUP call in the Excel 4 macro language and running it through xlApp. Both
' methods act on xlApp's active sheet, so the intended sheet must be active before either is
' called.
Imports Independentsoft.Msg
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem


Partial Public Class Engine


    ''' <summary>
    ''' strRange is a range address on the active sheet, and intIndent chooses the fill colour index
    ''' through FolderBackgroundColorIndex.
    ''' </summary>
    Public Sub HighlightRows(ByVal strRange, ByVal intIndent)

        xlApp.activesheet.range(strRange).Font.Bold = True
        xlApp.activesheet.range(strRange).Interior.ColorIndex = FolderBackgroundColorIndex(intIndent)

    End Sub


    ''' <summary>
    ''' Every argument is pasted into the macro text as given, so an empty argument leaves its
    ''' position blank between commas.
    ''' </summary>
    Private Sub PageSetupXL4M( _
    Optional ByVal LeftHead As String = "", _
    Optional ByVal CenterHead As String = "", _
    Optional ByVal RightHead As String = "", _
    Optional ByVal LeftFoot As String = "", _
    Optional ByVal CenterFoot As String = "", _
    Optional ByVal RightFoot As String = "", _
    Optional ByVal LeftMarginInches As String = "", _
    Optional ByVal RightMarginInches As String = "", _
    Optional ByVal TopMarginInches As String = "", _
    Optional ByVal BottomMarginInches As String = "", _
    Optional ByVal HeaderMarginInches As String = "", _
    Optional ByVal FooterMarginInches As String = "", _
    Optional ByVal PrintHeadings As String = "", _
    Optional ByVal PrintGridlines As String = "", _
    Optional ByVal PrintComments As String = "", _
    Optional ByVal PrintQuality As String = "", _
    Optional ByVal CenterHorizontally As String = "", _
    Optional ByVal CenterVertically As String = "", _
    Optional ByVal Orientation As String = "", _
    Optional ByVal Draft As String = "", _
    Optional ByVal PaperSize As String = "", _
    Optional ByVal FirstPageNumber As String = "", _
    Optional ByVal Order As String = "", _
    Optional ByVal BlackAndWhite As String = "", _
    Optional ByVal Zoom As String = "" _
    )


        ' Section codes mark each header part's position, so LeftHead "A" and RightHead "B" give
        ' "&LA&RB".
        If LeftHead <> "" Then head = "&L" & LeftHead
        If CenterHead <> "" Then head = head & "&C" & CenterHead
        If RightHead <> "" Then head = head & "&R" & RightHead
        ' The quotes make the header a text literal inside the macro call.
        If head <> "" Then head = Chr(34) & head & Chr(34)

        If LeftFoot <> "" Then foot = "&L" & LeftFoot
        If CenterFoot <> "" Then foot = foot & "&C" & CenterFoot
        If RightFoot <> "" Then foot = foot & "&R" & RightFoot
        If foot <> "" Then foot = Chr(34) & foot & Chr(34)

        ' The arguments follow PAGE.SETUP's positional order rather than this method's parameter
        ' order (Zoom comes before FirstPageNumber, for example), so reordering them would shift
        ' every later value into the wrong slot.
        pgSetup = "PAGE.SETUP(" & head & "," & foot & "," & LeftMarginInches & "," & RightMarginInches & "," & _
            TopMarginInches & "," & BottomMarginInches & "," & PrintHeadings & "," & _
            PrintGridlines & "," & CenterHorizontally & "," & CenterVertically & "," & _
            Orientation & "," & PaperSize & "," & Zoom & "," & FirstPageNumber & "," & _
            Order & "," & BlackAndWhite & "," & PrintQuality & "," & _
            HeaderMarginInches & "," & FooterMarginInches & "," & _
            PrintComments & "," & Draft & ")"

        xlApp.ExecuteExcel4Macro(pgSetup)

    End Sub


End Class
