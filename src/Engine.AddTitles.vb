' Produces the column titles for the listing by calling AddTitle once per column. Each call passes
' the column number, the title text, an alignment constant, a number-format code, the font name
' and size, and a trailing group string. The first thirteen columns are fixed and use a first
' argument of 0. Every metadata column instead passes startMeta and a column computed as a
' per-group start field plus a fixed offset. A group is written only when its start field is
' nonzero, or when a length or chkStandard() allows it, so those fields must be set before
' AddTitles runs. Excel alerts are off while the titles are written.
Imports System.IO
Imports System.Security
Imports System.Security.AccessControl

Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports Microsoft.WindowsAPICodePack.Taskbar

Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports System.Globalization


Partial Public Class Engine

    ''' <summary>
    ''' Takes no arguments and returns nothing; everything it needs comes from Engine's shared
    ''' fields (xlApp, FontName, FontSize, startMeta, the per-group start fields and the two length
    ''' fields). Because of the On Error Resume Next that follows, a failing AddTitle call is
    ''' skipped and execution moves on to the next statement. One bad column therefore never stops
    ''' the remaining titles, and the DisplayAlerts restore at the end is still reached after an
    ''' error.
    ''' </summary>
    Public Sub AddTitles()
        'XL TITLES
        On Error Resume Next

        ' Excel alerts are turned off before any title is written so that prompts cannot interrupt
        ' the long run of AddTitle calls. The matching restore to True is the last statement of
        ' the method. Any code path added in between must not exit early, or alerts would stay off
        ' for the rest of the Excel session.
        xlApp.Application.DisplayAlerts = False
        ' The fixed columns 1 to 13 all pass 0 as the first argument and "Standard" as the last,
        ' which sets them apart from the metadata columns that pass startMeta. Column 1 uses the
        ' plain integer format "0", so a value such as 1234 appears as 1234 with no thousands
        ' separator.
        AddTitle(0, 1, "#", xlCentre, "0", FontName, FontSize, "Standard")
        ' Columns 2 to 7 pass "#,##0" even though their titles describe names, types and paths.
        ' The format code only changes how numeric cell values are shown, so text placed in these
        ' columns displays unchanged.
        AddTitle(0, 2, "Folder or File Name", xlCentre, "#,##0", FontName, FontSize, "Standard")
        AddTitle(0, 3, "Open", xlCentre, "#,##0", FontName, FontSize, "Standard")
        AddTitle(0, 4, "File Type", xlCentre, "#,##0", FontName, FontSize, "Standard")
        AddTitle(0, 5, "Attributes", xlCentre, "#,##0", FontName, FontSize, "Standard")
        ' The only fixed column that is left-aligned and given the literal font size 8 instead of
        ' FontSize. Changing FontSize therefore leaves this column's title size untouched; to keep
        ' it in step, the 8 here must be edited separately.
        AddTitle(0, 6, "Folder and File Name", xlLeft, "#,##0", FontName, 8, "Standard")
        ' Left-aligned like column 6, but it keeps the shared FontSize, so the two left-aligned
        ' fixed columns can end up with different font sizes.
        AddTitle(0, 7, "Path from Root", xlLeft, "#,##0", FontName, FontSize, "Standard")
        ' "#,##0;;" is an Excel three-section format: positive values get thousands separators,
        ' while the negative and zero sections are empty. A size of 1234567 shows as 1,234,567,
        ' and a size of 0 or any negative value shows as an empty cell rather than 0.
        AddTitle(0, 8, "Size", xlCentre, "#,##0;;", FontName, FontSize, "Standard")
        ' Uses the same three-section code as Size, so an indent of 0 displays as a blank cell and
        ' an indent of 3 displays as 3. A sheet can therefore show blanks where the stored value
        ' is zero, which matters when filtering or counting on this column.
        AddTitle(0, 9, "Indent", xlCentre, "#,##0;;", FontName, FontSize, "Standard")
        ' "dd mmm yyyy hh:mm;;" shows a two-digit day, an abbreviated month name, a four-digit
        ' year and hours and minutes. The empty zero and negative sections make an unset date,
        ' stored as zero, appear blank instead of as Excel's day-zero date.
        AddTitle(0, 10, "Created", xlCentre, "dd mmm yyyy hh:mm;;", FontName, FontSize, "Standard")
        ' The calls go 10, 12, 11, but each title lands in the column named by its second
        ' argument, not in call order. Last Accessed is column 12 and Last Written is column 11.
        ' Reordering these lines changes nothing, while changing the numbers moves the titles.
        AddTitle(0, 12, "Last Accessed", xlCentre, "dd mmm yyyy hh:mm;;", FontName, FontSize, "Standard")
        AddTitle(0, 11, "Last Written", xlCentre, "dd mmm yyyy hh:mm;;", FontName, FontSize, "Standard")
        ' Column 13 closes the fixed block. The metadata columns that follow are positioned by the
        ' start fields, so nothing here links 13 to where the first metadata group begins.
        AddTitle(0, 13, "Folder", xlCentre, "#,##0", FontName, FontSize, "Standard")
        ' This guard tests lenStandardCommon rather than a start field and protects only offsets 0
        ' and 1. Kind Text and Perceived Type can therefore be titled even when chkStandard()
        ' below returns False and the rest of the standard group is skipped.
        If lenStandardCommon > 0 Then
            ' From here on, every call passes startMeta as the first argument and a computed
            ' column as the second. For example, if startStandardCommon were 14, Kind Text would
            ' go to column 14 and Perceived Type to column 15. Standard metadata columns pass
            ' "System" as the last argument, not the "Standard" used by the fixed columns.
            AddTitle(startMeta, startStandardCommon + 0, "Kind Text", xlCentre, "0", FontName, FontSize, "System")
            AddTitle(startMeta, startStandardCommon + 1, "Perceived Type", xlCentre, "0", FontName, FontSize, "System")
        End If
        ' chkStandard() decides whether offsets 2 to 8 and the four separately placed columns
        ' below are titled. Since the guard is a call, not a field test, its result at this moment
        ' counts; a different result later in the run would not revisit these titles.
        If chkStandard() Then
            ' The four standard date columns keep the four-digit-year pattern "dd mmm yyyy
            ' hh:mm;;" used by the fixed date columns. Most of the metadata groups further down
            ' use the two-digit-year "dd mmm yy hh:mm;;".
            AddTitle(startMeta, startStandardCommon + 2, "Date Accessed", xlCentre, "dd mmm yyyy hh:mm;;", FontName, FontSize, "System")
            AddTitle(startMeta, startStandardCommon + 3, "Date Created", xlCentre, "dd mmm yyyy hh:mm;;", FontName, FontSize, "System")
            AddTitle(startMeta, startStandardCommon + 4, "Date Modified", xlCentre, "dd mmm yyyy hh:mm;;", FontName, FontSize, "System")
            AddTitle(startMeta, startStandardCommon + 5, "Item Date", xlCentre, "dd mmm yyyy hh:mm;;", FontName, FontSize, "System")
            AddTitle(startMeta, startStandardCommon + 6, "Company", xlCentre, "0", FontName, FontSize, "System")
            AddTitle(startMeta, startStandardCommon + 7, "Item Type Text", xlCentre, "0", FontName, FontSize, "System")
            ' Offset 8 is the last column addressed relative to startStandardCommon, so that run
            ' covers nine consecutive columns, offsets 0 through 8.
            AddTitle(startMeta, startStandardCommon + 8, "Title", xlCentre, "0", FontName, FontSize, "System")
            ' Authors, Categories, Comments and Keywords each take a column from their own start
            ' field instead of an offset from startStandardCommon. Their positions depend entirely
            ' on how startStandardAuthors, startStandardCategories, startStandardComments and
            ' startStandardTags were set; they need not follow Title directly.
            AddTitle(startMeta, startStandardAuthors, "Authors", xlCentre, "0", FontName, FontSize, "System")
            AddTitle(startMeta, startStandardCategories, "Categories", xlCentre, "0", FontName, FontSize, "System")
            AddTitle(startMeta, startStandardComments, "Comments", xlCentre, "0", FontName, FontSize, "System")
            ' The title reads "Keywords" while the column field is startStandardTags. The column
            ' is chosen by the field, so renaming the title text alone does not move it.
            AddTitle(startMeta, startStandardTags, "Keywords", xlCentre, "0", FontName, FontSize, "System")
        End If
        ' A start field of 0 means "group not present", which is why no group can be placed at
        ' column 0. Only two columns are titled here, at offsets 0 and 1 from
        ' startStandardLessCommon, and both still carry "System" as their last argument.
        If startStandardLessCommon <> 0 Then
            AddTitle(startMeta, startStandardLessCommon, "Item Authors", xlCentre, "0", FontName, FontSize, "System")
            AddTitle(startMeta, startStandardLessCommon + 1, "Item Participants", xlCentre, "0", FontName, FontSize, "System")
        End If
        ' The common document group spans offsets 0 to 9, that is ten consecutive columns, and all
        ' pass "Document" as the last argument. If startDocumentCommon were 30, Word Count at
        ' offset 9 would land in column 39.
        If startDocumentCommon <> 0 Then
            AddTitle(startMeta, startDocumentCommon + 0, "Byte Count", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentCommon + 1, "Character Count", xlCentre, "0", FontName, FontSize, "Document")
            ' The document date columns use "dd mmm yy hh:mm;;", a two-digit year with day, month
            ' name and time. As with the other date formats, a zero value shows as a blank cell.
            AddTitle(startMeta, startDocumentCommon + 2, "Date Created", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentCommon + 3, "Date Printed", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentCommon + 4, "Date Saved", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "Document")
            ' Text-valued columns such as Last Author still pass "0". That integer format affects
            ' only numeric cell contents, so author names display as written.
            AddTitle(startMeta, startDocumentCommon + 5, "Last Author", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentCommon + 6, "Line Count", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentCommon + 7, "Page Count", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentCommon + 8, "Paragraph Count", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentCommon + 9, "Word Count", xlCentre, "0", FontName, FontSize, "Document")
        End If
        ' The less common document group spans offsets 0 to 14, fifteen consecutive columns
        ' starting at startDocumentLessCommon, all labelled "Document" like the common block.
        If startDocumentLessCommon <> 0 Then
            AddTitle(startMeta, startDocumentLessCommon + 0, "Client ID", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentLessCommon + 1, "Contributor", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentLessCommon + 2, "Division", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentLessCommon + 3, "Document ID", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentLessCommon + 4, "Hidden Slide Count", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentLessCommon + 5, "Manager", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentLessCommon + 6, "Multimedia Clip Count", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentLessCommon + 7, "Note Count", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentLessCommon + 8, "Presentation Format", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentLessCommon + 9, "Revision Number", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentLessCommon + 10, "Security", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentLessCommon + 11, "Slide Count", xlCentre, "0", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentLessCommon + 12, "Template", xlCentre, "0", FontName, FontSize, "Document")
            ' "[hh]:mm:ss;;" puts the hours in brackets so elapsed time is not wrapped at 24
            ' hours. A stored value of 1.5 days shows as 36:00:00 instead of 12:00:00, and zero
            ' shows blank. The same pattern is reused for the media, calendar and journal
            ' durations.
            AddTitle(startMeta, startDocumentLessCommon + 13, "Total Editing Time", xlCentre, "[hh]:mm:ss;;", FontName, FontSize, "Document")
            AddTitle(startMeta, startDocumentLessCommon + 14, "Version", xlCentre, "0", FontName, FontSize, "Document")
        End If
        ' The common photo group spans offsets 0 to 11, twelve consecutive columns labelled
        ' "Photo". Aperture, Digital Zoom, F Number and Focal Length get a fixed-decimal format;
        ' the rest use "0".
        If startPhotoCommon <> 0 Then
            ' "0.000;-0.000;" shows three decimal places for positive and negative values and
            ' leaves the zero section empty. A value of 2.8 displays as 2.800, -1.5 as -1.500, and
            ' 0 as a blank cell.
            AddTitle(startMeta, startPhotoCommon + 0, "Aperture", xlCentre, "0.000;-0.000;", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoCommon + 1, "Brightness", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoCommon + 2, "Camera Manufacturer", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoCommon + 3, "Camera Model", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoCommon + 4, "Camera Serial Number", xlCentre, "0", FontName, FontSize, "Photo")
            ' Date Taken uses the two-digit-year date-time pattern. A photo with no stored date,
            ' held as zero, shows a blank cell under this format.
            AddTitle(startMeta, startPhotoCommon + 5, "Date Taken", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoCommon + 6, "Digital Zoom", xlCentre, "0.000;-0.000;", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoCommon + 7, "Exposure Bias", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoCommon + 8, "Exposure Index", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoCommon + 9, "Flash", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoCommon + 10, "F Number", xlCentre, "0.000;-0.000;", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoCommon + 11, "Focal Length", xlCentre, "0.000;-0.000;", FontName, FontSize, "Photo")
        End If
        ' The less common photo group is the largest single block, using offsets 0 to 72, so it
        ' covers 73 consecutive columns from startPhotoLessCommon. If that start were 50, White
        ' Balance Text at offset 72 would be column 122.
        If startPhotoLessCommon <> 0 Then
            ' Many entries come in pairs or triples: a value column followed by its Denominator
            ' and Numerator columns at adjacent offsets. Inserting a title mid-block shifts every
            ' later offset by one, so all following offsets in this block would have to be
            ' renumbered.
            AddTitle(startMeta, startPhotoLessCommon + 0, "Aperture Denominator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 1, "Aperture Numerator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 2, "Brightness Denominator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 3, "Brightness Numerator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 4, "Contrast", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 5, "Contrast Text", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 6, "Digital Zoom Denominator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 7, "Digital Zoom Numerator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 8, "Event", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 9, "E X I F Version", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 10, "Exposure Bias Denominator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 11, "Exposure Bias Numerator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 12, "Exposure Index Denominator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 13, "Exposure Index Numerator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 14, "Exposure Program", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 15, "Exposure Program Text", xlCentre, "0", FontName, FontSize, "Photo")
            ' Exposure Time is the only photo column with four decimal places. An exposure of
            ' 1/250 second, stored as 0.004, displays as 0.0040; under the three-decimal format it
            ' would show as 0.004.
            AddTitle(startMeta, startPhotoLessCommon + 16, "Exposure Time", xlCentre, "0.0000;-0.0000;", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 17, "Exposure Time Denominator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 18, "Exposure Time Numerator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 19, "Flash Energy", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 20, "Flash Energy Denominator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 21, "Flash Energy Numerator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 22, "Flash Manufacturer", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 23, "Flash Model", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 24, "Flash Text", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 25, "F Number Denominator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 26, "F Number Numerator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 27, "Focal Length Denominator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 28, "Focal Length In Film", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 29, "Focal Length Numerator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 30, "Focal Plane X Resolution", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 31, "Focal Plane X Resolution Denominator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 32, "Focal Plane X Resolution Numerator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 33, "Focal Plane Y Resolution", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 34, "Focal Plane Y Resolution Denominator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 35, "Focal Plane Y Resolution Numerator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 36, "Gain Control", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 37, "Gain Control Denominator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 38, "Gain Control Numerator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 39, "Gain Control Text", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 40, "I S O Speed", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 41, "Lens Manufacturer", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 42, "Lens Model", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 43, "Light Source", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 44, "Maker Note", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 45, "Maker Note Offset", xlCentre, "0", FontName, FontSize, "Photo")
            ' Max Aperture uses the three-decimal format like Aperture, while its Denominator and
            ' Numerator columns at offsets 47 and 48 use the integer format "0".
            AddTitle(startMeta, startPhotoLessCommon + 46, "Max Aperture", xlCentre, "0.000;-0.000;", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 47, "Max Aperture Denominator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 48, "Max Aperture Numerator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 49, "Metering Mode", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 50, "Metering Mode Text", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 51, "Orientation", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 52, "Orientation Text", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 53, "People Names", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 54, "Photometric Interpretation", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 55, "Photometric Interpretation Text", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 56, "Program Mode", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 57, "Program Mode Text", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 58, "Related Sound File", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 59, "Saturation", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 60, "Saturation Text", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 61, "Sharpness", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 62, "Sharpness Text", xlCentre, "0", FontName, FontSize, "Photo")
            ' Shutter Speed is shown with three decimals and a blank for zero; its Denominator and
            ' Numerator at offsets 64 and 65 stay integer-formatted.
            AddTitle(startMeta, startPhotoLessCommon + 63, "Shutter Speed", xlCentre, "0.000;-0.000;", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 64, "Shutter Speed Denominator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 65, "Shutter Speed Numerator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 66, "Subject Distance", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 67, "Subject Distance Denominator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 68, "Subject Distance Numerator", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 69, "Tag View Aggregate", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 70, "Transcoded For Sync", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 71, "White Balance", xlCentre, "0", FontName, FontSize, "Photo")
            AddTitle(startMeta, startPhotoLessCommon + 72, "White Balance Text", xlCentre, "0", FontName, FontSize, "Photo")
        End If
        ' The GPS group spans offsets 0 to 55, 56 consecutive columns labelled "PhotoGPS". Offsets
        ' 0 to 7 gather the position columns first, and the ratio-style Denominator and Numerator
        ' columns follow from offset 8 onward.
        If startPhotoGPS <> 0 Then
            AddTitle(startMeta, startPhotoGPS + 0, "Latitude", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 1, "Latitude Ref", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 2, "Longitude", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 3, "Longitude Ref", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            ' The two decimal coordinate columns show six decimal places, with zero left blank. A
            ' value of 12.5 displays as 12.500000 and -0.25 as -0.250000. A position of exactly 0
            ' therefore looks the same as a missing one.
            AddTitle(startMeta, startPhotoGPS + 4, "Decimal Latitude", xlCentre, "0.000000;-0.000000;", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 5, "Decimal Longitude", xlCentre, "0.000000;-0.000000;", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 6, "Google GPS", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 7, "Open in Google Maps", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 8, "Altitude", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 9, "Altitude Denominator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 10, "Altitude Numerator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 11, "Altitude Ref", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 12, "Area Information", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            ' The GPS Date column uses the two-digit-year date-time format, so a zero value shows
            ' as a blank cell.
            AddTitle(startMeta, startPhotoGPS + 13, "Date", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 14, "Dest Bearing", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 15, "Dest Bearing Denominator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 16, "Dest Bearing Numerator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 17, "Dest Bearing Ref", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 18, "Dest Distance", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 19, "Dest Distance Denominator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 20, "Dest Distance Numerator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 21, "Dest Distance Ref", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 22, "Dest Latitude", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 23, "Dest Latitude Denominator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 24, "Dest Latitude Numerator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 25, "Dest Latitude Ref", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 26, "Dest Longitude", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 27, "Dest Longitude Denominator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 28, "Dest Longitude Numerator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 29, "Dest Longitude Ref", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 30, "Differential", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 31, "DOP", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 32, "DOP Denominator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 33, "DOP Numerator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 34, "Img Direction", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 35, "Img Direction Denominator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 36, "Img Direction Numerator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 37, "Img Direction Ref", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            ' The latitude and longitude Denominator and Numerator columns sit at offsets 38 to
            ' 41, far from Latitude and Longitude at offsets 0 and 2. Their placement is purely by
            ' offset, not by name.
            AddTitle(startMeta, startPhotoGPS + 38, "Latitude Denominator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 39, "Latitude Numerator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 40, "Longitude Denominator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 41, "Longitude Numerator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 42, "Map Datum", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 43, "Measure Mode", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 44, "Processing Method", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 45, "Satellites", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 46, "Speed", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 47, "Speed Denominator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 48, "Speed Numerator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 49, "Speed Ref", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 50, "Status", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 51, "Track", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 52, "Track Denominator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 53, "Track Numerator", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 54, "Track Ref", xlCentre, "0", FontName, FontSize, "PhotoGPS")
            AddTitle(startMeta, startPhotoGPS + 55, "Version ID", xlCentre, "0", FontName, FontSize, "PhotoGPS")
        End If
        ' The image group spans offsets 0 to 13, fourteen columns labelled "Image", all with the
        ' integer format "0", including Dimensions, which is text-like.
        If startImage <> 0 Then
            AddTitle(startMeta, startImage + 0, "Bit Depth", xlCentre, "0", FontName, FontSize, "Image")
            AddTitle(startMeta, startImage + 1, "Color Space", xlCentre, "0", FontName, FontSize, "Image")
            AddTitle(startMeta, startImage + 2, "Compressed Bits Per Pixel", xlCentre, "0", FontName, FontSize, "Image")
            AddTitle(startMeta, startImage + 3, "Compressed Bits Per Pixel Denominator", xlCentre, "0", FontName, FontSize, "Image")
            AddTitle(startMeta, startImage + 4, "Compressed Bits Per Pixel Numerator", xlCentre, "0", FontName, FontSize, "Image")
            AddTitle(startMeta, startImage + 5, "Compression", xlCentre, "0", FontName, FontSize, "Image")
            AddTitle(startMeta, startImage + 6, "Compression Text", xlCentre, "0", FontName, FontSize, "Image")
            AddTitle(startMeta, startImage + 7, "Dimensions", xlCentre, "0", FontName, FontSize, "Image")
            AddTitle(startMeta, startImage + 8, "Horizontal Resolution", xlCentre, "0", FontName, FontSize, "Image")
            AddTitle(startMeta, startImage + 9, "Horizontal Size", xlCentre, "0", FontName, FontSize, "Image")
            AddTitle(startMeta, startImage + 10, "Image I D", xlCentre, "0", FontName, FontSize, "Image")
            AddTitle(startMeta, startImage + 11, "Resolution Unit", xlCentre, "0", FontName, FontSize, "Image")
            AddTitle(startMeta, startImage + 12, "Vertical Resolution", xlCentre, "0", FontName, FontSize, "Image")
            AddTitle(startMeta, startImage + 13, "Vertical Size", xlCentre, "0", FontName, FontSize, "Image")
        End If
        ' The media group spans offsets 0 to 31, thirty-two columns labelled "Media". Only the two
        ' dates and Duration get special formats; everything else uses "0".
        If startMedia <> 0 Then
            AddTitle(startMeta, startMedia + 0, "Author Url", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 1, "Average Level", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 2, "Class Primary I D", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 3, "Class Secondary I D", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 4, "Collection Group I D", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 5, "Collection I D", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 6, "Content Distributor", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 7, "Content I D", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 8, "Creator Application", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 9, "Creator Application Version", xlCentre, "0", FontName, FontSize, "Media")
            ' Date Encoded and Date Released use the two-digit-year date-time pattern with blank
            ' zeros.
            AddTitle(startMeta, startMedia + 10, "Date Encoded", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 11, "Date Released", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "Media")
            ' Duration uses the elapsed-hours format, so a long recording keeps a total hour count
            ' above 24 instead of wrapping around each day.
            AddTitle(startMeta, startMedia + 12, "Duration", xlCentre, "[hh]:mm:ss;;", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 13, "D V D I D", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 14, "Encoded By", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 15, "Encoding Settings", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 16, "Frame Count", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 17, "M C D I", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 18, "Metadata Content Provider", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 19, "Producer", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 20, "Promotion Url", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 21, "Protection Type", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 22, "Provider Rating", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 23, "Provider Style", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 24, "Publisher", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 25, "Subscription Content Id", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 26, "Sub Title", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 27, "Unique File Identifier", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 28, "User No Auto Info", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 29, "User Web Url", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 30, "Writer", xlCentre, "0", FontName, FontSize, "Media")
            AddTitle(startMeta, startMedia + 31, "Year", xlCentre, "0", FontName, FontSize, "Media")
        End If
        ' The audio group spans offsets 0 to 9, ten columns labelled "Audio". Compression,
        ' Encoding Bitrate, Sample Size, Stream Name and Stream Number also appear in the video
        ' group below, in separate columns under a different last argument.
        If startAudio <> 0 Then
            AddTitle(startMeta, startAudio + 0, "Channel Count", xlCentre, "0", FontName, FontSize, "Audio")
            AddTitle(startMeta, startAudio + 1, "Compression", xlCentre, "0", FontName, FontSize, "Audio")
            AddTitle(startMeta, startAudio + 2, "Encoding Bitrate", xlCentre, "0", FontName, FontSize, "Audio")
            AddTitle(startMeta, startAudio + 3, "Format", xlCentre, "0", FontName, FontSize, "Audio")
            AddTitle(startMeta, startAudio + 4, "Is Variable Bit Rate", xlCentre, "0", FontName, FontSize, "Audio")
            AddTitle(startMeta, startAudio + 5, "Peak Value", xlCentre, "0", FontName, FontSize, "Audio")
            AddTitle(startMeta, startAudio + 6, "Sample Rate", xlCentre, "0", FontName, FontSize, "Audio")
            AddTitle(startMeta, startAudio + 7, "Sample Size", xlCentre, "0", FontName, FontSize, "Audio")
            AddTitle(startMeta, startAudio + 8, "Stream Name", xlCentre, "0", FontName, FontSize, "Audio")
            AddTitle(startMeta, startAudio + 9, "Stream Number", xlCentre, "0", FontName, FontSize, "Audio")
        End If
        ' The video group spans offsets 0 to 13, fourteen columns labelled "Video". Its Transcoded
        ' For Sync title repeats one in the less common photo group; the two are distinct columns
        ' because their start fields differ.
        If startVideo <> 0 Then
            AddTitle(startMeta, startVideo + 0, "Compression", xlCentre, "0", FontName, FontSize, "Video")
            AddTitle(startMeta, startVideo + 1, "Director", xlCentre, "0", FontName, FontSize, "Video")
            AddTitle(startMeta, startVideo + 2, "Encoding Bitrate", xlCentre, "0", FontName, FontSize, "Video")
            AddTitle(startMeta, startVideo + 3, "Four C C", xlCentre, "0", FontName, FontSize, "Video")
            AddTitle(startMeta, startVideo + 4, "Frame Height", xlCentre, "0", FontName, FontSize, "Video")
            AddTitle(startMeta, startVideo + 5, "Frame Rate", xlCentre, "0", FontName, FontSize, "Video")
            AddTitle(startMeta, startVideo + 6, "Frame Width", xlCentre, "0", FontName, FontSize, "Video")
            AddTitle(startMeta, startVideo + 7, "Horizontal Aspect Ratio", xlCentre, "0", FontName, FontSize, "Video")
            AddTitle(startMeta, startVideo + 8, "Sample Size", xlCentre, "0", FontName, FontSize, "Video")
            AddTitle(startMeta, startVideo + 9, "Stream Name", xlCentre, "0", FontName, FontSize, "Video")
            AddTitle(startMeta, startVideo + 10, "Stream Number", xlCentre, "0", FontName, FontSize, "Video")
            AddTitle(startMeta, startVideo + 11, "Total Bitrate", xlCentre, "0", FontName, FontSize, "Video")
            AddTitle(startMeta, startVideo + 12, "Transcoded For Sync", xlCentre, "0", FontName, FontSize, "Video")
            AddTitle(startMeta, startVideo + 13, "Vertical Aspect Ratio", xlCentre, "0", FontName, FontSize, "Video")
        End If
        ' The music group spans offsets 0 to 17, eighteen columns labelled "Music", all with the
        ' integer format "0".
        If startMusic <> 0 Then
            AddTitle(startMeta, startMusic + 0, "Album Artist", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 1, "Album I D", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 2, "Album Title", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 3, "Artist", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 4, "Beats Per Minute", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 5, "Composer", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 6, "Conductor", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 7, "Content Group Description", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 8, "Display Artist", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 9, "Genre", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 10, "Initial Key", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 11, "Is Compilation", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 12, "Lyrics", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 13, "Mood", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 14, "Part Of Set", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 15, "Period", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 16, "Synchronized Lyrics", xlCentre, "0", FontName, FontSize, "Music")
            AddTitle(startMeta, startMusic + 17, "Track Number", xlCentre, "0", FontName, FontSize, "Music")
        End If
        ' The Outlook group spans offsets 0 to 4, five columns. Message Delivery Time is the only
        ' one with a date format.
        If startOutlook <> 0 Then
            AddTitle(startMeta, startOutlook + 0, "Message Class", xlCentre, "0", FontName, FontSize, "Outlook")
            AddTitle(startMeta, startOutlook + 1, "Subject", xlCentre, "0", FontName, FontSize, "Outlook")
            AddTitle(startMeta, startOutlook + 2, "Keywords", xlCentre, "0", FontName, FontSize, "Outlook")
            AddTitle(startMeta, startOutlook + 3, "Display To", xlCentre, "0", FontName, FontSize, "Outlook")
            AddTitle(startMeta, startOutlook + 4, "Message Delivery Time", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "Outlook")
        End If
        ' The calendar group spans offsets 0 to 10, eleven columns labelled "Calendar". The
        ' appointment times use the date-time pattern and Duration uses the elapsed-hours format.
        If startCalendar <> 0 Then
            AddTitle(startMeta, startCalendar + 0, "Appointment Start Time", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "Calendar")
            AddTitle(startMeta, startCalendar + 1, "Appointment End Time", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "Calendar")
            AddTitle(startMeta, startCalendar + 2, "Appointment Message Class", xlCentre, "0", FontName, FontSize, "Calendar")
            AddTitle(startMeta, startCalendar + 3, "Busy Status", xlCentre, "0", FontName, FontSize, "Calendar")
            AddTitle(startMeta, startCalendar + 4, "Duration", xlCentre, "[hh]:mm:ss;;", FontName, FontSize, "Calendar")
            AddTitle(startMeta, startCalendar + 5, "Label", xlCentre, "0", FontName, FontSize, "Calendar")
            AddTitle(startMeta, startCalendar + 6, "Location", xlCentre, "0", FontName, FontSize, "Calendar")
            AddTitle(startMeta, startCalendar + 7, "Meeting Status", xlCentre, "0", FontName, FontSize, "Calendar")
            AddTitle(startMeta, startCalendar + 8, "Recurrence Pattern Description", xlCentre, "0", FontName, FontSize, "Calendar")
            AddTitle(startMeta, startCalendar + 9, "Response Status", xlCentre, "0", FontName, FontSize, "Calendar")
            AddTitle(startMeta, startCalendar + 10, "Time Zone", xlCentre, "0", FontName, FontSize, "Calendar")
        End If
        ' The common contact group spans offsets 0 to 37, thirty-eight columns labelled
        ' "ContactCommon". The address titles repeat in Business, Home and Other sets, and the
        ' three email sets take offsets 26 to 37 in groups of four.
        If startContactCommon <> 0 Then
            AddTitle(startMeta, startContactCommon + 0, "File As", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 1, "Primary Phone", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 2, "Selected Mailing Address", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 3, "Business Address Street", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 4, "Business Address City", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 5, "Business Address State", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 6, "Business Address Postal Code", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 7, "Business Address Country", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 8, "Business Address Post Office Box", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 9, "Business Phone", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 10, "Business Phone2", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 11, "Home Address Street", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 12, "Home Address City", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 13, "Home Address State", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 14, "Home Address Postal Code", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 15, "Home Address Country", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 16, "Home Address Post Office Box", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 17, "Home Fax", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 18, "Home Phone", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 19, "Home Phone2", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 20, "Other Address Street", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 21, "Other Address City", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 22, "Other Address State", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 23, "Other Address Postal Code", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 24, "Other Address Country", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 25, "Other Phone", xlCentre, "0", FontName, FontSize, "ContactCommon")
            ' Each email set is Address, Display As, Display Name, Type at four consecutive
            ' offsets. Email1 starts at 26, Email2 at 30 and Email3 at 34, so a new field per set
            ' would shift every later offset.
            AddTitle(startMeta, startContactCommon + 26, "Email1 Address", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 27, "Email1 Display As", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 28, "Email1 Display Name", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 29, "Email1 Type", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 30, "Email2 Address", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 31, "Email2 Display As", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 32, "Email2 Display Name", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 33, "Email2 Type", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 34, "Email3 Address", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 35, "Email3 Display As", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 36, "Email3 Display Name", xlCentre, "0", FontName, FontSize, "ContactCommon")
            AddTitle(startMeta, startContactCommon + 37, "Email3 Type", xlCentre, "0", FontName, FontSize, "ContactCommon")
        End If
        ' The less common contact group spans offsets 0 to 40, forty-one columns labelled
        ' "ContactLessCommon", every one with the integer format "0".
        If startContactLessCommon <> 0 Then
            AddTitle(startMeta, startContactLessCommon + 0, "Assistant Name", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 1, "Assistant Phone", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 2, "Birthday", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 3, "Business Fax", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 4, "Business Home Page", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 5, "Callback Phone", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 6, "Car Phone", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 7, "Cellular Phone", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 8, "Children Names", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 9, "Company Main Phone", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 10, "Company Name", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 11, "Computer Network Name", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 12, "Contact Has Picture", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 13, "Customer Id", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 14, "Department Name", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 15, "Display Name", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 16, "Display Name Prefix", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 17, "Ftp Site", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 18, "Generation", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 19, "Given Name", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 20, "Government Id", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 21, "Hobbies", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 22, "Initials", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 23, "Instant Messenger Address", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 24, "Internet Free Busy Address", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 25, "Isdn", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 26, "Manager Name", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 27, "Middle Name", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 28, "Nickname", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 29, "Office Location", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 30, "Pager", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 31, "Personal Home Page", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 32, "Primary Fax", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 33, "Profession", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 34, "Radio Phone", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 35, "Spouse Name", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 36, "Surname", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 37, "Telex", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 38, "Title", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 39, "Tty Tdd Phone", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
            AddTitle(startMeta, startContactLessCommon + 40, "Wedding Anniversary", xlCentre, "0", FontName, FontSize, "ContactLessCommon")
        End If
        ' The journal group spans offsets 0 to 4, five columns. Start and end times use the
        ' two-digit-year date-time pattern, and Journal Duration uses the elapsed-hours format.
        If startJournal <> 0 Then
            AddTitle(startMeta, startJournal + 0, "Journal Start Time", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "Journal")
            AddTitle(startMeta, startJournal + 1, "Journal End Time", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "Journal")
            AddTitle(startMeta, startJournal + 2, "Journal Duration", xlCentre, "[hh]:mm:ss;;", FontName, FontSize, "Journal")
            AddTitle(startMeta, startJournal + 3, "Journal Type", xlCentre, "0", FontName, FontSize, "Journal")
            AddTitle(startMeta, startJournal + 4, "Journal Type Description", xlCentre, "0", FontName, FontSize, "Journal")
        End If
        ' The common email group covers offsets 0 to 7, eight columns, but the calls are not in
        ' offset order. Offsets 6 and 7 are titled before offset 5.
        If startEmailCommon <> 0 Then
            AddTitle(startMeta, startEmailCommon + 0, "Client Submit Time", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "EmailCommon")
            AddTitle(startMeta, startEmailCommon + 1, "Received By Name", xlCentre, "0", FontName, FontSize, "EmailCommon")
            AddTitle(startMeta, startEmailCommon + 2, "Received By Email Address", xlCentre, "0", FontName, FontSize, "EmailCommon")
            AddTitle(startMeta, startEmailCommon + 3, "Display Bcc", xlCentre, "0", FontName, FontSize, "EmailCommon")
            AddTitle(startMeta, startEmailCommon + 4, "Display Cc", xlCentre, "0", FontName, FontSize, "EmailCommon")
            ' Sender Email Address goes to offset 6 and Sent Representing Name to offset 7. Their
            ' position comes from the offset, not from being called before Recipients.
            AddTitle(startMeta, startEmailCommon + 6, "Sender Email Address", xlCentre, "0", FontName, FontSize, "EmailCommon")
            AddTitle(startMeta, startEmailCommon + 7, "Sent Representing Name", xlCentre, "0", FontName, FontSize, "EmailCommon")
            ' Recipients is titled last in this block but lands at offset 5, between Display Cc at
            ' offset 4 and Sender Email Address at offset 6. If startEmailCommon were 200,
            ' Recipients would be column 205.
            AddTitle(startMeta, startEmailCommon + 5, "Recipients", xlCentre, "0", FontName, FontSize, "EmailCommon")
        End If
        ' The less common email group spans offsets 0 to 32, thirty-three columns labelled
        ' "EmailLessCommon". Four time columns use the two-digit-year date-time pattern.
        If startEmailLessCommon <> 0 Then
            AddTitle(startMeta, startEmailLessCommon + 0, "Billing Information", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 1, "Delivery Report Requested", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 2, "Gender", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 3, "In Reply To", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 4, "Internet Code Page", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 5, "Internet Message Id", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 6, "Internet References", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 7, "Is Hidden", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 8, "Is Private", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 9, "Is Read Only", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 10, "Is System", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 11, "Last Verb Execution Time", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 12, "Original Display To", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 13, "Provider Submit Time", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 14, "Read Receipt Entry Id", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 15, "Read Receipt Requested", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 16, "Read Receipt Search Key", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 17, "Received By Address Type", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 18, "Received By Entry Id", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 19, "Received By Search Key", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 20, "Received Representing Address Type", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 21, "Received Representing Email Address", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 22, "Received Representing Entry Id", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 23, "Received Representing Name", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 24, "Received Representing Search Key", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 25, "Reply To", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 26, "Report Text", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 27, "Report Time", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 28, "Sender Address Type", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 29, "Sent Representing Address Type", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 30, "Sent Representing Email Address", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            ' This Size column is separate from fixed column 8: it is placed relative to
            ' startEmailLessCommon and uses "0", so a zero size shows as 0 rather than blank.
            AddTitle(startMeta, startEmailLessCommon + 31, "Size", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
            AddTitle(startMeta, startEmailLessCommon + 32, "Subject Prefix", xlCentre, "0", FontName, FontSize, "EmailLessCommon")
        End If
        ' The note group spans offsets 0 to 4, five columns labelled "Note". Note Color also
        ' appears in the task group at offset 2 under a different last argument.
        If startNote <> 0 Then
            AddTitle(startMeta, startNote + 0, "Note Height", xlCentre, "0", FontName, FontSize, "Note")
            AddTitle(startMeta, startNote + 1, "Note Left", xlCentre, "0", FontName, FontSize, "Note")
            AddTitle(startMeta, startNote + 2, "Note Top", xlCentre, "0", FontName, FontSize, "Note")
            AddTitle(startMeta, startNote + 3, "Note Width", xlCentre, "0", FontName, FontSize, "Note")
            AddTitle(startMeta, startNote + 4, "Note Color", xlCentre, "0", FontName, FontSize, "Note")
        End If
        ' The task group spans offsets 0 to 14, fifteen columns labelled "Task". Its three date
        ' columns use "dd mmm yy;;", a date without time.
        If startTask <> 0 Then
            AddTitle(startMeta, startTask + 0, "Actual Work", xlCentre, "0", FontName, FontSize, "Task")
            ' "dd mmm yy;;" drops the hours and minutes that the other date columns show, and
            ' still leaves a zero date blank.
            AddTitle(startMeta, startTask + 1, "Date Completed", xlCentre, "dd mmm yy;;", FontName, FontSize, "Task")
            AddTitle(startMeta, startTask + 2, "Note Color", xlCentre, "0", FontName, FontSize, "Task")
            AddTitle(startMeta, startTask + 3, "Is All Day Event", xlCentre, "0", FontName, FontSize, "Task")
            AddTitle(startMeta, startTask + 4, "Is Complete", xlCentre, "0", FontName, FontSize, "Task")
            AddTitle(startMeta, startTask + 5, "Is Recurring", xlCentre, "0", FontName, FontSize, "Task")
            AddTitle(startMeta, startTask + 6, "Is Team Task", xlCentre, "0", FontName, FontSize, "Task")
            AddTitle(startMeta, startTask + 7, "Owner", xlCentre, "0", FontName, FontSize, "Task")
            AddTitle(startMeta, startTask + 8, "Percent Complete", xlCentre, "0", FontName, FontSize, "Task")
            AddTitle(startMeta, startTask + 9, "Task Delegation State", xlCentre, "0", FontName, FontSize, "Task")
            AddTitle(startMeta, startTask + 10, "Task Due Date", xlCentre, "dd mmm yy;;", FontName, FontSize, "Task")
            AddTitle(startMeta, startTask + 11, "Task Ownership", xlCentre, "0", FontName, FontSize, "Task")
            AddTitle(startMeta, startTask + 12, "Task Start Date", xlCentre, "dd mmm yy;;", FontName, FontSize, "Task")
            AddTitle(startMeta, startTask + 13, "Task Status", xlCentre, "0", FontName, FontSize, "Task")
            AddTitle(startMeta, startTask + 14, "Total Work", xlCentre, "0", FontName, FontSize, "Task")
        End If
        ' The communication group spans offsets 0 to 24, twenty-five columns labelled
        ' "Communication". Flag Due By uses the date-only format, and Reminder Time the date-time
        ' format.
        If startCommunication <> 0 Then
            AddTitle(startMeta, startCommunication + 0, "Sender Name", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 1, "Categories", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 2, "Companies", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 3, "Contact Names", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 4, "Conversation Topic", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 5, "Creator Name", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 6, "Disable Full Fidelity", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 7, "Flag Due By", xlCentre, "dd mmm yy;;", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 8, "Flag Icon", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 9, "Flag Status", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 10, "Number of Attachments", xlCentre, "0", FontName, FontSize, "Communication")
            ' The apostrophe in "Attachments' Names" is ordinary text inside a Visual Basic string
            ' literal, so it does not start a comment.
            AddTitle(startMeta, startCommunication + 11, "Attachments' Names", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 12, "Last Modifier Name", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 13, "Message Code Page", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 14, "Mileage", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 15, "Normalized Subject", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 16, "Outlook Version", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 17, "Priority", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 18, "Reminder Override Default", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 19, "Reminder Play Sound", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 20, "Reminder Sound File", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 21, "Reminder Minutes Before Start", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 22, "Is Reminder Set", xlCentre, "0", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 23, "Reminder Time", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "Communication")
            AddTitle(startMeta, startCommunication + 24, "Sensitivity", xlCentre, "0", FontName, FontSize, "Communication")
        End If
        ' The body group is written when startCommunicationBody is nonzero. How many of its
        ' columns are titled then depends on lenCommunicationBody.
        If startCommunicationBody <> 0 Then
            ' Body is always titled when the group is present. It and the two columns below are
            ' the only metadata columns passed xlLeft instead of xlCentre.
            AddTitle(startMeta, startCommunicationBody + 0, "Body", xlLeft, "0", FontName, FontSize, "CommunicationBody")
            ' Offsets 1 and 2 are titled only when lenCommunicationBody is greater than 1. With a
            ' length of 1 only Body appears; with 3, all three titles appear. A length of exactly
            ' 2 still gets both extra titles, because the test is "> 1", not a per-column check.
            If lenCommunicationBody > 1 Then
                AddTitle(startMeta, startCommunicationBody + 1, "Body Html Text", xlLeft, "0", FontName, FontSize, "CommunicationBody")
                AddTitle(startMeta, startCommunicationBody + 2, "Transport Message Headers", xlLeft, "0", FontName, FontSize, "CommunicationBody")
            End If
        End If
        ' The recorded-TV group spans offsets 0 to 15, sixteen columns labelled "RecordedTV". Only
        ' Date Content Expires has a date format; Original Broadcast Date and Recording Time use
        ' "0".
        If startRecordedTV <> 0 Then
            AddTitle(startMeta, startRecordedTV + 0, "Channel Number", xlCentre, "0", FontName, FontSize, "RecordedTV")
            AddTitle(startMeta, startRecordedTV + 1, "Credits", xlCentre, "0", FontName, FontSize, "RecordedTV")
            AddTitle(startMeta, startRecordedTV + 2, "Date Content Expires", xlCentre, "dd mmm yy hh:mm;;", FontName, FontSize, "RecordedTV")
            AddTitle(startMeta, startRecordedTV + 3, "Episode Name", xlCentre, "0", FontName, FontSize, "RecordedTV")
            AddTitle(startMeta, startRecordedTV + 4, "Is ATSC Content", xlCentre, "0", FontName, FontSize, "RecordedTV")
            AddTitle(startMeta, startRecordedTV + 5, "Is Closed Captioning Available", xlCentre, "0", FontName, FontSize, "RecordedTV")
            AddTitle(startMeta, startRecordedTV + 6, "Is DTV Content", xlCentre, "0", FontName, FontSize, "RecordedTV")
            AddTitle(startMeta, startRecordedTV + 7, "Is HD Content", xlCentre, "0", FontName, FontSize, "RecordedTV")
            AddTitle(startMeta, startRecordedTV + 8, "Is Repeat Broadcast", xlCentre, "0", FontName, FontSize, "RecordedTV")
            AddTitle(startMeta, startRecordedTV + 9, "Is SAP", xlCentre, "0", FontName, FontSize, "RecordedTV")
            AddTitle(startMeta, startRecordedTV + 10, "Network Affiliation", xlCentre, "0", FontName, FontSize, "RecordedTV")
            AddTitle(startMeta, startRecordedTV + 11, "Original Broadcast Date", xlCentre, "0", FontName, FontSize, "RecordedTV")
            AddTitle(startMeta, startRecordedTV + 12, "Program Description", xlCentre, "0", FontName, FontSize, "RecordedTV")
            AddTitle(startMeta, startRecordedTV + 13, "Recording Time", xlCentre, "0", FontName, FontSize, "RecordedTV")
            AddTitle(startMeta, startRecordedTV + 14, "Station Call Sign", xlCentre, "0", FontName, FontSize, "RecordedTV")
            AddTitle(startMeta, startRecordedTV + 15, "Station Name", xlCentre, "0", FontName, FontSize, "RecordedTV")
        End If
        ' Restores Excel alerts. On Error Resume Next means this line runs even if earlier
        ' AddTitle calls failed, so alerts are not left off by a bad column.
        xlApp.Application.DisplayAlerts = True

    End Sub

End Class
