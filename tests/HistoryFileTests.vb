''' <summary>
''' The backup file's records, through HistoryFile's own writing and reading code.
''' </summary>
Public Class HistoryFileTests

    <Fact>
    Public Sub EachRecordKindReadsBackWhatWasWritten()
        ' One buffer holds all three records, written at offsets 3, 30 and 50.
        Dim bytes(99) As Byte
        ' A negative Cost checks that the field keeps its sign through the bytes.
        Dim minOut As New MTUMinHistory With {.TimeStamp = 1700000000UI, .Power = 2500, .Cost = -123, .Voltage = 1204, .PF = 97}
        Dim minIn As New MTUMinHistory
        HistoryFile.Create_HistoryEntry(minOut, bytes, 3)
        HistoryFile.Read_HistoryEntry(minIn, bytes, 3)
        ' Written without a header argument, the record carries &HA4, and reading without one
        ' accepts it.
        Assert.Equal(&HA4, minIn.Header)
        ' Boxing into Object arrays lets fields of different types be compared in one assertion.
        Assert.Equal(New Object() {minOut.TimeStamp, minOut.Power, minOut.Cost, minOut.Voltage, minOut.PF},
                     New Object() {minIn.TimeStamp, minIn.Power, minIn.Cost, minIn.Voltage, minIn.PF})

        Dim othOut As New OtherHistory With {.TimeStamp = 1700003600UI, .Power = 999999, .Cost = 4567}
        Dim othIn As New OtherHistory
        HistoryFile.Create_HistoryEntry(othOut, bytes, 30, &HA5)
        HistoryFile.Read_HistoryEntry(othIn, bytes, 30, &HA5)
        Assert.Equal(New Object() {CByte(&HA5), othOut.TimeStamp, othOut.Power, othOut.Cost},
                     New Object() {othIn.Header, othIn.TimeStamp, othIn.Power, othIn.Cost})

        Dim monOut As New MTUMonthHistory With {.TimeStamp = 1690000000UI, .Power = 812000, .Cost = 9876, .MinCharge = 1500UI,
            .FixedCharge = 925UI, .DemandCharge = 3120, .DemandChargePPA = 7400, .DemandTimeStamp = 1690500000UI, .DemandChargeTOU = 3}
        Dim monIn As New MTUMonthHistory
        HistoryFile.Create_HistoryEntry(monOut, bytes, 50)
        HistoryFile.Read_HistoryEntry(monIn, bytes, 50)
        ' The expected value gets the header and the checksum byte, found at offset 34 of this
        ' record, so the whole-structure comparison can match what was read.
        monOut.Header = &HA4
        monOut.CheckSum = bytes(50 + 34)
        Assert.Equal(monOut, monIn)
    End Sub

    <Fact>
    Public Sub BadChecksumAndBadHeaderAreRefused()
        Dim bytes(49) As Byte
        Dim rec As New OtherHistory With {.TimeStamp = 1700000000UI, .Power = 10, .Cost = 20}
        HistoryFile.Create_HistoryEntry(rec, bytes, 0)
        ' Flipping one bit inside the record breaks its checksum. The header is read with the
        ' matching &HA4, so the checksum is what fails.
        bytes(6) = bytes(6) Xor CByte(1)
        Dim ex = Assert.Throws(Of ApplicationException)(Sub() HistoryFile.Read_HistoryEntry(rec, bytes, 0, &HA4))
        Assert.Equal("Bad Checksum", ex.Message)

        ' A record written for the hour blocks (&HA4) read where &HA5 is expected.
        HistoryFile.Create_HistoryEntry(rec, bytes, 20)
        ex = Assert.Throws(Of ApplicationException)(Sub() HistoryFile.Read_HistoryEntry(rec, bytes, 20, &HA5))
        Assert.Equal("Bad Header Byte", ex.Message)
    End Sub

    <Fact>
    Public Sub AssembleWritesOldestFirstAndLeavesUnusedSlotsBlank()
        ' Rows go in out of order, 0, 2 and 1 hours before the newest, with Power 1, 3 and 2.
        Dim table As New DataSet2.DefaultDataDataTable
        Dim dtNewest As Date = New DateTime(2026, 3, 2, 10, 0, 0, DateTimeKind.Utc)
        For Each intHours As Integer In {0, 2, 1}
            Dim row = table.NewDefaultDataRow
            row.TimeStamp = dtNewest.AddHours(-intHours)
            row.Power = intHours + 1
            row.Cost = 0.5D
            table.Rows.Add(row)
        Next
        Dim bytes(&H1000 - 1) As Byte
        HistoryFile.AssembleHistoryData(bytes, &H1000UL, table)

        Dim rec As New OtherHistory
        For intSlot As Integer = 0 To 2
            ' Records are 14 bytes apart, with slot 0 first.
            HistoryFile.Read_HistoryEntry(rec, bytes, intSlot * 14UL, &HA4)
            Assert.Equal(Utilities.Date2UnixTime(dtNewest.AddHours(intSlot - 2)), CULng(rec.TimeStamp))
            ' Slot 0 holds the oldest row, two hours back with Power 3, which is stored as 3000.
            ' Cost 0.5 is stored as 50.
            Assert.Equal((3 - intSlot) * 1000, rec.Power)
            Assert.Equal(50, rec.Cost)
        Next
        ' Every byte past the three records stays &HFF.
        Assert.All(bytes.Skip(3 * 14), Sub(b) Assert.Equal(&HFF, b))
    End Sub
End Class
