''' <summary>
''' Reads and writes a binary history file made of fixed-size records, moving them to and from the
''' shared DataSet2 tables (four tblMTU_* indices and 32 tblSP_* channels). Load_File_Data reads the
''' whole file into memory and hands each fixed block to a ParseHistoryData overload, picked by the
''' table's declared type. That overload walks the block through the matching Read_HistoryEntry,
''' which checks a header byte and a one-byte additive checksum, and calls Find_NextOffset to jump
''' over blank &amp;HFF space. Save_File_Data goes the other way: each AssembleHistoryData overload
''' sorts a table by time, keeps the newest rows that fit, and lays them out with
''' Create_HistoryEntry at the same offsets the loader reads. Load and save must agree on offsets,
''' sizes, header bytes and the day-timestamp shift, so a change on one side needs the same change
''' on the other.
''' </summary>
Module HistoryFile

    Friend Function Load_File_Data() As Boolean
        Dim strHistoryFile As String = Nothing
        Dim lngOffset As ULong = 0
        ' for reading and writing to the file

        Dim fdlgFileName As New System.Windows.Forms.OpenFileDialog()

        fdlgFileName.Filter = "TED History Files|*.tbk|All FIles|*.*"
        fdlgFileName.Title = "History File Name"
        fdlgFileName.InitialDirectory = Microsoft.VisualBasic.FileIO.SpecialDirectories.MyDocuments
        fdlgFileName.ShowDialog()

        ' An empty FileName is what marks a cancelled dialog here, since the ShowDialog result is
        ' not checked.
        If fdlgFileName.FileName <> vbNullString Then
            strHistoryFile = fdlgFileName.FileName  ' Full path to current file
            ' Both shared flags are cleared as soon as a file is chosen and before any parsing, so
            ' they stay false even if parsing later throws.
            AutoReviewDone = False
            CheckDefaultsSet = False

            Dim bytFileData() As Byte    ' Data is stored in byte format directly translatable from/to disk
            ' The whole file is read at once, and every block below is parsed from this one array
            ' by absolute offset.
            bytFileData = My.Computer.FileSystem.ReadAllBytes(strHistoryFile)

            ' Disabled indices are skipped, so their tables keep whatever they held before this
            ' load.
            For i As UInteger = 0 To 3
                If MTUEnabled(i) Then

                    'MTU minute data
                    lngOffset = &HD000 * i
                    ' Minute blocks are &HD000 bytes each, so four of them end at &H34000, where
                    ' the hour blocks begin. Every region below is laid out the same way, as
                    ' back-to-back blocks.
                    ParseHistoryData(bytFileData, lngOffset, &HD000UL, tblMTU_minData(i))
                    ' Only the minute tables are passed to Utilities.Data_Clean after parsing.
                    Utilities.Data_Clean(tblMTU_minData(i), dataDuration.minute, True)

                    'MTU hours data
                    lngOffset = &H34000 + &H8000 * i
                    ' Four hour blocks of &H8000 from &H34000 end at &H54000, the start of the day
                    ' region.
                    ParseHistoryData(bytFileData, lngOffset, &H8000UL, tblMTU_HData(i), False, &HA4)

                    'MTU days data
                    lngOffset = &H54000 + &H3000 * i
                    ' True shifts each stored day timestamp back one day, and Save_File_Data adds
                    ' that day back.
                    ParseHistoryData(bytFileData, lngOffset, &H3000UL, tblMTU_DData(i), True, &HA4)

                    'MTU billing periods data
                    lngOffset = &H60000 + &H2000 * i
                    ' Four &H2000 billing blocks from &H60000 end at &H68000, where the channel
                    ' region starts. With no optional arguments, the overload used is the one
                    ' matching the declared type of tblMTU_MData.
                    ParseHistoryData(bytFileData, lngOffset, &H2000UL, tblMTU_MData(i))
                End If
            Next

            ' Channel regions are packed the same way: 32 minute blocks of &H6000 from &H68000
            ' reach &H128000, hours reach &H168000, months reach &H188000, and days reach
            ' &H1C8000.
            For i As UInteger = 0 To 31
                If SpChannelEnabled(i) Then

                    'Load SPA minutes data
                    lngOffset = &H68000 + &H6000 * i
                    ParseHistoryData(bytFileData, lngOffset, &H6000UL, tblSP_minData(i), False, &HA4)

                    'Load SPA hours data
                    lngOffset = &H128000 + &H2000 * i
                    ' Channel hour and day records carry header &HA5, so a record with &HA4 in
                    ' these blocks makes Read_HistoryEntry throw.
                    ParseHistoryData(bytFileData, lngOffset, &H2000UL, tblSP_HData(i), False, &HA5)

                    'Load SPA Month data
                    lngOffset = &H168000 + &H1000 * i
                    ParseHistoryData(bytFileData, lngOffset, &H1000UL, tblSP_MData(i), False, &HA4)

                    'Load SPA day data
                    lngOffset = &H188000 + &H2000 * i
                    ParseHistoryData(bytFileData, lngOffset, &H2000UL, tblSP_DData(i), True, &HA5)
                End If
            Next
            ' True only means a file was chosen and parsed. A bad header or checksum in any
            ' enabled block throws out of this function first, and any tables already refilled
            ' before it keep their new rows.
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Parses one minute block into its table. The table is passed ByRef, so a Nothing entry in the
    ''' caller's array is replaced by a new table.
    ''' </summary>
    Private Sub ParseHistoryData(ByRef bytes() As Byte, ByVal lngOffset As ULong, ByVal lngBlockSize As ULong, ByRef table As DataSet2.MTUMinuteDataDataTable)

        Dim mmhRec As New MTUMinHistory     ' Variable for extracting/storing data

        If table Is Nothing Then
            table = New DataSet2.MTUMinuteDataDataTable
        Else
            ' Existing rows are dropped, so afterwards the table holds only this block.
            table.Clear()
        End If

        ' The loop reads a record only when it starts more than PackedLength bytes before the
        ' block end. The final slot, which would end exactly at the block end, is never read; this
        ' matches AssembleHistoryData, which writes one record fewer than would fit.
        Dim lngStart As ULong = lngOffset
        ' Save current offset

        'Process the data chucks   
        While lngOffset < lngStart + (lngBlockSize - mmhRec.PackedLength)

            ' A bad header or checksum throws ApplicationException, which this loop does not
            ' catch.
            Read_HistoryEntry(mmhRec, bytes, lngOffset)

            ' On a blank record the search jumps ahead to a later &H1000 boundary instead of
            ' stepping record by record. A return of 0 means nothing valid was found before the
            ' block end.
            If mmhRec.Header = &HFF Then
                lngOffset = Find_NextOffset(bytes, lngOffset, lngStart, lngBlockSize, mmhRec.PackedLength, &HA4)
                If lngOffset = 0 Then Exit While
                Read_HistoryEntry(mmhRec, bytes, lngOffset)
            End If

            Dim objDSRow As DataSet2.MTUMinuteDataRow
            objDSRow = table.NewMTUMinuteDataRow()

            'Build data in dataset
            objDSRow.TimeStamp = UnixTime2Date(mmhRec.TimeStamp)
            ' Power is stored as an integer in thousandths, so 12345 becomes 12.345.
            objDSRow.Power = mmhRec.Power / 1000.0F

            'Keep power in full kWh
            objDSRow.Cost = mmhRec.Cost / 100.0F           ' Convert from cents to Dollars
            objDSRow.Voltage = mmhRec.Voltage / 10.0F    ' Convert from decivolts to volts
            ' PF is copied without scaling.
            objDSRow.PF = mmhRec.PF

            table.Rows.Add(objDSRow)

            lngOffset += mmhRec.PackedLength
        End While
        ' AcceptChanges leaves every loaded row Unchanged, so only later edits show up as pending
        ' changes.
        table.AcceptChanges()

    End Sub

    ''' <summary>
    ''' Decodes one minute record into mmh. From Offset the layout is: header, UInt32 timestamp at
    ''' +1, Int32 power at +5, Int32 cost at +9, UInt16 voltage at +13, UInt16 PF at +15, and
    ''' checksum at +17, all in BitConverter's byte order as Create_HistoryEntry writes them. The
    ''' checksum is read at +17 but summed over +0 through PackedLength - 2, so the two line up only
    ''' for an 18-byte PackedLength.
    ''' </summary>
    Friend Sub Read_HistoryEntry(ByRef mmh As MTUMinHistory, ByRef bytes() As Byte, ByVal Offset As ULong)
        Dim intCheckSumRem As UShort = 0
        'Check for blank entry
        If bytes(Offset) = &HFF Then
            ' For a blank record only Header is set, and the other fields keep the previous
            ' record's values. Callers must therefore test Header before using them.
            mmh.Header = &HFF
            Exit Sub
        End If

        'Check for valid entry type
        If bytes(Offset) <> &HA4 Then
            Throw New ApplicationException("Bad Header Byte")
        End If

        mmh.Header = &HA4
        mmh.TimeStamp = BitConverter.ToUInt32(bytes, Offset + 1)
        mmh.Power = BitConverter.ToInt32(bytes, Offset + 5)
        mmh.Cost = BitConverter.ToInt32(bytes, Offset + 9)
        mmh.Voltage = BitConverter.ToUInt16(bytes, Offset + 13)
        mmh.PF = BitConverter.ToUInt16(bytes, Offset + 15)
        mmh.CheckSum = bytes(Offset + 17)
        ' Checksum rule: add the bytes from the header up to the byte before the checksum, then
        ' keep the low byte. Bytes summing to &H1A3 give &HA3. A UShort can hold the running sum,
        ' since even 34 bytes of &HFF total 8670.
        For i As ULong = Offset To Offset + mmh.PackedLength - 2
            intCheckSumRem += bytes(i)
        Next
        intCheckSumRem = intCheckSumRem And 255
        If intCheckSumRem <> mmh.CheckSum Then
            Throw New ApplicationException("Bad Checksum")
        End If
    End Sub

    ''' <summary>
    ''' Same walk as the minute version for records of header, timestamp, power and cost, with
    ''' the header byte chosen by the caller. When the block's first byte is blank, reading starts
    ''' one record on. lngStart stays at the block start, so neither the loop nor Find_NextOffset's
    ''' search passes the block end into the next block.
    ''' </summary>
    Private Sub ParseHistoryData(ByRef bytes() As Byte, ByVal lngOffset As ULong, ByVal lngBlockSize As ULong, ByRef table As DataSet2.DefaultDataDataTable, Optional ByVal blDayData As Boolean = False, Optional ByVal bytHeader As Byte = &HA4)
        ' One record object is reused for every slot, and its values are copied into a new DataRow
        ' on each pass.
        Dim mmhRec As New OtherHistory     ' Variable for extracting/storing data

        If table Is Nothing Then
            table = New DataSet2.DefaultDataDataTable
        Else
            table.Clear()
        End If

        'Skip past any blank entriesm so we can calculate next hour properly
        Dim lngStart As ULong = lngOffset
        ' Save current offset
        If bytes(lngStart) = &HFF Then lngOffset += mmhRec.PackedLength

        'Process the data chucks   
        While lngOffset < lngStart + (lngBlockSize - mmhRec.PackedLength)

            ' bytHeader is passed through, so a non-blank record with any other header byte
            ' throws.
            Read_HistoryEntry(mmhRec, bytes, lngOffset, bytHeader)

            If mmhRec.Header = &HFF Then
                lngOffset = Find_NextOffset(bytes, lngOffset, lngStart, lngBlockSize, mmhRec.PackedLength, bytHeader)
                ' A 0 ends parsing of this block, and the rows added so far stay in the table.
                If lngOffset = 0 Then Exit While
                Read_HistoryEntry(mmhRec, bytes, lngOffset, bytHeader)
            End If

            Dim objDSRow As DataSet2.DefaultDataRow
            objDSRow = table.NewDefaultDataRow()

            'Build data in dataset
            If blDayData Then
                ' Day records lose one day on load and AssembleHistoryData adds one on save, so an
                ' unchanged row writes back the same stored timestamp.
                objDSRow.TimeStamp = DateAdd(DateInterval.Day, -1, UnixTime2Date(mmhRec.TimeStamp))
            Else
                objDSRow.TimeStamp = UnixTime2Date(mmhRec.TimeStamp)
            End If
            objDSRow.Power = mmhRec.Power / 1000.0F
            'Keep power in full kWh
            objDSRow.Cost = mmhRec.Cost / 100.0F                  ' Convert from cents to Dollars

            table.Rows.Add(objDSRow)

            lngOffset += mmhRec.PackedLength
        End While
        table.AcceptChanges()

    End Sub

    ''' <summary>
    ''' Decodes a short record: header, UInt32 timestamp at +1, Int32 power at +5, Int32 cost at +9,
    ''' and checksum at +13. The checksum lines up with the summed range only when PackedLength is
    ''' 14.
    ''' </summary>
    Friend Sub Read_HistoryEntry(ByRef mmh As OtherHistory, ByRef bytes() As Byte, ByVal Offset As ULong, ByVal bytHeader As Byte)
        Dim intCheckSumRem As UShort = 0
        'Check for blank entry
        If bytes(Offset) = &HFF Then
            mmh.Header = &HFF
            Exit Sub
        End If

        'Check for valid entry type
        If bytes(Offset) <> bytHeader Then
            ' The bytHeader parameter lets one reader serve both &HA4 and &HA5 blocks. A record
            ' written with the other header value throws here.
            Throw New ApplicationException("Bad Header Byte")
        End If

        mmh.Header = bytHeader
        mmh.TimeStamp = BitConverter.ToUInt32(bytes, Offset + 1)
        mmh.Power = BitConverter.ToInt32(bytes, Offset + 5)
        mmh.Cost = BitConverter.ToInt32(bytes, Offset + 9)
        mmh.CheckSum = bytes(Offset + 13)
        For i As ULong = Offset To Offset + mmh.PackedLength - 2
            intCheckSumRem += bytes(i)
        Next
        intCheckSumRem = intCheckSumRem And 255
        If intCheckSumRem <> mmh.CheckSum Then
            Throw New ApplicationException("Bad Checksum")
        End If
    End Sub

    ''' <summary>
    ''' Parses a billing-period block without Find_NextOffset, stepping one record at a time across
    ''' the whole block and skipping blanks. Each run of blank records is logged once, from its
    ''' first blank offset to the offset of the next real record. A blank run that lasts to the
    ''' block end is never logged.
    ''' </summary>
    Private Sub ParseHistoryData(ByRef bytes() As Byte, ByVal lngOffset As ULong, ByVal lngBlockSize As ULong, ByRef table As DataSet2.MTUBPeriodDataDataTable)
        ' A value of 0 means no gap is open. Offsets here are absolute file positions starting at
        ' &H60000 from Load_File_Data, so a real gap start is never 0.
        Dim lngGap As ULong = 0             ' To check for unexpected gaps in the data

        Dim mmhRec As New MTUMonthHistory
        If table Is Nothing Then
            table = New DataSet2.MTUBPeriodDataDataTable
        Else
            table.Clear()
        End If

        Dim lngStart As ULong = lngOffset
        ' Save current offset

        'Process the data chucks   
        While lngOffset < lngStart + (lngBlockSize - mmhRec.PackedLength)

            Read_HistoryEntry(mmhRec, bytes, lngOffset)

            If mmhRec.Header <> &HFF Then
                If lngGap > 0 Then
                    LogWrite("ParseHistoryData (MTU Billing Period History)", "Gap in data from offset " & Hex(lngGap) & " to offset " & Hex(lngOffset))
                    lngGap = 0
                End If

                Dim objDSRow As DataSet2.MTUBPeriodDataRow
                objDSRow = table.NewMTUBPeriodDataRow()

                'Build data in dataset
                objDSRow.TimeStamp = UnixTime2Date(mmhRec.TimeStamp)
                objDSRow.Power = mmhRec.Power / 1000.0F
                objDSRow.Cost = mmhRec.Cost / 100.0F
                ' MinCharge, FixedCharge and DemandCharge are stored in cents and divided as
                ' Decimal. DemandChargePPA is stored in thousandths, like power.
                objDSRow.MinCharge = mmhRec.MinCharge / 100D
                objDSRow.FixedCharge = mmhRec.FixedCharge / 100D
                objDSRow.DemandCharge = mmhRec.DemandCharge / 100D
                objDSRow.DemandChargePPA = mmhRec.DemandChargePPA / 1000.0F
                ' DemandTimeStamp is a second Unix timestamp inside the record and is converted
                ' separately.
                objDSRow.DemandChargeTime = UnixTime2Date(mmhRec.DemandTimeStamp)
                objDSRow.DemandChargeTOU = mmhRec.DemandChargeTOU

                table.Rows.Add(objDSRow)

            Else
                ' Only the first blank offset of a run is kept; later blanks in the same run leave
                ' it unchanged.
                If lngGap = 0 Then lngGap = lngOffset 'Mark start of gap
            End If

            lngOffset += mmhRec.PackedLength
        End While

        table.AcceptChanges()

    End Sub

    ''' <summary>
    ''' Billing record layout from Offset: header, timestamp at +1, power at +5, cost at +9, UInt32
    ''' MinCharge at +13, UInt32 FixedCharge at +17, Int32 DemandCharge at +21, Int32
    ''' DemandChargePPA at +25, UInt32 DemandTimeStamp at +29, one TOU byte at +33, and checksum at
    ''' +34. This gives a 35-byte record when the checksum is the last byte.
    ''' </summary>
    Friend Sub Read_HistoryEntry(ByRef mmh As MTUMonthHistory, ByRef bytes() As Byte, ByVal Offset As ULong)
        Dim intCheckSumRem As UShort = 0
        'Check for blank entry
        If bytes(Offset) = &HFF Then
            ' A blank returns early and leaves the other fields from the previous record;
            ' ParseHistoryData checks only Header before using them.
            mmh.Header = &HFF
            Exit Sub
        End If

        'Check for valid entry type
        If bytes(Offset) <> &HA4 Then
            Throw New ApplicationException("Bad Header Byte")
        End If

        mmh.Header = &HA4
        mmh.TimeStamp = BitConverter.ToUInt32(bytes, Offset + 1)
        mmh.Power = BitConverter.ToInt32(bytes, Offset + 5)
        mmh.Cost = BitConverter.ToInt32(bytes, Offset + 9)
        mmh.MinCharge = BitConverter.ToUInt32(bytes, Offset + 13)
        mmh.FixedCharge = BitConverter.ToUInt32(bytes, Offset + 17)
        mmh.DemandCharge = BitConverter.ToInt32(bytes, Offset + 21)
        mmh.DemandChargePPA = BitConverter.ToInt32(bytes, Offset + 25)
        mmh.DemandTimeStamp = BitConverter.ToUInt32(bytes, Offset + 29)
        mmh.DemandChargeTOU = bytes(Offset + 33)

        mmh.CheckSum = bytes(Offset + 34)
        ' When PackedLength is 35, the sum covers Offset through Offset + 33, which is every field
        ' up to and including the TOU byte.
        For i As ULong = Offset To Offset + mmh.PackedLength - 2
            intCheckSumRem += bytes(i)
        Next
        intCheckSumRem = intCheckSumRem And 255
        If intCheckSumRem <> mmh.CheckSum Then
            Throw New ApplicationException("Bad Checksum")
        End If
    End Sub

    ''' <summary>
    ''' Writes every block for all four MTU indices and all 32 channels, whatever the enabled flags
    ''' say. A table that is Nothing still produces a block, passed through Fill_Buffer with
    ''' &amp;HFF. The file ends with a 16-byte header at &amp;H1C8000.
    ''' </summary>
    Friend Sub Save_File_Data()
        ' for reading and writing to the file
        Dim fs As System.IO.FileStream
        Dim objSave As New System.Windows.Forms.SaveFileDialog()
        Dim strHistoryFile As String
        Dim bytBuffer() As Byte     ' A buffer for reading and writing the file
        Dim lngOffset As ULong      ' Start position to read file
        ' Sixteen zeroed bytes: an 11-byte ASCII signature at 0–10, byte 11 left at zero, and a
        ' 4-byte save time at 12–15.
        Dim bytHead() As Byte = New Byte(15) {}

        objSave.Filter = "TED History Files|*.tbk|All FIles|*.*"
        objSave.Title = "History File Name"
        objSave.AddExtension = True
        objSave.InitialDirectory = Microsoft.VisualBasic.FileIO.SpecialDirectories.MyDocuments   ' Start in the documents folder
        objSave.OverwritePrompt = True

        objSave.ShowDialog()

        ' As in Load_File_Data, an empty FileName marks a cancelled dialog.
        If objSave.FileName <> vbNullString Then
            strHistoryFile = objSave.FileName

            ' File.Create makes a new file or truncates an existing one.
            fs = System.IO.File.Create(strHistoryFile)

            ' Disposing the writer at End Using also closes fs.
            Using outstrm As System.IO.BinaryWriter = New System.IO.BinaryWriter(fs)
                For intLoop As Integer = 0 To 3

                    'MTU minute data
                    lngOffset = &HD000 * intLoop
                    ' Offsets and sizes here must stay identical to Load_File_Data, or saved
                    ' blocks will be parsed from the wrong place.
                    ReDim bytBuffer(&HD000 - 1)     ' Create the right size buffer
                    AssembleHistoryData(bytBuffer, &HD000UL, tblMTU_minData(intLoop))
                    outstrm.Seek(lngOffset, System.IO.SeekOrigin.Begin)
                    outstrm.Write(bytBuffer, 0, &HD000)

                    'MTU hours data
                    lngOffset = &H34000 + &H8000 * intLoop
                    ReDim bytBuffer(&H8000 - 1)     ' Create the right size buffer
                    AssembleHistoryData(bytBuffer, &H8000UL, tblMTU_HData(intLoop))
                    outstrm.Seek(lngOffset, System.IO.SeekOrigin.Begin)
                    outstrm.Write(bytBuffer, 0, &H8000)

                    'MTU days data
                    lngOffset = &H54000 + &H3000 * intLoop
                    ReDim bytBuffer(&H3000 - 1)     ' Create the right size buffer
                    ' Here the header comes before the day flag, the reverse of ParseHistoryData's
                    ' argument order.
                    AssembleHistoryData(bytBuffer, &H3000UL, tblMTU_DData(intLoop), &HA4, True)
                    outstrm.Seek(lngOffset, System.IO.SeekOrigin.Begin)
                    outstrm.Write(bytBuffer, 0, &H3000)

                    'MTU billing periods data
                    lngOffset = &H60000 + &H2000 * intLoop
                    ReDim bytBuffer(&H2000 - 1)     ' Create the right size buffer
                    AssembleHistoryData(bytBuffer, &H2000UL, tblMTU_MData(intLoop))
                    outstrm.Seek(lngOffset, System.IO.SeekOrigin.Begin)
                    outstrm.Write(bytBuffer, 0, &H2000)
                Next

                For intLoop As Integer = 0 To 31

                    'SPA minutes data
                    lngOffset = &H68000 + &H6000 * intLoop
                    ReDim bytBuffer(&H6000 - 1)     ' Create the right size buffer
                    AssembleHistoryData(bytBuffer, &H6000UL, tblSP_minData(intLoop))
                    outstrm.Seek(lngOffset, System.IO.SeekOrigin.Begin)
                    outstrm.Write(bytBuffer, 0, &H6000)

                    'SPA hours data
                    lngOffset = &H128000 + &H2000 * intLoop
                    ReDim bytBuffer(&H2000 - 1)     ' Create the right size buffer
                    ' &HA5 matches the header the loader expects for channel hour blocks.
                    AssembleHistoryData(bytBuffer, &H2000UL, tblSP_HData(intLoop), &HA5)
                    outstrm.Seek(lngOffset, System.IO.SeekOrigin.Begin)
                    outstrm.Write(bytBuffer, 0, &H2000)

                    'SPA month data
                    lngOffset = &H168000 + &H1000 * intLoop
                    ReDim bytBuffer(&H1000 - 1)     ' Create the right size buffer
                    AssembleHistoryData(bytBuffer, &H1000UL, tblSP_MData(intLoop))
                    outstrm.Seek(lngOffset, System.IO.SeekOrigin.Begin)
                    outstrm.Write(bytBuffer, 0, &H1000)

                    'SPA days data
                    lngOffset = &H188000 + &H2000 * intLoop
                    ReDim bytBuffer(&H2000 - 1)     ' Create the right size buffer
                    AssembleHistoryData(bytBuffer, &H2000UL, tblSP_DData(intLoop), &HA5, True)
                    outstrm.Seek(lngOffset, System.IO.SeekOrigin.Begin)
                    outstrm.Write(bytBuffer, 0, &H2000)
                Next

                ' The signature string is 11 ASCII bytes, copied to positions 0 through 10.
                bytBuffer = System.Text.Encoding.ASCII.GetBytes("TED History")

                For intLoop As Integer = 0 To 10
                    bytHead(intLoop) = bytBuffer(intLoop)
                Next

                ' Only the first four bytes of BitConverter's encoding of the save time are kept,
                ' at positions 12 through 15.
                bytBuffer = BitConverter.GetBytes(Date2UnixTime(Now))
                For intLoop As Integer = 0 To 3
                    bytHead(12 + intLoop) = bytBuffer(intLoop)
                Next

                ' &H1C8000 is the end of the last channel day block (&H188000 + 32 × &H2000), so
                ' the header follows all the data.
                outstrm.Seek(&H1C8000, System.IO.SeekOrigin.Begin)
                outstrm.Write(bytHead, 0, 16)

            End Using

        End If
    End Sub

    ''' <summary>
    ''' Lays out a minute table as records, oldest first, starting at buffer offset 0. Rows beyond
    ''' capacity are dropped from the oldest end.
    ''' </summary>
    Friend Sub AssembleHistoryData(ByRef bytes() As Byte, ByVal lngBlockSize As ULong, ByRef table As DataSet2.MTUMinuteDataDataTable)
        ' Fill_Buffer is called with &HFF, the byte the parsers treat as a blank record, before
        ' the table is checked for Nothing.
        Fill_Buffer(bytes, lngBlockSize, &HFF)
        If table Is Nothing Then Exit Sub

        Dim intRecCount As UInteger
        Dim intSkip As UInteger
        Dim intMaxRecs As UInteger
        Dim lngOffset As ULong
        Dim mmhRec As New MTUMinHistory     ' Variable for extracting/storing data

        ' Sorting by TimeStamp ascending makes the skipped rows the oldest ones. CurrentRows
        ' leaves out deleted rows.
        Dim dtvHistory As New DataView(table, "", "TimeStamp ASC", DataViewRowState.CurrentRows)
        intRecCount = dtvHistory.Count
        ' / is floating division, and the result is rounded when stored in a UInteger. This
        ' leaves room for one record fewer than would fit. For example, 100 rows with room for
        ' 90 skip the 10 oldest through intSkip.
        intMaxRecs = lngBlockSize / mmhRec.PackedLength - 1
        If intMaxRecs < intRecCount Then
            intSkip = intRecCount - intMaxRecs
        Else
            intSkip = 0
        End If

        lngOffset = 0
        For Each dtrvThis As DataRowView In dtvHistory
            ' Skipped rows do not advance lngOffset, so the first kept row is still written at
            ' offset 0.
            If intSkip > 0 Then
                intSkip -= 1
            Else
                mmhRec.TimeStamp = Date2UnixTime(CType(dtrvThis.Item("TimeStamp"), DateTime))

                ' This scaling reverses ParseHistoryData: 12.345 kWh becomes 12345, 2.50 becomes
                ' 250, and 120.5 V becomes 1205.
                mmhRec.Power = dtrvThis.Item("Power") * 1000
                mmhRec.Cost = dtrvThis.Item("Cost") * 100
                mmhRec.Voltage = CInt(dtrvThis.Item("Voltage") * 10)
                mmhRec.PF = dtrvThis.Item("PF")

                Create_HistoryEntry(mmhRec, bytes, lngOffset)
                lngOffset += mmhRec.PackedLength
            End If
        Next

    End Sub

    Friend Sub AssembleHistoryData(ByRef bytes() As Byte, ByVal lngBlockSize As ULong, ByRef table As DataSet2.DefaultDataDataTable, Optional ByVal header As Byte = &HA4, Optional ByVal blDayData As Boolean = False)
        Fill_Buffer(bytes, lngBlockSize, &HFF)
        If table Is Nothing Then Exit Sub

        Dim intRecCount As UInteger
        Dim intSkip As UInteger
        Dim intMaxRecs As UInteger
        Dim lngOffset As ULong
        Dim mmhRec As New OtherHistory     ' Variable for extracting/storing data

        Dim dtvHistory As New DataView(table, "", "TimeStamp ASC", DataViewRowState.CurrentRows)
        intRecCount = dtvHistory.Count
        ' Rounding works as in the minute overload. With a 14-byte record in an &H8000 block,
        ' 32768 / 14 - 1 ≈ 2339.57 is stored as 2340 records, using 32760 bytes.
        intMaxRecs = lngBlockSize / mmhRec.PackedLength - 1
        If intMaxRecs < intRecCount Then
            intSkip = intRecCount - intMaxRecs
        Else
            intSkip = 0
        End If

        lngOffset = 0
        For Each dtrvThis As DataRowView In dtvHistory
            If intSkip > 0 Then
                intSkip -= 1
            Else
                If blDayData Then
                    ' Adds back the day that ParseHistoryData subtracts for day blocks.
                    mmhRec.TimeStamp = Date2UnixTime(DateAdd(DateInterval.Day, 1, CType(dtrvThis.Item("TimeStamp"), DateTime)))
                Else
                    mmhRec.TimeStamp = Date2UnixTime(CType(dtrvThis.Item("TimeStamp"), DateTime))
                End If

                mmhRec.Power = dtrvThis.Item("Power") * 1000
                mmhRec.Cost = dtrvThis.Item("Cost") * 100

                Create_HistoryEntry(mmhRec, bytes, lngOffset, header)
                lngOffset += mmhRec.PackedLength
            End If
        Next

    End Sub

    ''' <summary>
    ''' Lays out a billing-period table the same way as the other overloads, but rows without a real
    ''' timestamp are handled separately below.
    ''' </summary>
    Friend Sub AssembleHistoryData(ByRef bytes() As Byte, ByVal lngBlockSize As ULong, ByRef table As DataSet2.MTUBPeriodDataDataTable)
        Fill_Buffer(bytes, lngBlockSize, &HFF)
        If table Is Nothing Then Exit Sub

        Dim intRecCount As UInteger
        Dim intSkip As UInteger
        Dim intMaxRecs As UInteger
        Dim lngOffset As ULong
        Dim mmhRec As New MTUMonthHistory

        Dim dtvHistory As New DataView(table, "", "TimeStamp ASC", DataViewRowState.CurrentRows)
        intRecCount = dtvHistory.Count
        intMaxRecs = lngBlockSize / mmhRec.PackedLength - 1
        If intMaxRecs < intRecCount Then
            intSkip = intRecCount - intMaxRecs
        Else
            intSkip = 0
        End If

        lngOffset = 0
        For Each dtrvThis As DataRowView In dtvHistory
            If intSkip > 0 Then
                intSkip -= 1
            Else
                ' A row whose timestamp is not after Date.MinValue is not encoded, but its slot is
                ' still used and left blank, so the loader will log it as a gap. If that step
                ' reaches the last slot, writing stops and any remaining rows are dropped.
                If dtrvThis("TimeStamp") > Date.MinValue Then
                    mmhRec.TimeStamp = Date2UnixTime(CType(dtrvThis.Item("TimeStamp"), DateTime))
                Else
                    lngOffset += mmhRec.PackedLength
                    If lngOffset >= lngBlockSize - mmhRec.PackedLength Then
                        Exit Sub
                    Else
                        Continue For
                    End If
                End If

                ' Charges go back to cents and DemandChargePPA goes back to thousandths, reversing
                ' ParseHistoryData.
                mmhRec.Power = dtrvThis.Item("Power") * 1000
                mmhRec.Cost = dtrvThis.Item("Cost") * 100
                mmhRec.MinCharge = dtrvThis.Item("MinCharge") * 100
                mmhRec.FixedCharge = dtrvThis.Item("FixedCharge") * 100
                mmhRec.DemandCharge = dtrvThis.Item("DemandCharge") * 100
                mmhRec.DemandChargePPA = dtrvThis.Item("DemandChargePPA") * 1000
                mmhRec.DemandTimeStamp = Date2UnixTime(CType(dtrvThis.Item("DemandChargeTime"), DateTime))
                ' CType to Byte throws if DemandChargeTOU is outside 0–255.
                mmhRec.DemandChargeTOU = CType(dtrvThis.Item("DemandChargeTOU"), Byte)

                Create_HistoryEntry(mmhRec, bytes, lngOffset)
                lngOffset += mmhRec.PackedLength
            End If
        Next

    End Sub

    ''' <summary>
    ''' Encodes one minute record at Offset in the layout Read_HistoryEntry expects, then sums the
    ''' first PackedLength - 1 bytes and stores the low byte in the last one. The caller must leave
    ''' PackedLength bytes free from Offset.
    ''' </summary>
    Friend Sub Create_HistoryEntry(ByRef mmh As MTUMinHistory, ByRef bytes() As Byte, ByVal Offset As ULong)
        Dim bytTemp() As Byte
        Dim intCheckSumRem As UShort = 0
        ' lngTempOffset steps through the field positions 1, 5, 9, 13 and 15 past Offset.
        Dim lngTempOffset As ULong = Offset + 1

        bytes(Offset) = &HA4
        bytTemp = BitConverter.GetBytes(mmh.TimeStamp)
        For i As Integer = 0 To 3
            bytes(lngTempOffset + i) = bytTemp(i)
        Next
        lngTempOffset += 4

        bytTemp = BitConverter.GetBytes(mmh.Power)
        For i As Integer = 0 To 3
            bytes(lngTempOffset + i) = bytTemp(i)
        Next
        lngTempOffset += 4

        bytTemp = BitConverter.GetBytes(mmh.Cost)
        For i As Integer = 0 To 3
            bytes(lngTempOffset + i) = bytTemp(i)
        Next
        lngTempOffset += 4

        bytTemp = BitConverter.GetBytes(mmh.Voltage)
        For i As Integer = 0 To 1
            bytes(lngTempOffset + i) = bytTemp(i)
        Next
        lngTempOffset += 2

        bytTemp = BitConverter.GetBytes(mmh.PF)
        For i As Integer = 0 To 1
            bytes(lngTempOffset + i) = bytTemp(i)
        Next

        ' The sum is taken after every field is written, so it covers exactly the bytes the reader
        ' adds up again.
        For i As ULong = Offset To Offset + mmh.PackedLength - 2
            intCheckSumRem += bytes(i)
        Next

        intCheckSumRem = intCheckSumRem And 255
        ' When PackedLength is 18, the last byte is Offset + 17, the position Read_HistoryEntry
        ' reads the checksum from.
        bytes(Offset + mmh.PackedLength - 1) = intCheckSumRem
    End Sub

    ''' <summary>
    ''' The header is a parameter because channel hour and day blocks use &amp;HA5 where the others
    ''' use &amp;HA4.
    ''' </summary>
    Friend Sub Create_HistoryEntry(ByRef mmh As OtherHistory, ByRef bytes() As Byte, ByVal Offset As ULong, Optional ByVal header As Byte = &HA4)
        Dim bytTemp() As Byte
        Dim intCheckSumRem As UShort = 0
        Dim lngTempOffset As ULong = Offset + 1

        bytes(Offset) = header
        bytTemp = BitConverter.GetBytes(mmh.TimeStamp)
        For i As Integer = 0 To 3
            bytes(lngTempOffset + i) = bytTemp(i)
        Next
        lngTempOffset += 4

        bytTemp = BitConverter.GetBytes(mmh.Power)
        For i As Integer = 0 To 3
            bytes(lngTempOffset + i) = bytTemp(i)
        Next
        lngTempOffset += 4

        bytTemp = BitConverter.GetBytes(mmh.Cost)
        For i As Integer = 0 To 3
            bytes(lngTempOffset + i) = bytTemp(i)
        Next
        ' After this step lngTempOffset is Offset + 13, which is where the checksum lands when
        ' PackedLength is 14.
        lngTempOffset += 4

        For i As ULong = Offset To Offset + mmh.PackedLength - 2
            intCheckSumRem += bytes(i)
        Next

        intCheckSumRem = intCheckSumRem And 255
        bytes(Offset + mmh.PackedLength - 1) = intCheckSumRem
    End Sub

    ''' <summary>
    ''' Encodes a billing record with the field order read by its Read_HistoryEntry overload, with
    ''' the checksum in the record's last byte.
    ''' </summary>
    Friend Sub Create_HistoryEntry(ByRef mmh As MTUMonthHistory, ByRef bytes() As Byte, ByVal Offset As ULong)
        Dim bytTemp() As Byte
        Dim intCheckSumRem As UShort = 0
        Dim lngTempOffset As ULong = Offset + 1

        bytes(Offset) = &HA4
        bytTemp = BitConverter.GetBytes(mmh.TimeStamp)
        For i As Integer = 0 To 3
            bytes(lngTempOffset + i) = bytTemp(i)
        Next
        lngTempOffset += 4

        bytTemp = BitConverter.GetBytes(mmh.Power)
        For i As Integer = 0 To 3
            bytes(lngTempOffset + i) = bytTemp(i)
        Next
        lngTempOffset += 4

        bytTemp = BitConverter.GetBytes(mmh.Cost)
        For i As Integer = 0 To 3
            bytes(lngTempOffset + i) = bytTemp(i)
        Next
        lngTempOffset += 4

        bytTemp = BitConverter.GetBytes(mmh.MinCharge)
        For i As Integer = 0 To 3
            bytes(lngTempOffset + i) = bytTemp(i)
        Next
        lngTempOffset += 4

        bytTemp = BitConverter.GetBytes(mmh.FixedCharge)
        For i As Integer = 0 To 3
            bytes(lngTempOffset + i) = bytTemp(i)
        Next
        lngTempOffset += 4

        bytTemp = BitConverter.GetBytes(mmh.DemandCharge)
        For i As Integer = 0 To 3
            bytes(lngTempOffset + i) = bytTemp(i)
        Next
        lngTempOffset += 4

        bytTemp = BitConverter.GetBytes(mmh.DemandChargePPA)
        For i As Integer = 0 To 3
            bytes(lngTempOffset + i) = bytTemp(i)
        Next
        lngTempOffset += 4

        bytTemp = BitConverter.GetBytes(mmh.DemandTimeStamp)
        For i As Integer = 0 To 3
            bytes(lngTempOffset + i) = bytTemp(i)
        Next
        lngTempOffset += 4

        ' The TOU value is a single byte at Offset + 33, and the checksum follows at Offset + 34
        ' when PackedLength is 35.
        bytes(lngTempOffset) = mmh.DemandChargeTOU

        For i As ULong = Offset To Offset + mmh.PackedLength - 2
            intCheckSumRem += bytes(i)
        Next

        intCheckSumRem = intCheckSumRem And 255
        bytes(Offset + mmh.PackedLength - 1) = intCheckSumRem
    End Sub

    ''' <summary>
    ''' Recovers from a blank record by looking for the next valid record at, or one record after, a
    ''' later &amp;H1000 boundary. It returns an absolute offset into bytes, or 0 when the block end
    ''' is reached or no candidate passes the checksum. Zero cannot be a real result, because every
    ''' candidate lies at least &amp;H1000 past the rounded-down current offset.
    ''' </summary>
    Private Function Find_NextOffset(ByVal bytes() As Byte, ByVal lngOffset As ULong, ByVal lngStart As ULong, ByVal lngBlockSize As ULong, ByVal intRecSize As UShort, ByVal bytHeader As Byte)

        Dim i As ULong                  ' Position of the possible header byte
        Dim j As ULong                  ' Position while computing the checksum
        Dim lngBlock As ULong           ' Start of the block being examined
        Dim lngTempOffset As ULong      ' Serves as a pointer to the possible start of the package
        Dim intCheckSumRem As UShort      ' Remainder left from first step when conputing checksum

        ' Start at the start of the next block which matches the block size
        For lngBlock = (lngOffset And &HFFFFF000) + &H1000 To lngStart + lngBlockSize Step &H1000
            ' The loop starts at the &H1000 boundary above lngOffset: &H6B3A2 masks to &H6B000, so
            ' the first boundary tried is &H6C000. A non-blank byte at a boundary ends the search
            ' there.
            If bytes(lngBlock) <> &HFF Then Exit For  ' We found some data

            ' Check if there is data at the start of the next block
            lngTempOffset = lngBlock
            ' If the boundary byte is blank, the position one record further in is also tried.
            ' This way a boundary whose first slot is blank but whose second is not is still
            ' found.
            lngTempOffset += intRecSize
            If bytes(lngTempOffset) <> &HFF Then
                ' We found data at the start of the next block
                lngBlock = lngTempOffset
                Exit For
            End If
        Next

        ' Running the loop to its end leaves lngBlock one step past the end bound, so this test
        ' also catches a search that found nothing.
        If lngBlock >= lngStart + lngBlockSize Then Return 0

        'Assume we are at the start of a data chunk
        For i = lngBlock To lngBlock + intRecSize - 1
            ' A matching byte is only a candidate, because payload bytes can equal the header
            ' value; the checksum decides.
            If bytes(i) = bytHeader Then
                ' We found the header, now lets see if there is a valid checksum
                intCheckSumRem = 0  ' Initialize checksum

                ' Compute checksum for a "typical" package
                For j = i To i + intRecSize - 2
                    intCheckSumRem += bytes(j)
                Next

                ' After the For j loop, j is one past its last value, i + intRecSize - 1, which is
                ' exactly the checksum position compared next.
                intCheckSumRem = intCheckSumRem And &HFF    ' keep least significant byte

                ' Test if computedchecksum matches the stored checksum
                If intCheckSumRem = bytes(j) Then
                    Exit For  'We found the next chunk
                End If
            End If
        Next

        ' if we reach the newxt package, something went wrongt. Try to get past it
        If i >= lngBlock + intRecSize Then
            ' This is reached only when the For i loop ran out with no match, leaving i at
            ' lngBlock + intRecSize. Only the first intRecSize positions after lngBlock are ever
            ' tried.
            LogWrite("Find_NextOffset", "Problem recovering older data from memory")
            Return 0
        End If

        ' i is the header position of a record whose checksum matched, and callers read it again
        ' with Read_HistoryEntry.
        Return i

    End Function

End Module
