Imports System.IO
Imports System.Reflection

''' <summary>
''' The backup file and the archive file round trips, on tables the program fills from the gateway
''' stand-in.
''' </summary>
Public Class BackupAndArchiveTests
    Implements IClassFixture(Of GatewayFixture)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so these shared settings are set again before
    ''' every test: the program's gateway calls go to the fixture's address, and the meter read day
    ''' is fixed at 15.
    ''' </summary>
    Public Sub New(ByVal fixture As GatewayFixture)
        TEDECCAddress = fixture.Address
        MeterReadDay = 15
    End Sub

    ''' <summary>
    ''' These are the billing columns compared in both round trip tests, charges and demand fields
    ''' included.
    ''' </summary>
    Private Shared ReadOnly strBilling() As String = {"TimeStamp", "Power", "Cost", "MinCharge", "FixedCharge", "DemandCharge", "DemandChargePPA", "DemandChargeTime", "DemandChargeTOU"}

    ''' <summary>
    ''' A table's rows as text, oldest first; charges compare by value, whatever their scale.
    ''' </summary>
    Private Shared Function Rows(ByVal table As DataTable, ParamArray strColumns() As String) As String()
        ' Sorting by TimeStamp makes the comparison independent of the order in which rows were
        ' fetched or parsed. Decimals go through Double, so 0.20D and 0.2D both print as "0.2".
        Return New DataView(table, "", "TimeStamp ASC", DataViewRowState.CurrentRows).Cast(Of DataRowView) _
            .Select(Function(drv) String.Join(";", strColumns.Select(Function(strCol) If(TypeOf drv(strCol) Is Decimal, CDbl(drv(strCol)), drv(strCol)).ToString()))).ToArray()
    End Function

    ''' <summary>
    ''' Load_File_Data reads the file through ParseHistoryData, which only its file dialog reaches.
    ''' </summary>
    Private Shared Function Parse(Of T)(ByVal bytes() As Byte, ByVal lngOffset As ULong, ByVal lngSize As ULong, ParamArray objFlags() As Object) As T
        ' ParseHistoryData has one overload per table type, and they differ in the ByRef type of
        ' their fourth parameter. Single throws if no overload matches or more than one does.
        Dim miParse As MethodInfo = GetType(HistoryFile).GetMethods(BindingFlags.NonPublic Or BindingFlags.Static).Single(
            Function(mi) mi.Name = "ParseHistoryData" AndAlso mi.GetParameters()(3).ParameterType Is GetType(T).MakeByRefType())
        ' The fourth slot starts as Nothing and receives the parsed table. Any flags, such as the
        ' Boolean and header byte the day and Spyder blocks use, follow it.
        Dim objArgs() As Object = New Object() {bytes, lngOffset, lngSize, Nothing}.Concat(objFlags).ToArray()
        miParse.Invoke(Nothing, objArgs)
        ' Invoke copies ByRef results back into the argument array, so slot 3 now holds the table
        ' the parser built.
        Return objArgs(3)
    End Function

    <Fact>
    Public Sub BackupBlocksReadBackTheRowsTheyWereMadeFrom()
        ' The tables start as Nothing and are filled ByRef by Gateway_Get_dt from the fixture's
        ' HTTP server.
        Dim tblMinute As DataSet2.MTUMinuteDataDataTable = Nothing
        Dim tblDay As DataSet2.DefaultDataDataTable = Nothing
        Dim tblBilling As DataSet2.MTUBPeriodDataDataTable = Nothing
        Dim tblSpyderHour As DataSet2.DefaultDataDataTable = Nothing
        GateWay.Gateway_Get_dt(tblMinute, 1, 0)
        GateWay.Gateway_Get_dt(tblDay, 1, False, 0, dataDuration.day)
        GateWay.Gateway_Get_dt(tblBilling, 1, 0)
        GateWay.Gateway_Get_dt(tblSpyderHour, 3, True, 0, dataDuration.hour)

        ' Save_File_Data's layout: MTU 1's minute, day and billing blocks, Spyder channel 3's hour block.
        Dim bytFile(&H1C8010 - 1) As Byte
        Dim bytBlock(&HD000 - 1) As Byte
        HistoryFile.AssembleHistoryData(bytBlock, &HD000UL, tblMinute)
        bytBlock.CopyTo(bytFile, 0)
        ReDim bytBlock(&H3000 - 1)
        ' This header byte and the True flag are the same ones handed to the parser for this
        ' block.
        HistoryFile.AssembleHistoryData(bytBlock, &H3000UL, tblDay, &HA4, True)
        bytBlock.CopyTo(bytFile, &H54000)
        ReDim bytBlock(&H2000 - 1)
        HistoryFile.AssembleHistoryData(bytBlock, &H2000UL, tblBilling)
        bytBlock.CopyTo(bytFile, &H60000)
        ReDim bytBlock(&H2000 - 1)
        HistoryFile.AssembleHistoryData(bytBlock, &H2000UL, tblSpyderHour, &HA5)
        ' A blank run inside the block: the newer half of the records moves on to the next 4 KiB boundary.
        ' Channel 2's block before it stays blank.
        Dim intHalf As Integer = 36 * 14
        ' The channel blocks are &H2000 apart from &H128000, so channel 3 starts at &H128000 + 2 ×
        ' &H2000 = &H12C000.
        Dim intSpyderBlock As Integer = &H128000 + 2 * &H2000
        ' This &HFF fill covers channel 2's block and all of channel 3's block. The parser must
        ' therefore treat &HFF runs as empty rather than as records.
        For intBlank As Integer = intSpyderBlock - &H2000 To intSpyderBlock + &H2000 - 1
            bytFile(intBlank) = &HFF
        Next
        ' 36 records of 14 bytes make 504 bytes. The first 504 bytes go at the block start, the
        ' next 504 at offset &H1000, and the 3592 bytes between them stay &HFF.
        Array.Copy(bytBlock, 0, bytFile, intSpyderBlock, intHalf)
        Array.Copy(bytBlock, intHalf, bytFile, intSpyderBlock + &H1000, intHalf)

        Assert.Equal(Rows(tblMinute, "TimeStamp", "Power", "Cost", "Voltage", "PF"),
                     Rows(Parse(Of DataSet2.MTUMinuteDataDataTable)(bytFile, 0UL, &HD000UL), "TimeStamp", "Power", "Cost", "Voltage", "PF"))
        Assert.Equal(Rows(tblDay, "TimeStamp", "Power", "Cost"),
                     Rows(Parse(Of DataSet2.DefaultDataDataTable)(bytFile, &H54000UL, &H3000UL, True, CByte(&HA4)), "TimeStamp", "Power", "Cost"))
        Assert.Equal(Rows(tblBilling, strBilling), Rows(Parse(Of DataSet2.MTUBPeriodDataDataTable)(bytFile, &H60000UL, &H2000UL), strBilling))
        Assert.Equal(Rows(tblSpyderHour, "TimeStamp", "Power", "Cost"),
                     Rows(Parse(Of DataSet2.DefaultDataDataTable)(bytFile, CULng(intSpyderBlock), &H2000UL, False, CByte(&HA5)), "TimeStamp", "Power", "Cost"))
        ' Channel 2's block is all &HFF and must parse to a table with no rows.
        Assert.Empty(Parse(Of DataSet2.DefaultDataDataTable)(bytFile, CULng(intSpyderBlock - &H2000), &H2000UL, False, CByte(&HA5)).Rows)
    End Sub

    <Fact>
    Public Sub ArchiveSectionsReadBackAndAppendDropsHeldTimestamps()
        Dim tblHour As DataSet2.DefaultDataDataTable = Nothing
        Dim tblBilling As DataSet2.MTUBPeriodDataDataTable = Nothing
        GateWay.Gateway_Get_dt(tblHour, 1, False, 0, dataDuration.hour)
        GateWay.Gateway_Get_dt(tblBilling, 1, 0)
        Dim msArchive As New MemoryStream
        Dim sw As New StreamWriter(msArchive)
        ArchiveFile.Write_Archive_dt(sw, tblHour, "[MH1]")
        ArchiveFile.Write_Archive_dt(sw, tblBilling, "[MM1]")
        sw.WriteLine("[END]")
        ' StreamWriter buffers its output, so without Flush the later ToArray would miss the
        ' sections.
        sw.Flush()

        Dim tblHourIn As DataSet2.DefaultDataDataTable = Nothing
        Dim tblBillingIn As New DataSet2.MTUBPeriodDataDataTable
        Dim sr As New StreamReader(New MemoryStream(msArchive.ToArray()))
        ' The first line is the "[MH1]" tag. ReadArchive_dt reads until the next tag and leaves
        ' that tag in strTag, which the next assertion checks.
        Dim strTag As String = sr.ReadLine()
        ArchiveFile.ReadArchive_dt(sr, tblHourIn, strTag)
        Assert.Equal("[MM1]", strTag)
        ArchiveFile.ReadArchive_dt(sr, tblBillingIn, strTag)
        Assert.Equal(Rows(tblHour, "TimeStamp", "Power", "Cost"), Rows(tblHourIn, "TimeStamp", "Power", "Cost"))
        Assert.Equal(Rows(tblBilling, strBilling), Rows(tblBillingIn, strBilling))

        ' Appended to a table that holds the newest period already, only the older periods are added.
        Dim tblHeld As New DataSet2.MTUBPeriodDataDataTable
        ' This is the newest billing period. Its Cost is changed next so the test can tell whether
        ' the archive's copy replaced it.
        Dim drNewest As DataSet2.MTUBPeriodDataRow = tblBilling.Select("", "TimeStamp DESC")(0)
        tblHeld.ImportRow(drNewest)
        tblHeld.Rows(0)("Cost") = 1.5D
        sr = New StreamReader(New MemoryStream(msArchive.ToArray()))
        Do
            strTag = sr.ReadLine()
        Loop Until strTag = "[MM1]"
        ' With the append flag set, a period whose timestamp the table already holds is skipped.
        ' The row count therefore equals the archive's count, with no duplicate, and the held row
        ' keeps its Cost of 1.5.
        ArchiveFile.ReadArchive_dt(sr, tblHeld, strTag, True)
        Assert.Equal(tblBilling.Rows.Count, tblHeld.Rows.Count)
        Assert.Equal(1.5D, tblHeld.Select("TimeStamp = #" & drNewest.TimeStamp.ToString("MM/dd/yyyy") & "#")(0)("Cost"))

        ' Where daylight saving time ends, the hour repeated on the local clock reads back as two hours.
        Dim strTZ As String = Environment.GetEnvironmentVariable("TZ")
        ' ClearCachedData makes TimeZoneInfo.Local re-read TZ, so the conversions below use New
        ' York time.
        Environment.SetEnvironmentVariable("TZ", "America/New_York")
        TimeZoneInfo.ClearCachedData()
        Try
            Dim tblDST As New DataSet2.DefaultDataDataTable
            For intHour As Integer = 4 To 7
                ' 04:00 to 07:00 UTC on the day New York clocks go back. Both 05:00 and 06:00 UTC
                ' show as 01:00 local. Power holds the UTC hour, so each row can be told apart
                ' after the read.
                tblDST.Rows.Add(Nothing, New DateTime(2026, 11, 1, intHour, 0, 0, DateTimeKind.Utc), intHour, 0.1D)
            Next
            msArchive = New MemoryStream
            sw = New StreamWriter(msArchive)
            ArchiveFile.Write_Archive_dt(sw, tblDST, "[MH1]")
            sw.Flush()
            sr = New StreamReader(New MemoryStream(msArchive.ToArray()))
            ' This skips the "[MH1]" tag line. No "[END]" follows the section, so the read ends at
            ' the end of the stream.
            sr.ReadLine()
            ArchiveFile.ReadArchive_dt(sr, tblHourIn, strTag)
            Assert.Equal(Rows(tblDST, "TimeStamp", "Power"), Rows(tblHourIn, "TimeStamp", "Power"))
        Finally
            ' Restoring TZ, or removing it when it was unset, keeps the New York zone out of later
            ' tests.
            Environment.SetEnvironmentVariable("TZ", strTZ)
            TimeZoneInfo.ClearCachedData()
        End Try
    End Sub

    <Fact>
    Public Sub ArchiveLineWithTheWrongFieldCountIsRefused()
        ' The line splits on semicolons into five fields, the last one empty, so the reader must
        ' refuse it with this exact message.
        Dim sr As New StreamReader(New MemoryStream(Text.Encoding.UTF8.GetBytes("12/01/2026 10:00:00;1.5;0.20;0.10;" & vbLf & "[END]" & vbLf)))
        Dim ex = Assert.Throws(Of ApplicationException)(Sub() ArchiveFile.ReadArchive_dt(sr, New DataSet2.DefaultDataDataTable, ""))
        Assert.Equal("Invalid Archive File data Format", ex.Message)
    End Sub
End Class
