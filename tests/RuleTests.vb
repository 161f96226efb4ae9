''' <summary>The rules the catalogue jobs rest on, through the Engine's own members.</summary>
Public Class RuleTests
    Private ReadOnly myEngine As New ZenmeZo.Engine

    <Fact>
    Public Sub ColumnLettersRunFromAToZZ()
        Assert.Equal({"A", "Z", "AA", "AZ", "BA", "ZZ"}, {1, 26, 27, 52, 53, 702}.Select(Function(n) CStr(myEngine.ColumnABC(n))))
    End Sub

    <Fact>
    Public Sub AttributesBecomeLettersInAFixedOrder()
        Assert.Equal("-", myEngine.ConvertAttributes(0))
        Assert.Equal("RA", myEngine.ConvertAttributes(33))
        Assert.Equal("HSD", myEngine.ConvertAttributes(2 + 4 + 16))
        Assert.Equal("LZ", myEngine.ConvertAttributes(1024 + 2048))
        Assert.Equal("", myEngine.ConvertAttributes(128))
    End Sub

    <Fact>
    Public Sub DatesBecomeExcelSerialsAndOtherValuesPassThrough()
        Assert.Equal(44260.75, CDbl(myEngine.ConvertDate(New Date(2021, 3, 5, 18, 0, 0))), 6)
        Assert.Equal(61.0, CDbl(myEngine.ConvertDate(New Date(1900, 3, 1))), 6)
        Assert.Equal("text", myEngine.ConvertDate("text"))
    End Sub

    <Fact>
    Public Sub ListsJoinWithSemicolonsAndNothingClearsTheCell()
        Dim cell As Object = "old"
        myEngine.AddValueAsObject(cell, {"Smith", "Jones"})
        Assert.Equal("Smith; Jones", cell)
        myEngine.AddValueAsObject(cell, Nothing)
        Assert.Equal("", cell)
    End Sub

    <Fact>
    Public Sub GpsTriplesBecomeDecimalDegreesAndNoneGivesTheMarker()
        Dim degrees As Object = 0
        myEngine.AddGPSAsObject(degrees, {51.0, 30.0, 36.0})
        Assert.Equal(51.51, CDbl(degrees), 6)
        myEngine.AddGPSAsObject(degrees, Nothing)
        Assert.Equal(-2000.0, CDbl(degrees))
    End Sub

    <Fact>
    Public Sub EnabledGroupsReserveColumnsBackToBack()
        Dim first As Object = 0, second As Object = 0, skipped As Object = 0
        myEngine.AddStart(True, first, 10)
        myEngine.AddStart(False, skipped, 5)
        myEngine.AddStart(True, second, 3)
        Assert.Equal({0, 0, 10}, {CInt(first), CInt(skipped), CInt(second)})
    End Sub

    <Fact>
    Public Sub OutlookCodesBecomeWordsAndUnknownCodesPassThrough()
        Assert.Equal("High", myEngine.strPriority(2))
        Assert.Equal("", myEngine.strPriority(3))
        Assert.Equal(9, myEngine.strPriority(9))
        Assert.Equal("Normal", myEngine.strSensitivity(3))
        Assert.Equal("Y", myEngine.strBoolean("True"))
        Assert.Equal("Out of Office", myEngine.strBusyStatus(3))
        Assert.Equal("Task completed", myEngine.strTaskStatus(2))
    End Sub
End Class
