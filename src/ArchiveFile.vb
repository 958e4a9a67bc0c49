' Saves data tables to a text archive and loads them back, in two versions: one for a three-field
' table and one for a period table with nine fields. Each section of the archive is a tag line
' followed by one semicolon-separated line per row. A reader consumes lines until the next line
' starting with "[" or the end of the stream, and hands that tag back so the caller can route the
' next section. In append mode, after loading, rows with duplicate timestamps are thinned so one
' row per timestamp remains.
Imports System.IO

Module ArchiveFile

    ''' <summary>
    ''' Writes the tag line, then one line per row in ascending TimeStamp order. Each line ends with
    ''' ";", so a line such as "time;12.5;3.1;" splits into four pieces, the last one empty, which
    ''' is the count ReadArchive_dt checks for.
    ''' </summary>
    Friend Sub Write_Archive_dt(ByRef sw As StreamWriter, ByRef table As DataSet2.DefaultDataDataTable, ByVal strTag As String)
        Dim strData As String
        ' The DataView orders the output without reordering the table itself, and CurrentRows
        ' leaves out rows marked as deleted.
        Dim dv As New DataView(table, String.Empty, "TimeStamp ASC", DataViewRowState.CurrentRows)

        sw.WriteLine(strTag)
        For Each dr As DataRowView In dv
            ' TimeStamp is kept in UTC but written in local time with its UTC offset ("o"), so the
            ' reader's ToUniversalTime restores it, even in the hour repeated when daylight saving
            ' time ends.
            strData = CDate(dr.Item("TimeStamp")).ToLocalTime.ToString("o") & ";"
            strData += dr.Item("Power").ToString & ";"
            strData += dr.Item("Cost").ToString & ";"
            sw.WriteLine(strData)
        Next

    End Sub

    ''' <summary>
    ''' Uses the same layout as the three-field writer but with nine fields, so each line splits
    ''' into ten pieces.
    ''' </summary>
    Friend Sub Write_Archive_dt(ByRef sw As StreamWriter, ByRef table As DataSet2.MTUBPeriodDataDataTable, ByVal strTag As String)
        Dim strData As String
        Dim dv As New DataView(table, String.Empty, "TimeStamp ASC", DataViewRowState.CurrentRows)

        sw.WriteLine(strTag)
        For Each dr As DataRowView In dv
            strData = CDate(dr.Item("TimeStamp")).ToLocalTime.ToString("o") & ";"
            strData += dr.Item("Power").ToString & ";"
            strData += dr.Item("Cost").ToString & ";"
            strData += dr.Item("MinCharge").ToString & ";"
            strData += dr.Item("FixedCharge").ToString & ";"
            strData += dr.Item("DemandCharge").ToString & ";"
            strData += dr.Item("DemandChargePPA").ToString & ";"
            ' DemandChargeTime is written with the current culture's default format and no
            ' time-zone conversion, and the reader parses it back unchanged.
            strData += dr.Item("DemandChargeTime").ToString & ";"
            strData += dr.Item("DemandChargeTOU").ToString & ";"
            sw.WriteLine(strData)
        Next

    End Sub

    ''' <summary>
    ''' Reads one section into the table and returns through strTag the line that ended it. The
    ''' caller is expected to have already read this section's own tag.
    ''' </summary>
    Friend Sub ReadArchive_dt(ByRef sr As StreamReader, ByRef table As DataSet2.DefaultDataDataTable, _
                             ByRef strTag As String, Optional blAppend As Boolean = False)
        Dim strData As String = Nothing
        Dim saData As String()
        Dim dr As DataSet2.DefaultDataRow
        Dim dTS As Date = Nothing
        Dim intDataCnt As Integer = 0
        Dim intLoop As Integer

        ' Without append, earlier rows are discarded. Because the table is ByRef, a table created
        ' here reaches the caller.
        If Not blAppend Then
            If table Is Nothing Then
                table = New DataSet2.DefaultDataDataTable
            Else
                table.Clear()
            End If
        End If
        Do Until sr.EndOfStream
            strData = sr.ReadLine  ' should be a tag or data
            ' This tag line belongs to the next section and has already been read from the stream,
            ' so it is passed back in strTag.
            If Mid(strData, 1, 1) = "[" Then ' new tag
                Exit Do
            End If
            saData = strData.Split(";")
            ' Numbers are parsed with the current culture, so the archive must be read under the
            ' same culture that wrote it.
            If saData.Count <> 4 Then Throw New ApplicationException("Invalid Archive File data Format")
            dr = table.NewDefaultDataRow
            dr.TimeStamp = Date.Parse(saData(0)).ToUniversalTime()
            dr.Power = Single.Parse(saData(1))
            dr.Cost = Single.Parse(saData(2))
            table.Rows.Add(dr)
        Loop
        ' Appending can leave several rows with one timestamp. Sorting by TimeStamp and then ID
        ' puts each group together, and every row whose time equals the previous row's is marked,
        ' so only the row with the lowest ID in each group stays.
        If blAppend Then
            Dim itemToDelete As Integer()
            ReDim itemToDelete(5)
            Dim drv As DataView
            intDataCnt = 0
            drv = New DataView(table, String.Empty, "TimeStamp ASC, ID ASC" _
                             , DataViewRowState.CurrentRows)
            For Each drvR As DataRowView In drv
                If drvR.Item("TimeStamp") = dTS Then
                    itemToDelete(intDataCnt) = drvR.Item("ID")
                    intDataCnt += 1
                    ' The ID buffer grows by five slots whenever it fills, and intDataCnt tracks
                    ' how many slots are used.
                    If intDataCnt >= itemToDelete.Count Then ReDim Preserve itemToDelete(itemToDelete.Count + 5)
                Else
                    dTS = drvR.Item("TimeStamp")
                End If
            Next
            If intDataCnt > 0 Then
                For intLoop = 0 To intDataCnt - 1
                    ' Rows.Find looks rows up by primary key, so this requires ID to be the
                    ' table's key.
                    dr = table.Rows.Find(itemToDelete(intLoop))
                    dr.Delete()
                Next
                ' AcceptChanges removes the deleted rows for good, so later views and writes no
                ' longer see them.
                table.AcceptChanges()
            End If
        End If
        ' strTag is Nothing whenever the stream is exhausted after the loop, even if the last line
        ' read was a tag.
        If sr.EndOfStream Then
            strTag = Nothing
        Else
            strTag = strData
        End If

    End Sub
    ''' <summary>
    ''' Reads a section of period rows, handling it the same way as the three-field reader.
    ''' </summary>
    Friend Sub ReadArchive_dt(ByRef sr As StreamReader, ByRef table As DataSet2.MTUBPeriodDataDataTable, _
                             ByRef strTag As String, Optional blAppend As Boolean = False)
        Dim strData As String = Nothing
        Dim saData As String()
        Dim dr As DataSet2.MTUBPeriodDataRow
        ' Starting at MaxValue means the first row is kept unless its TimeStamp is MaxValue
        ' itself.
        Dim dTS As Date = Date.MaxValue
        Dim intDataCnt As Integer = 0
        Dim intLoop As Integer

        If Not blAppend Then
            If table Is Nothing Then
                table = New DataSet2.MTUBPeriodDataDataTable
            Else
                table.Clear()
            End If
        End If
        Do Until sr.EndOfStream
            strData = sr.ReadLine  ' should be a tag or data
            If Mid(strData, 1, 1) = "[" Then ' new tag
                Exit Do
            End If
            saData = strData.Split(";")
            ' Nine fields plus the trailing ";" give ten pieces.
            If saData.Count <> 10 Then Throw New ApplicationException("Invalid Archive File data Format")
            dr = table.NewMTUBPeriodDataRow
            dr.TimeStamp = Date.Parse(saData(0)).ToUniversalTime()
            dr.Power = Single.Parse(saData(1))
            dr.Cost = Single.Parse(saData(2))
            dr.MinCharge = Decimal.Parse(saData(3))
            dr.FixedCharge = Decimal.Parse(saData(4))
            dr.DemandCharge = Decimal.Parse(saData(5))
            dr.DemandChargePPA = Single.Parse(saData(6))
            dr.DemandChargeTime = Date.Parse(saData(7))
            dr.DemandChargeTOU = Byte.Parse(saData(8))
            table.Rows.Add(dr)
        Loop
        If blAppend Then
            Dim itemToDelete As Integer()
            ReDim itemToDelete(5)
            Dim drv As DataView
            intDataCnt = 0
            drv = New DataView(table, String.Empty, "TimeStamp ASC, ID ASC" _
                             , DataViewRowState.CurrentRows)
            For Each drvR As DataRowView In drv
                If drvR.Item("TimeStamp") = dTS Then
                    itemToDelete(intDataCnt) = drvR.Item("ID")
                    intDataCnt += 1
                    If intDataCnt >= itemToDelete.Count Then ReDim Preserve itemToDelete(itemToDelete.Count + 5)
                Else
                    dTS = drvR.Item("TimeStamp")
                End If
            Next
            If intDataCnt > 0 Then
                For intLoop = 0 To intDataCnt - 1
                    dr = table.Rows.Find(itemToDelete(intLoop))
                    dr.Delete()
                Next
                table.AcceptChanges()
            End If
        End If
        If sr.EndOfStream Then
            strTag = Nothing
        Else
            strTag = strData
        End If

    End Sub
End Module
