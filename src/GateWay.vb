' Downloads CSV history exports from the gateway over HTTP and loads their lines into typed
' DataSet2 tables, with one Gateway_Get_dt overload per table shape. Each overload gets its URL
' from TED_FileName and downloads it inside a retry loop that a message box drives. It then splits
' the text on line feeds, drops empty and header-like lines, and passes each remaining line to
' Unpack_CSVData before copying the fields into a new row. TED_FileName reads the host from
' TEDECCAddress and the monthly paths read MeterReadDay, so both need values before a download.
' The table is ByRef: Nothing is replaced by a new table and an existing one is cleared first.
Imports System.Net

Module GateWay

#Region "GatewaySubs"

    'Gets MTU or Spyder Min, Hour, Day or Month data
    Friend Sub Gateway_Get_dt(ByRef table As DataSet2.DefaultDataDataTable, ByRef intChannelNumber As Integer, Optional ByVal IsSpyder As Boolean = False, Optional ByVal intSamples As Integer = 0, Optional ByVal dura As dataDuration = dataDuration.minute)
        ' Serves MTU hour, day and month data and Spyder data of any duration, all into the common
        ' DefaultData shape of timestamp, power and cost.
        Dim sRead As String = Nothing
        Dim strLines(1) As String
        Dim intPass As Integer
        Dim row As DataSet2.DefaultDataRow
        Dim blTimeout As Boolean
        Dim strTitle As String
        Dim strFilename As String

        Dim client As New WebClient()
        Dim hist As NewHistory = Nothing

        'Define temp table
        If table Is Nothing Then table = New DataSet2.DefaultDataDataTable Else table.Clear()

        ' strTitle only labels the retry prompt, for example "Spyder Channel # 5 (Days)"; minute
        ' data gets no suffix because the Select below has no minute case.
        If IsSpyder Then strTitle = "Spyder Channel # " & intChannelNumber Else strTitle = "MTU # " & intChannelNumber

        'Get the url
        Select Case dura
            Case dataDuration.hour
                strTitle = strTitle & " (Hours)"
            Case dataDuration.day
                strTitle = strTitle & " (Days)"
            Case dataDuration.month
                strTitle = strTitle & " (Months)"
        End Select
        strFilename = TED_FileName(dura, intChannelNumber, intSamples, , IsSpyder)

        intPass = 0
        ' A failure on passes 1 to 3 asks the user: Retry sets blTimeout, waits two seconds and
        ' loops, while Cancel rethrows. A failure on pass 4 rethrows without asking, so there are
        ' at most four downloads.
        Do
            blTimeout = False
            intPass = intPass + 1
            'Get the Saved CSV file from the Unit
            Try
                sRead = client.DownloadString(strFilename)

            Catch ex As Exception
                If intPass > 3 Then
                    Throw
                End If
                If MsgBox("Problem encountered while attempting to download " & strTitle & " data from Gateway. " & ex.Message & " Do you wish to try the operation again?", MsgBoxStyle.RetryCancel, "Gateway Data Download Exception") = MsgBoxResult.Retry Then
                    'Try again
                    blTimeout = True
                    System.Threading.Thread.Sleep(2000)
                Else
                    Throw
                End If
            End Try

        Loop Until Not blTimeout

        ' Splitting on LF alone leaves an empty last element after a trailing line feed, and the
        ' Length test below drops it.
        strLines = sRead.Split(vbLf)
        client = Nothing

        'Parse the csv lines into the table
        For intPass = 0 To strLines.Count - 1
            ' Only non-empty lines that start with neither "Spy" nor "MTU" reach Unpack_CSVData.
            If strLines(intPass).Length > 0 And (Not strLines(intPass).StartsWith("Spy") And Not strLines(intPass).StartsWith("MTU")) Then
                row = table.NewDefaultDataRow
                ' Day and month lines are unpacked with the third argument True and all others
                ' with False. Hour and minute timestamps are stored exactly as hist holds them,
                ' with no UTC conversion, unlike the MTU minute overload.
                If dura = dataDuration.day Then
                    Unpack_CSVData(strLines(intPass), hist, True)
                    row.TimeStamp = hist.dtTime
                ElseIf dura = dataDuration.month Then
                    Unpack_CSVData(strLines(intPass), hist, True)
                    ' Every monthly row is dated on MeterReadDay of its month, or on the month's
                    ' last day when it is shorter, for example June 30 for a read day of 31.
                    row.TimeStamp = DateTime.SpecifyKind(New DateTime(Year(hist.dtTime), Month(hist.dtTime), Math.Min(TEDHistoryEditor.MeterReadDay, Date.DaysInMonth(Year(hist.dtTime), Month(hist.dtTime)))), DateTimeKind.Utc)
                Else
                    Unpack_CSVData(strLines(intPass), hist, False)
                    row.TimeStamp = hist.dtTime
                End If
                'Load data into local table
                row.Power = hist.sngPower
                row.Cost = hist.sngCost

                table.Rows.Add(row)

            End If

        Next

    End Sub

    'Gets MTU Min
    Friend Sub Gateway_Get_dt(ByRef table As DataSet2.MTUMinuteDataDataTable, ByRef intChannelNumber As Integer, Optional ByVal intSamples As Integer = 0)
        ' Loads MTU minute data, which adds voltage and power factor to power and cost, into the
        ' MTUMinuteData table.
        Dim sRead As String = Nothing
        Dim strLines(1) As String
        Dim intPass As Integer
        Dim row As DataSet2.MTUMinuteDataRow
        Dim blTimeout As Boolean
        Dim strTitle As String
        Dim strFilename As String

        Dim client As New WebClient()
        Dim histMin As NewMinHistory = Nothing

        'Define new table
        If table Is Nothing Then table = New DataSet2.MTUMinuteDataDataTable Else table.Clear()

        strTitle = "MTU # " & intChannelNumber & " (Minute Data)"

        'Get the url
        strFilename = TED_FileName(dataDuration.minute, intChannelNumber, intSamples)

        ' This is the same retry rule as the DefaultData overload: up to three prompts, and then a
        ' fourth failure rethrows directly.
        intPass = 0
        Do
            blTimeout = False
            'Get data from MTU device
            intPass = intPass + 1
            Try
                sRead = client.DownloadString(strFilename)
            Catch ex As Exception
                If intPass > 3 Then Throw
                If MsgBox("Problem encountered while attempting to download " & strTitle & " Minute data from Gateway. " & ex.Message & " Do you wish to try the operation again?", MsgBoxStyle.RetryCancel, "Gateway Data Download Exception") = MsgBoxResult.Retry Then
                    'Try again
                    blTimeout = True
                    System.Threading.Thread.Sleep(2000)
                Else
                    Throw
                End If
            End Try

        Loop Until Not blTimeout

        'Parse the saved data file
        client = Nothing
        strLines = sRead.Split(vbLf)
        'Parse the csv lines into the temp table
        For intPass = 0 To strLines.Count - 1
            If strLines(intPass).Length > 0 And (Not strLines(intPass).StartsWith("Spy") And Not strLines(intPass).StartsWith("MTU")) Then
                Unpack_CSVData(strLines(intPass), histMin)
                row = table.NewMTUMinuteDataRow
                ' ToUniversalTime shifts the clock by the local offset unless the value's Kind is
                ' already Utc. Minute rows therefore differ from the hour and day rows of the
                ' DefaultData overload, which are stored unchanged.
                row.TimeStamp = histMin.dtTime.ToUniversalTime
                row.Power = histMin.sngPower
                row.Cost = histMin.sngCost
                row.Voltage = histMin.sngVolts
                row.PF = histMin.sngPF
                table.Rows.Add(row)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads MTU billing-period data, which adds the minimum, fixed and demand charge fields to
    ''' power and cost, into the MTUBPeriodData table.
    ''' </summary>
    Friend Sub Gateway_Get_dt(ByRef table As DataSet2.MTUBPeriodDataDataTable, ByRef intChannelNumber As Integer, Optional ByVal intSamples As Integer = 0)
        Dim sRead As String = Nothing
        Dim strLines(1) As String
        Dim intPass As Integer
        Dim row As DataSet2.MTUBPeriodDataRow
        Dim blTimeout As Boolean
        Dim strTitle As String
        Dim strFilename As String
        Dim dt As Date

        Dim client As New WebClient()
        Dim Hist As NewMonthHistory = Nothing

        'Define new temp table
        If table Is Nothing Then table = New DataSet2.MTUBPeriodDataDataTable Else table.Clear()

        strTitle = "MTU # " & intChannelNumber & " (Months)"

        'Get the url
        strFilename = TED_FileName(dataDuration.month, intChannelNumber, intSamples)

        intPass = 0
        Do
            blTimeout = False
            intPass = intPass + 1
            Try
                sRead = client.DownloadString(strFilename)
            Catch ex As Exception
                If intPass > 3 Then Throw
                If MsgBox("Problem encountered while attempting to download " & strTitle & " data from Gateway. " & ex.Message & " Do you wish to try the operation again?", MsgBoxStyle.RetryCancel, "Gateway Data Download Exception") = MsgBoxResult.Retry Then
                    'Try again
                    blTimeout = True
                    System.Threading.Thread.Sleep(2000)
                Else
                    Throw
                End If
            End Try

        Loop Until Not blTimeout

        client = Nothing
        'Parse the saved data file
        strLines = sRead.Split(vbLf)

        'Parse the csv lines into the table
        For intPass = 0 To strLines.Count - 1
            If strLines(intPass).Length > 0 And (Not strLines(intPass).StartsWith("Spy") And Not strLines(intPass).StartsWith("MTU")) Then
                Unpack_CSVData(strLines(intPass), Hist)
                row = table.NewMTUBPeriodDataRow
                ' dt only supplies the year and month, and its day and time of day are dropped.
                ' For example, a February in a leap year with MeterReadDay 31 gives day Min(31,
                ' 29) = 29 at midnight.
                dt = Hist.dtTime
                ' SpecifyKind only labels the value UTC and does not shift the clock time, so the
                ' date stays on MeterReadDay, or on the last day of a shorter month.
                row.TimeStamp = DateTime.SpecifyKind(New DateTime(Year(dt), Month(dt), Math.Min(TEDHistoryEditor.MeterReadDay, Date.DaysInMonth(Year(dt), Month(dt)))), DateTimeKind.Utc)
                row.Power = Hist.sngPower
                row.Cost = Hist.sngCost
                row.MinCharge = Hist.decMinCharge
                row.FixedCharge = Hist.decFixedCharge
                row.DemandCharge = Hist.decDemandCharge
                row.DemandChargePPA = Hist.sngDemandChargePPA
                row.DemandChargeTime = Hist.dtDemandChargeTime
                row.DemandChargeTOU = Hist.bytDemandChargeTOU
                table.Rows.Add(row)
            End If
        Next

    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Builds the export URL from TEDECCAddress, a duration code, the device number and optional
    ''' count and start index. Durations outside minute to month throw ApplicationException.
    ''' </summary>
    Friend Function TED_FileName(ByVal tdDuration As dataDuration, ByVal intMTU As Integer, Optional ByVal intCount As Integer = 0, Optional ByVal intFirst As Integer = 0, Optional ByVal blSpyder As Boolean = False, Optional ByVal blRaw As Boolean = False) As String
        'Create url for TED Gateway data
        Dim strAddress As String

        strAddress = "http://" & TEDHistoryEditor.TEDECCAddress & "/history/"
        If blSpyder Then
            'One click - no day intervals on spyder data
            Select Case tdDuration
                Case dataDuration.month
                    strAddress = strAddress & "export.csv?T=4"
                Case dataDuration.day
                    strAddress = strAddress & "export.csv?T=3"
                Case dataDuration.hour
                    strAddress = strAddress & "export.csv?T=2"
                Case dataDuration.minute
                    strAddress = strAddress & "export.csv?T=1"
                Case Else
                    Throw New ApplicationException("Unhandled duration in TED_FileName")
            End Select
        Else
            Select Case tdDuration
                Case dataDuration.month
                    strAddress = strAddress & MONTHDATA
                Case dataDuration.day
                    strAddress = strAddress & DAYDATA
                Case dataDuration.hour
                    strAddress = strAddress & HRDATA
                Case dataDuration.minute
                    strAddress = strAddress & MINDATA
                Case Else
                    Throw New ApplicationException("Unhandled duration in TED_FileName")
            End Select
        End If

        ' Example: MTU 1, hour data and intCount 60 give export.csv?T=3&M=1&C=60&D=0. The same
        ' call for a Spyder channel gives T=2 and ends in D=1.
        strAddress = strAddress & "&M=" & intMTU.ToString

        If intCount > 0 Then
            strAddress = strAddress & "&C=" & intCount.ToString
        End If
        If intFirst > 0 Then
            strAddress = strAddress & "&I=" & intFirst.ToString
        End If
        If blSpyder Then
            strAddress = strAddress & "&D=1"
        Else
            strAddress = strAddress & "&D=0"
        End If
        ' Replace changes every "csv" in the whole address, turning export.csv into export.raw.
        If blRaw Then
            strAddress = strAddress.Replace("csv", "raw")
        End If
        TED_FileName = strAddress
    End Function

#End Region

End Module
