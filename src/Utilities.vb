' Shared helpers for power and cost history: pausing and resuming control painting, a text log
' that is rotated by day, parsing CSV lines into history records, Unix-time conversion, registry
' wrappers and loading stored settings from the registry. Data_Clean walks a view of a history
' table sorted by timestamp and collects duplicated timestamps and gaps, then passes them to
' Selective_Delete and Fill_Gaps, which change the table and commit with AcceptChanges. The log
' writer is kept in a module field between LogWrite calls and stays open until LogWrite is called
' with an empty name, an empty message and no exception. The registry helpers return integer codes
' instead of throwing, and show a message box when an unexpected error occurs.
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Module Utilities
    'ResumeDrawing: allows user to suspend and resume drawing onto a control. 
    '               Useful to eliminate flicker when updating a control
    '               Usage:  SuspendDrawing(Me)        - Stops drawing to object "me"
    '                       <Do stuff to object "me">
    '                       ResumeDrawing(Me, False)  - Re-enables drawing, does NOT update display
    '                       <Do more stuff to object "me">
    '                       ResumeDrawing(me)         - Re-enables drawing, updates control
    Private Const WM_SETREDRAW As Integer = &HB
    ''' <summary>
    ''' Writer shared by every LogWrite call. It is opened lazily on the first call with AutoFlush
    ''' on, so each line reaches disk at once, and it stays open until the close call sets it back
    ''' to Nothing.
    ''' </summary>
    Private StreamLog As StreamWriter

    ''' <summary>
    ''' Win32 SendMessage imported by name. It is used here only to send WM_SETREDRAW, where wParam
    ''' 0 stops repainting and 1 allows it again.
    ''' </summary>
    <DllImport("User32", _
    EntryPoint:="SendMessageA", _
    CharSet:=CharSet.Ansi, _
    SetLastError:=True, _
    ExactSpelling:=True)> _
    Public Function SendMessage(ByVal hWnd As Integer, _
            ByVal wMsg As Integer, ByVal wParam As Integer, _
            ByVal lParam As Integer) As Integer
    End Function

    ''' <summary>
    ''' Turns repainting back on. Invalidations made while drawing was off are not painted, so
    ''' Redraw = True calls Refresh to force a full repaint.
    ''' </summary>
    Public Sub ResumeDrawing(ByVal Target As Control, ByVal Redraw As Boolean)
        SendMessage(Target.Handle, WM_SETREDRAW, 1, 0)
        If Redraw Then Target.Refresh()
    End Sub
    ''' <summary>
    ''' Every SuspendDrawing must be matched by a ResumeDrawing on the same control, or the control
    ''' stays unpainted.
    ''' </summary>
    Public Sub SuspendDrawing(ByVal Target As Control)
        SendMessage(Target.Handle, WM_SETREDRAW, 0, 0)
    End Sub
    ''' <summary>
    ''' Shorthand that always repaints after re-enabling drawing.
    ''' </summary>
    Public Sub ResumeDrawing(ByVal Target As Control)
        ResumeDrawing(Target, True)
    End Sub
    'LogWrite: Writes a message or exception to the application log
    'Usage:  LOGWRITE(<calling sub>, <message bynref>) writes a message to the log
    '        LOGWRITE(<calling sub>, vbnullstring, <exception>) logs an exception and log at Log level >1 
    '        LOGWRITE(<calling sub>, <message bynref>, <exception bynref>) logs a message with an exception.
    '        LOGWRIte(vbnullstring, vbnullstring, <anything>) - Closes the log file
    Friend Sub LogWrite(ByVal strSubName As String, ByVal strMessage As String, Optional ByRef exPassed As Exception = Nothing)
        ' With logging off, the method returns before the file is touched, so even the close call
        ' does nothing.
        If gbytLogLevel = logLevel.Off Then Exit Sub
        If StreamLog Is Nothing Then
            ' Rotation: a log last written before today is renamed in its own folder, e.g. app.log
            ' becomes app_yyyyMMdd.log using its last write date. A new file is then started for
            ' today.
            If File.Exists(LOGDATAFILE) Then
                Dim fiLogFile As FileInfo = My.Computer.FileSystem.GetFileInfo(LOGDATAFILE)
                If fiLogFile.LastWriteTime < Today Then
                    Dim intStart As Integer = InStrRev(LOGDATAFILE, "\")
                    Dim strFN As String = Mid(LOGDATAFILE, intStart + 1, 999)
                    Dim strPath As String = Mid(LOGDATAFILE, 1, intStart)
                    intStart = InStrRev(strFN, ".log")
                    strFN = Mid(strFN, 1, intStart - 1) & "_" & Format(fiLogFile.LastWriteTime, "yyyyMMdd") & ".log"
                    ' If an archive with that name already exists, the rename is skipped and
                    ' today's lines are appended to the old file.
                    If Not File.Exists(strPath & strFN) Then
                        My.Computer.FileSystem.RenameFile(LOGDATAFILE, strFN)
                    End If
                End If
                fiLogFile = Nothing
            Else
                ' The folder is created on first use, so the StreamWriter below does not fail on a
                ' missing path.
                Dim intStart As Integer = InStrRev(LOGDATAFILE, "\")
                Dim strPath As String = Mid(LOGDATAFILE, 1, intStart)
                If Not Directory.Exists(strPath) Then
                    Directory.CreateDirectory(strPath)
                End If
            End If
            ' True opens in append mode, so lines from earlier runs on the same day are kept.
            StreamLog = New StreamWriter(LOGDATAFILE, True)
            StreamLog.AutoFlush = True
        End If
        ' VB string equality treats Nothing and "" as the same, so passing either for both name
        ' and message, with no exception, closes the log. The next call reopens it.
        If strSubName = vbNullString And strMessage = vbNullString And exPassed Is Nothing Then
            StreamLog.Close()
            StreamLog = Nothing
        Else
            If exPassed Is Nothing Then
                StreamLog.WriteLine((Now.ToString) & ": [" & strSubName & "] - " & strMessage)
            Else
                ' With an exception, Debug level writes the full ToString, including the stack
                ' trace. Any other level writes only the exception Message.
                If strMessage = vbNullString Then
                    If gbytLogLevel = logLevel.Debug Then
                        StreamLog.WriteLine((Now.ToString) & ": [" & strSubName & "] - " & "Exception" & vbNewLine & exPassed.ToString)
                    Else
                        StreamLog.WriteLine((Now.ToString) & ": [" & strSubName & "] - " & "Exception" & vbNewLine & exPassed.Message)
                    End If
                Else
                    If gbytLogLevel = logLevel.Debug Then
                        StreamLog.WriteLine((Now.ToString) & ": [" & strSubName & "] - " & strMessage & vbNewLine & exPassed.ToString)
                    Else
                        StreamLog.WriteLine((Now.ToString) & ": [" & strSubName & "] - " & strMessage & vbNewLine & exPassed.Message)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Field 0 of the CSV line is ignored. Fields 1 to 3 are timestamp, power and cost. A line with
    ''' fewer than four fields throws on indexing, and power and cost rely on implicit
    ''' string-to-number conversion.
    ''' </summary>
    Friend Sub Unpack_CSVData(ByVal strCSV As String, ByRef objStructure As NewHistory, Optional ByVal IsUTC As Boolean = False)
        Dim dtResult As DateTime
        Dim strTemp() As String = strCSV.Split(","c)
        ' A timestamp that does not parse leaves dtTime as Nothing (DateTime.MinValue). Otherwise
        ' IsUTC decides whether the text is already UTC or is local time to be converted to UTC.
        If DateTime.TryParse(strTemp(1), dtResult) Then
            If IsUTC Then
                objStructure.dtTime = DateTime.SpecifyKind(dtResult, DateTimeKind.Utc)
            Else
                objStructure.dtTime = DateTime.SpecifyKind(dtResult, DateTimeKind.Local).ToUniversalTime
            End If
        Else
            objStructure.dtTime = Nothing
        End If
        objStructure.sngPower = strTemp(2)
        objStructure.sngCost = strTemp(3)
    End Sub
    ''' <summary>
    ''' Minute records carry voltage and power factor in fields 4 and 5. The timestamp is always
    ''' treated as local time and stored as UTC.
    ''' </summary>
    Friend Sub Unpack_CSVData(ByVal strCSV As String, ByRef objStructure As NewMinHistory)
        Dim dtResult As DateTime
        Dim strTemp() As String = strCSV.Split(","c)
        If DateTime.TryParse(strTemp(1), dtResult) Then
            objStructure.dtTime = DateTime.SpecifyKind(dtResult, DateTimeKind.Local).ToUniversalTime
        Else
            objStructure.dtTime = Nothing
        End If
        objStructure.sngPower = strTemp(2)
        objStructure.sngCost = strTemp(3)
        objStructure.sngVolts = strTemp(4)
        objStructure.sngPF = strTemp(5)
    End Sub
    Friend Sub Unpack_CSVData(ByVal strCSV As String, ByRef objStructure As NewMonthHistory)
        Dim dtResult As DateTime
        Dim strTemp() As String = strCSV.Split(","c)
        ' Padding the array to ten elements lets shorter lines from older data parse: missing
        ' trailing fields become Nothing instead of causing an index error.
        ReDim Preserve strTemp(9)
        If DateTime.TryParse(strTemp(1), dtResult) Then
            objStructure.dtTime = DateTime.SpecifyKind(dtResult, DateTimeKind.Local).ToUniversalTime
        Else
            objStructure.dtTime = Nothing
        End If
        objStructure.sngPower = strTemp(2)
        objStructure.sngCost = strTemp(3)
        objStructure.decMinCharge = strTemp(4)
        objStructure.decFixedCharge = strTemp(5)
        objStructure.decDemandCharge = strTemp(6)
        objStructure.sngDemandChargePPA = strTemp(7)
        ' Nothing or an empty field means no demand-charge time. Otherwise CDate parses the text
        ' in the current culture.
        If strTemp(8) = Nothing Then
            objStructure.dtDemandChargeTime = Nothing
        Else
            objStructure.dtDemandChargeTime = CDate(strTemp(8))
        End If
        objStructure.bytDemandChargeTOU = strTemp(9)
    End Sub
    ''' <summary>
    ''' The seconds are added to 1970-01-01 and the result is marked as UTC, e.g. 86400 gives
    ''' 1970-01-02 00:00 UTC.
    ''' </summary>
    Friend Function UnixTime2Date(ByVal lngSeconds As ULong) As Date
        Dim dtUnixStart As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Dim dtResult As DateTime = dtUnixStart.AddSeconds(lngSeconds)
        Return DateTime.SpecifyKind(dtResult, DateTimeKind.Utc)
    End Function
    Friend Function Date2UnixTime(ByVal dtDate As Date) As ULong
        Dim lngReturn As ULong
        Dim dtUnixStart As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        ' The date is used as given, with no conversion to UTC. Dates before 1970 give a negative
        ' span, which Math.Max clamps to 0, since a ULong cannot hold it. Fractional seconds are
        ' rounded by CULng.
        lngReturn = CULng(Math.Max(0.0, (dtDate - dtUnixStart).TotalSeconds))
        Return lngReturn
    End Function
    ''' <summary>
    ''' Returns 0 when the value was deleted, -1 when the subkey is missing, 1 when the value does
    ''' not exist, and -2 after showing a message box for any exception.
    ''' </summary>
    Friend Function DeleteRegistry(ByVal ParentKey As RegistryKey, ByVal SubKey As String, ByVal ValueName As String) As Integer
        Dim IntReturn As Integer = 0
        Try
            Dim rkTarget As RegistryKey = ParentKey.OpenSubKey(SubKey, True)
            If rkTarget Is Nothing Then
                Return -1
            Else
                If rkTarget.GetValue(ValueName) Is Nothing Then
                    Return 1
                Else
                    rkTarget.DeleteValue(ValueName)
                End If
            End If
        Catch ex As Exception
            MsgBox("Unexpected Error occurred in DeleteRegistry" & ex.Message, _
                                 MsgBoxStyle.Critical, "Registry Delete Error")
            IntReturn = -2
        End Try
        Return IntReturn
    End Function
    ''' <summary>
    ''' Returns 0 on success, -1 when the subkey is missing and blForce is False, and -2 after an
    ''' error message box. With blForce, a missing subkey is created first.
    ''' </summary>
    Friend Function WriteRegistry(ByVal ParentKey As RegistryKey, ByVal SubKey As String, ByVal ValueName As String, ByVal Value As Object, Optional ByVal blForce As Boolean = False) As Integer
        Dim rkTarget As RegistryKey
        Try
            rkTarget = ParentKey.OpenSubKey(SubKey, True)
            If rkTarget Is Nothing Then
                If blForce Then
                    rkTarget = ParentKey.CreateSubKey(SubKey)
                Else
                    Return -1
                End If
            End If
            ' An empty ValueName only ensures the key exists, so WriteRegistry(..., "", Nothing,
            ' True) can be used just to create a subkey.
            If Not ValueName = vbNullString Then
                rkTarget.SetValue(ValueName, Value)
            End If
            Return 0
        Catch ex As Exception
            MsgBox("Unexpected Error occurred in WriteRegistry" & ex.Message, _
                                 MsgBoxStyle.Critical, "Registry Write Error")
            Return -2
        End Try
    End Function
    ''' <summary>
    ''' Returns 0 with Value filled, -1 when the subkey is missing, -3 when the value is absent
    ''' (Value is then Nothing), and -2 after an error message box.
    ''' </summary>
    Friend Function ReadRegistry(ByVal ParentKey As RegistryKey, ByVal SubKey As String, ByVal ValueName As String, ByRef Value As Object) As Integer
        Dim rkTarget As RegistryKey
        Try
            rkTarget = ParentKey.OpenSubKey(SubKey, True)
            If rkTarget Is Nothing Then
                Return -1
            Else
                Value = rkTarget.GetValue(ValueName)
                If Value Is Nothing Then
                    Return -3
                Else
                    Return 0
                End If
            End If
        Catch ex As Exception
            MsgBox("Unexpected Error occurred in ReadRegistry" & ex.Message, _
                   MsgBoxStyle.Critical, "Registry Read Error")
            Return -2
        End Try
    End Function
    ''' <summary>
    ''' Loads MTU and Spyder settings from the current user's hive into globals. It returns True
    ''' unless the user declines recovery or closes the registry dialog without OK.
    ''' </summary>
    Friend Function Get_RegistryData() As Boolean
        Dim strMTUName As String = Nothing
        Dim intCount As Integer
        ' Assigning the function name sets the default result, so every path that ends without an
        ' explicit Return yields True.
        Get_RegistryData = True
        Try
            ' The return codes of these four reads are ignored, so a missing value leaves the
            ' target variable as it was before the call.
            ReadRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\MTUs", "Count", MTUCount)
            ReadRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\MTUs", "Config", MTUConfig)
            ReadRegistry(Registry.CurrentUser, REGISTRYSUBKEY, "MeterReadDay", MeterReadDay)
            ReadRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\Spyders", "Count", SpyderCount)
            ' Registry names are numbered from 1 (MTU1 to MTU4) while the arrays are indexed from
            ' 0. A slot is marked enabled only when its name value exists.
            For intCount = 1 To 4
                If ReadRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\MTUs", "MTU" & intCount.ToString, strMTUName) = 0 Then
                    MTUEnabled(intCount - 1) = True
                    MTUNames(intCount - 1) = strMTUName
                    ReadRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\MTUs", "MTU" & intCount.ToString & "Type", MTUTypes(intCount - 1))
                End If
            Next
            ' Spyder channels follow the same numbering, Spyder1 to Spyder32 mapped to indexes 0
            ' to 31. strMTUName is reused as the buffer, and is used only after a read that
            ' returned 0.
            For intCount = 1 To 32
                If ReadRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\Spyders", "Spyder" & intCount.ToString, strMTUName) = 0 Then
                    SpChannelEnabled(intCount - 1) = True
                    SpChannelNames(intCount - 1) = strMTUName
                End If
            Next
        Catch ex As Exception
            ' ReadRegistry handles its own exceptions, so this handler only sees errors raised in
            ' this method. Choosing OK opens FormRegistry so the settings can be fetched again.
            If MsgBox("Unexpected Error reading stored ECC data from the Registry. Do you wish to download the setup data from the ECC?", MsgBoxStyle.OkCancel, "Bad Registry Data") = MsgBoxResult.Ok Then
                ' A dialog closed without saving leaves no settings, so the start stops.
                If FormRegistry.ShowDialog() <> DialogResult.OK Then Return False
            Else
                MsgBox("Unable to recover from Error: " & ex.Message, MsgBoxStyle.Critical, "Unrecovered Registry Read Error")
                Return False
            End If
        End Try
    End Function
    ''' <summary>
    ''' Writes bytFill into the first lngBlockSize elements. The array must hold at least that many
    ''' bytes.
    ''' </summary>
    Friend Sub Fill_Buffer(ByRef bytes() As Byte, ByVal lngBlockSize As ULong, ByVal bytFill As Byte)
        For lngCount As ULong = 0 To lngBlockSize - 1
            bytes(lngCount) = bytFill
        Next
    End Sub
    'Data_Clean:  Cleans duplicates and missing data from the specified table.
    '             Parameter dura specifies what type of data is being cleaned (i.e. what time interval is expected between records)
    '             Parameter blSilent specifies whether the data_clean Sub will require the user to answer a number of questions
    Friend Function Data_Clean(ByRef table As DataTable, ByVal dura As dataDuration, Optional ByVal blSilent As Boolean = False) As Boolean
        Dim datDupStart() As Date
        Dim intDupCount As Integer                  'used as a counter for the datdupstart array
        Dim dtTempEnd As Date
        Dim enDupDeleteMode As DupDeleteSetting
        Dim enGapFillMode As GapFillSetting         'Used to hold the user selected gap fill method
        Dim decSetPrice As Decimal                  'Holds the price to use for specified price cost gap fill
        Dim sngSetPower As Single = 0.0             'Holds the power to use for specified power gap fill
        Dim objTocheck As SetCheckDefaults
        Dim structGapArray() As DataGap             'Defines which gaps need to be filled
        Dim intGapCount As Integer
        Dim intValidMinutes As Short                'Holds the number of minutes difference between two valid records
        Dim decGapCost As Decimal
        Dim sngGapPower As Single
        Dim dtLastTime As Date = Date.MaxValue
        '
        '-------------------------------------------------------------------------
        '
        objTocheck = New SetCheckDefaults
        ' Minute tables are always cleaned without prompting, using the silent defaults set below.
        If dura = dataDuration.minute Then blSilent = True
        ' intValidMinutes is the largest spacing in minutes that is not a gap. Month tables use
        ' calendar months instead, and any other duration uses -1, so any later timestamp is
        ' treated as a gap.
        Select Case dura
            Case dataDuration.minute
                intValidMinutes = 1
            Case dataDuration.hour
                intValidMinutes = 60
            Case dataDuration.day
                intValidMinutes = 1440
            Case dataDuration.month
                intValidMinutes = 0
            Case Else
                intValidMinutes = -1
        End Select
        ' The dialog is shown only when not silent and no defaults have been stored. Choosing
        ' defaults in it sets CheckDefaultsSet, so later calls skip the questions.
        If Not (blSilent Or CheckDefaultsSet) Then
            If MsgBox("Do you wish to check the " & table.TableName & " table for missing and duplicated timestamps?", MsgBoxStyle.YesNo, "Check Table") = MsgBoxResult.Yes Then
                objTocheck.Tag = table.TableName
                objTocheck.ShowDialog()
                Select Case objTocheck.DialogResult
                    Case DialogResult.Cancel
                        MsgBox("No options specified for data check", MsgBoxStyle.Exclamation, "No Options")
                        objTocheck.Dispose()
                        Return False
                    Case DialogResult.Yes                               'using defaults
                        enDupDeleteMode = DupDeleteDefault
                        enGapFillMode = GapFillDefault
                        CheckDefaultsSet = True
                    Case DialogResult.OK
                        enDupDeleteMode = objTocheck.lbxDup.SelectedValue
                        enGapFillMode = objTocheck.lbxMissing.SelectedValue
                        If enGapFillMode = GapFillSetting.Specify Then
                            ' The fixed cost and power for filled rows are read only for Specify
                            ' mode, and Parse throws on text that is not a number.
                            decSetPrice = Decimal.Parse(objTocheck.tbxCost.Text)
                            sngSetPower = Single.Parse(objTocheck.tbxPower.Text)
                        End If
                End Select
                objTocheck.Dispose()
            Else
                Return False
            End If
        Else                                                    'defaults passed as parameters
            ' Silent cleaning keeps the lowest-ID row of each duplicate group (LaterValues) and
            ' fills gaps with the preceding row's values.
            If blSilent Then
                enDupDeleteMode = DupDeleteSetting.LaterValues
                enGapFillMode = GapFillSetting.PreviousValue
            ElseIf CheckDefaultsSet Then                        'defaults passed by user
                enDupDeleteMode = DupDeleteDefault
                enGapFillMode = GapFillDefault
            End If
        End If
        Dim dv As DataView
        ' Both views sort TimeStamp ascending, so duplicates are adjacent. The ID direction only
        ' changes which duplicate is visited last, and that row's power and cost carry into gap
        ' records.
        If enDupDeleteMode = DupDeleteSetting.EarlyValues Then
            dv = New DataView(table, "", "TimeStamp, ID ASC", DataViewRowState.CurrentRows)
        Else
            dv = New DataView(table, "", "TimeStamp, ID DESC", DataViewRowState.CurrentRows)
        End If
        ' Both lists start with six slots and grow by five whenever the count reaches the length,
        ' so an empty slot is always free to write.
        ReDim datDupStart(5)
        intDupCount = 0
        ReDim structGapArray(5)
        intGapCount = 0
        For Each View As DataRowView In dv
            dtTempEnd = CDate(View.Item("TimeStamp"))
            ' Date.MaxValue marks that no row has been seen yet. The first row only seeds the
            ' carried timestamp, power and cost.
            If dtLastTime = Date.MaxValue Then
                dtLastTime = dtTempEnd
                sngGapPower = View.Item("Power")
                decGapCost = View.Item("Cost")
            Else
                If dtTempEnd = dtLastTime Then                      'timestamps match (duplicate entries)
                    ' With duplicate deletion off, matching rows are skipped before the carried
                    ' values are updated, so the first row of each group stays the reference.
                    If enDupDeleteMode = DupDeleteSetting.None Then Continue For
                    ' Only a timestamp's first repeat is recorded. Further rows with the same
                    ' timestamp hit the adjacent-entry check below.
                    If intDupCount = 0 Then                         'First entry of this timestamp?
                        datDupStart(0) = dtLastTime
                        intDupCount += 1
                    Else
                        ' The view is sorted, so equal timestamps are adjacent. Checking only the
                        ' previous entry is enough to record each duplicated timestamp once. The
                        ' carried values still move on, since the last row visited is the one kept.
                        If datDupStart(intDupCount - 1) = dtLastTime Then
                            sngGapPower = View.Item("Power")
                            decGapCost = View.Item("Cost")
                            Continue For
                        End If
                        datDupStart(intDupCount) = dtLastTime       'Go to the next entry in the array
                        intDupCount += 1
                        If intDupCount >= datDupStart.Count Then
                            ReDim Preserve datDupStart(datDupStart.Count + 5)
                        End If
                    End If
                ElseIf Not dura = dataDuration.month And (dtTempEnd - dtLastTime).TotalMinutes > intValidMinutes Then
                    'Check to see if there are any gaps
                    structGapArray(intGapCount).IntervalType = dura
                    structGapArray(intGapCount).LastValidRecord = dtLastTime
                    structGapArray(intGapCount).NextValidRecord = dtTempEnd
                    structGapArray(intGapCount).LastCost = decGapCost
                    structGapArray(intGapCount).LastPower = sngGapPower
                    structGapArray(intGapCount).NextCost = View.Item("Cost")
                    structGapArray(intGapCount).NextPower = View.Item("Power")
                    intGapCount += 1
                    If intGapCount >= structGapArray.Count Then
                        ReDim Preserve structGapArray(structGapArray.Count + 5)
                    End If
                ElseIf dura = dataDuration.month And DateDiff(DateInterval.Month, dtLastTime, dtTempEnd) > 1 Then
                    structGapArray(intGapCount).IntervalType = dura
                    structGapArray(intGapCount).LastValidRecord = dtLastTime
                    structGapArray(intGapCount).NextValidRecord = dtTempEnd
                    structGapArray(intGapCount).LastCost = decGapCost
                    structGapArray(intGapCount).LastPower = sngGapPower
                    structGapArray(intGapCount).NextCost = View.Item("Cost")
                    structGapArray(intGapCount).NextPower = View.Item("Power")
                    intGapCount += 1
                    If intGapCount >= structGapArray.Count Then
                        ReDim Preserve structGapArray(structGapArray.Count + 5)
                    End If
                End If
                ' The current row becomes the reference for the next comparison, whether or not a
                ' gap or duplicate was found.
                dtLastTime = dtTempEnd
                sngGapPower = View.Item("Power")
                decGapCost = View.Item("Cost")
            End If
        Next
        'RedDim arrays to the correct size
        ReDim Preserve datDupStart(intDupCount - 1)
        ' Trimming to count - 1 leaves an empty array when nothing was found, and the counts guard
        ' the two calls below.
        ReDim Preserve structGapArray(intGapCount - 1)
        If intDupCount > 0 Then Selective_Delete(table, datDupStart, dura, enDupDeleteMode)
        ' decSetPrice and sngSetPower are only filled in Specify mode. In other modes they stay
        ' zero and Fill_Gaps does not use them.
        If intGapCount > 0 And enGapFillMode <> GapFillSetting.None Then Fill_Gaps(table, structGapArray, enGapFillMode, decSetPrice, sngSetPower)
        Return True

    End Function
    'Selective_Delete: Called by Data_Clean to delete user nominated and duplicate records
    '                  Adheres to the delete setting passed in enParameter
    Private Sub Selective_Delete(ByRef table As DataTable, ByRef dtArray() As Date, ByVal dura As dataDuration, ByVal enParameter As DupDeleteSetting)
        ' IDs of rows to delete, starting empty. It is filled for every timestamp first, and the
        ' rows are deleted only after all views are done, so the views do not change while being
        ' read.
        Dim intArray(-1) As Integer
        Dim intIDArraycounter As Integer = 0                        'Counts how many checkforward records are in the array
        Dim intCount As Integer                                     'counter for icv loop
        Dim frmTemp As frmDuplicates
        Dim dv As DataView
        '
        '--------------------------------------------------------------------
        '
        'Views the Duplicates in Duplicate Rows and starts marking rows for later
        'deletion
        frmTemp = New frmDuplicates
        For Each dtTempSelect As Date In dtArray
            ' Entries equal to Nothing (the default Date) are skipped, as they hold no recorded
            ' timestamp.
            If dtTempSelect = Nothing Then Continue For
            ' A #date# filter is read in the invariant culture, whatever the user's date format.
            dv = New DataView(table, "TimeStamp = #" & dtTempSelect.ToString(Globalization.CultureInfo.InvariantCulture) & "#", "ID ASC", DataViewRowState.CurrentRows)
            'examine to see if multiple records are the same or different
            '
            If (dv.Count = 2) AndAlso ((dv.Item(0).Item("Cost") = dv.Item(1).Item("Cost")) And (dv.Item(0).Item("Power") = dv.Item(1).Item("Power"))) Then
                ReDim Preserve intArray(intIDArraycounter)
                intArray(intIDArraycounter) = dv.Item(0).Item("ID")
                intIDArraycounter += 1
            Else
                ' The array grows by dv.Count - 1 slots, since each group keeps exactly one row.
                ' For example, three rows add two IDs.
                ReDim Preserve intArray(intArray.Count + dv.Count - 2)
                Select Case enParameter
                    ' Ask shows the group in frmDuplicates and deletes every row except the ID
                    ' chosen in MYID. The same form instance is reused for each timestamp.
                    Case DupDeleteSetting.Ask
                        frmTemp.MyView = dv
                        frmTemp.ShowDialog()
                        For intCount = 0 To dv.Count - 1
                            If dv.Item(intCount).Item("ID") <> frmTemp.MYID Then             'mark for deletion
                                intArray(intIDArraycounter) = dv.Item(intCount).Item("ID")
                                intIDArraycounter += 1
                            End If
                        Next intCount
                    ' With the view ordered by ascending ID, EarlyValues deletes all but the
                    ' highest ID and LaterValues deletes all but the lowest.
                    Case DupDeleteSetting.EarlyValues
                        For intCount = 0 To dv.Count - 2
                            intArray(intIDArraycounter) = dv.Item(intCount).Item("ID")
                            intIDArraycounter += 1
                        Next intCount
                    Case DupDeleteSetting.LaterValues
                        For intCount = 1 To dv.Count - 1
                            intArray(intIDArraycounter) = dv.Item(intCount).Item("ID")
                            intIDArraycounter += 1
                        Next intCount
                    Case Else
                        Throw New ApplicationException("Invalid delete parameter passed to Selective_Delete Function")
                End Select
            End If
        Next dtTempSelect
        'do the actual deletion from the dataset
        frmTemp.Dispose()
        Dim drFind As DataRow
        For Each intTemp As Integer In intArray
            ' Rows.Find looks rows up by the table's primary key, so the ID column must be the
            ' key. A missing key throws, and an ID not found returns Nothing.
            drFind = table.Rows.Find(intTemp)
            drFind.Delete()
        Next intTemp
        ' AcceptChanges removes the deleted rows from the table, so they are no longer pending
        ' deletions when the table is saved later.
        table.AcceptChanges()
    End Sub
    'Fill_Gaps: called by Data_Clean to fill blank spaces in the specified data table
    '           according to the fill method, cost and power passed as parameters
    Private Sub Fill_Gaps(ByRef table As DataTable, ByRef GapArray() As DataGap, ByVal enGapfill As GapFillSetting, ByVal decSetCost As Decimal, ByVal sngSetPower As Single)
        '================================================
        'local variables
        Dim dtTempStart As Date
        ' Table names are matched by substring: names containing MTU and Minute, or MTU and
        ' Billing, get their extra columns filled in every new row.
        Dim blMinutes As Boolean                          'true if the actual table being filled is a MTUxMinute table
        Dim blBilling As Boolean                          'True is the actual table being filled is a MTUxMonth table
        Dim newRow As DataRow
        Dim sngReplacePower As Single                     'temp location for the power to be used in the currently processed "filler"
        Dim sngReplacePrice As Single                     'temp location for the price to be used in the currently processed "filler"
        Dim strDataType As String = Nothing               'strDataType is used to define to DateAdd command for mins, hours, days or months
        '
        '================================================
        'Check to see whether its a minute, billing table or simple min interval table
        '
        If InStr(table.TableName, "MTU") > 0 Then
            If InStr(table.TableName, "Minute") > 0 Then
                blMinutes = True
            End If
            If InStr(table.TableName, "Billing") > 0 Then
                blBilling = True
            End If
        End If
        '
        '================================================
        'Main forloop
        '
        For Each GapItem As DataGap In GapArray
            ' Gap entries with no last record (the default Date) are skipped.
            If GapItem.LastValidRecord = Nothing Then Continue For
            Select Case enGapfill
                Case GapFillSetting.Zero
                    sngReplacePower = 0.0
                    sngReplacePrice = 0.0
                Case GapFillSetting.PreviousValue
                    sngReplacePower = GapItem.LastPower
                    sngReplacePrice = CSng(GapItem.LastCost)
                Case GapFillSetting.NextValue
                    sngReplacePower = GapItem.NextPower
                    sngReplacePrice = CSng(GapItem.NextCost)
                ' AvgValue takes the midpoint of the two neighbouring rows, e.g. power 2.0 and 4.0
                ' gives 3.0. Costs are Decimal and are converted to Single for the row.
                Case GapFillSetting.AvgValue
                    sngReplacePower = CSng((GapItem.LastPower + GapItem.NextPower) / 2)
                    sngReplacePrice = CSng((GapItem.LastCost + GapItem.NextCost) / 2)
                Case GapFillSetting.Specify
                    sngReplacePower = sngSetPower
                    sngReplacePrice = CSng(decSetCost)
                Case Else
                    Throw New ApplicationException("Bad Gap Fill parameter passed to Fill_Gaps()")
            End Select
            ' These are the interval codes for DateAdd: n is minutes, h is hours, d is days and m
            ' is months.
            Select Case GapItem.IntervalType
                Case dataDuration.minute
                    strDataType = "n"
                Case dataDuration.hour
                    strDataType = "h"
                Case dataDuration.day
                    strDataType = "d"
                Case dataDuration.month
                    strDataType = "m"
                Case Else
                    Throw New ApplicationException("Bad Interval Type parameter passed to Fill_Gaps()")
            End Select
            ' Filling starts one interval after the last valid row. For a daily gap from day 1 to
            ' day 4 it inserts day 2 and day 3, then stops before the next valid record.
            dtTempStart = DateAdd(strDataType, 1, GapItem.LastValidRecord)
            ' The loop body always runs at least once. Data_Clean only records gaps wider than one
            ' interval, so at least one row is always due.
            Do
                newRow = table.NewRow()
                newRow.Item("TimeStamp") = dtTempStart
                newRow.Item("Power") = sngReplacePower
                newRow.Item("Cost") = sngReplacePrice
                If blMinutes Then                   'if these are MTUxMinute records fill in extra info
                    newRow.Item("Voltage") = 0
                    newRow.Item("PF") = 0
                ElseIf blBilling Then               'if these are MTUxMonth records fill in extra info
                    newRow.Item("MinCharge") = 0
                    newRow.Item("FixedCharge") = 0
                    newRow.Item("DemandCharge") = 0
                    newRow.Item("DemandChargePPA") = 0
                    ' Extra columns of billing rows are zeroed, and the demand-charge time is set
                    ' to Date.MinValue to mean no time.
                    newRow.Item("DemandChargeTime") = Date.MinValue
                    newRow.Item("DemandChargeTOU") = 0
                End If
                table.Rows.Add(newRow)
                dtTempStart = DateAdd(strDataType, 1, dtTempStart)
            Loop While dtTempStart < GapItem.NextValidRecord
        Next GapItem            'gapitems
        ' Committing marks the inserted rows as unchanged, so they are no longer pending additions
        ' for a later save.
        table.AcceptChanges()
    End Sub
    ''' <summary>
    ''' row is late-bound, so the columns are resolved at run time. The result is cost plus fixed
    ''' and demand charges, raised to MinCharge when lower, e.g. 20 + 5 + 0 = 25 with a minimum of
    ''' 30 returns 30.
    ''' </summary>
    Friend Function Calculate_Cost(ByVal row) As Decimal
        Calculate_Cost = (row.Item("Cost") + row.Item("FixedCharge")) + (row.item("DemandCharge"))
        If Calculate_Cost < row.Item("MinCharge") Then Calculate_Cost = row.Item("MinCharge")
    End Function
End Module
