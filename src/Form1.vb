' Main window of an editor for per-channel energy history: it loads Hour, Day and Billing Period
' tables for four MTU channels and up to 32 Spyder channels, lets the user edit one channel at a
' time, and writes the tables back to archive or history backup files. At startup it gets a stored
' address, loads data from a backup file, an archive or a gateway download, may offer a timestamp
' check, and then shows MTU index 0. Each period is split across a left and a right grid built
' from copies of the newest rows. Grid edits are recorded per grid in intRowChanged, and
' billing-period charge edits are queued in MTU_NewMData. Those pending changes reach the shared
' tables only through Update_HistoryData_dt and Dataset_Update_dt, which run before a channel
' switch or a save. blViewDirty, blHistoryChanged and the shared AutoReviewDone flag decide which
' warnings the user sees.
Imports System.IO

Public Class Form1
    ''' <summary>
    ''' One array per grid, indexed 0 MonthView, 1 MonthView2, 2 DayView, 3 DayView2, 4 HourView, 5
    ''' HourView2, matching the Select Case in Update_HistoryData_dt. Slot 0 of each array is a
    ''' placeholder, so a length above 1 means the CellValueChanged handlers have appended at least
    ''' one edited row index.
    ''' </summary>
    Private intRowChanged(5)() As Integer
    ''' <summary>
    ''' Queue of Billing Period edits made through the MonthEdit dialogue. Only the first
    ''' intNewMData entries are in use, and the array is kept at least one slot longer so that
    ''' MV_DoubleClick can always write at index intNewMData.
    ''' </summary>
    Private MTU_NewMData() As NewMonthHistory
    Private intNewMData As Integer
    ''' <summary>
    ''' The left-hand grid tables hold copies of the newest 12 months, 7 days and 24 hours. The
    ''' tables ending in 2 hold the block before that. All six are rebuilt by Load_Dataviews_dt and
    ''' read back by Update_HistoryData_dt.
    ''' </summary>
    Private dtMonths As New DataSet2.HistoryDataDataTable
    Private dtDays As New DataSet2.HistoryDataDataTable
    Private dtHours As New DataSet2.HistoryDataDataTable
    Private dtMonths2 As New DataSet2.HistoryDataDataTable
    Private dtDays2 As New DataSet2.HistoryDataDataTable
    Private dtHours2 As New DataSet2.HistoryDataDataTable
    ''' <summary>
    ''' The 0-based channel index and channel kind now shown in the grids. They are set at the end
    ''' of Load_Dataviews_dt and used by Update_HistoryData_dt and MV_DoubleClick to find the source
    ''' tables.
    ''' </summary>
    Private intCurrChannel As Integer
    Private blCurrIsSpyder As Boolean
    ''' <summary>
    ''' blViewDirty is raised by grid or dialogue edits not yet copied into the tables.
    ''' blHistoryChanged records that the tables differ from what was last loaded or saved.
    ''' </summary>
    Private blViewDirty As Boolean
    Private blHistoryChanged As Boolean
    ''' <summary>
    ''' Bound to the two list boxes. Each item's Value is the 0-based channel index that is passed
    ''' to Load_Dataviews_dt.
    ''' </summary>
    Private lbiMTUs() As Globals.ListBoxItem
    Private lbiSpyders() As Globals.ListBoxItem
    ''' <summary>
    ''' Set when loading is abandoned. Form1_Load then stops early and Form1_Shown closes the form.
    ''' </summary>
    Private blCloseMe As Boolean

    ''' <summary>
    ''' The startup order matters. An address must be in place, from the registry or from
    ''' FormRegistry, before Load_Data runs. Table names must be set before any edit is written
    ''' back, because Dataset_Update_dt inspects TableName. The list boxes must exist before the
    ''' grids show MTU index 0.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim intCount As Integer
        Dim strAddress As String = Nothing
        Dim intResult As Integer
        Dim splMe As New frmSplash

        'Now associate the .chm file with the Help.Provider object
        If Dir(HELPFILE) = HELPFILE Then
            ' The help file is attached only when Dir finds it under exactly the name HELPFILE
            ' holds; otherwise the help provider has no namespace.
            HelpProvider1.HelpNamespace = HELPFILE
        End If

        'Show the Splash-screen while loading the data
        splMe.Visible = True

        'Initialise TEDECCAddress
        intResult = ReadRegistry(Microsoft.Win32.Registry.CurrentUser, REGISTRYSUBKEY, "Address", strAddress)

        'Check if TEDECCAddress is present and valid
        If intResult <> 0 Then
            'No address stored in Registry. Prompt user for one and obtain Web Service data
            If FormRegistry.ShowDialog <> Windows.Forms.DialogResult.OK Then
                'Abort if not OK - i.e. user did not get input from ConnectionError form
                blCloseMe = True
            End If
        Else
            'Value obtained from Registry - load into variable and obtain Web Service data
            TEDECCAddress = strAddress
            ' A nonzero ReadRegistry result is treated as meaning no address is stored. On this
            ' branch an address was found, and Get_RegistryData returning False abandons startup
            ' the same way a cancelled FormRegistry does.
            If Not Get_RegistryData() Then
                'Not OK - exit
                blCloseMe = True
            End If
        End If

        'Initialise the array used to track which rows have been changed in data update
        For intCount = 0 To 5
            ' Each tracker starts as a one-element array whose slot 0 is the placeholder that the
            ' change handlers append after.
            ReDim intRowChanged(intCount)(0)
        Next

        'Load the data into the dataGrid
        If Not blCloseMe Then Call Load_Data()

        ' Load_Data can also set blCloseMe, when every load option is declined. The form is not
        ' closed here; only the splash screen is closed, and Form1_Shown closes the form.
        If blCloseMe Then
            'User decided to give up loading data
            splMe.Close()
            Return
        End If

        'Update table names to show descriptions (Warning - these names are hard-coded in Dataset2
        For intCount = 0 To 3
            ' The renaming is not only cosmetic. Dataset_Update_dt treats a table whose name
            ' contains both MTU and Billing as Billing Period data and does not copy Cost into it.
            ' For example, channel 0 named Main gets a billing table called MTU 1 (Main) Billing
            ' Period data. The Hour, Day and Billing tables are null-checked; the minute table of
            ' an enabled channel is not.
            If MTUEnabled(intCount) Then
                tblMTU_minData(intCount).TableName = "MTU " & intCount + 1 & " (" & MTUNames(intCount) & ") Minute data"
                If Not IsNothing(tblMTU_HData(intCount)) Then
                    tblMTU_HData(intCount).TableName = "MTU " & intCount + 1 & " (" & MTUNames(intCount) & ") Hour data"
                End If
                If Not IsNothing(tblMTU_DData(intCount)) Then
                    tblMTU_DData(intCount).TableName = "MTU " & intCount + 1 & " (" & MTUNames(intCount) & ") Day data"
                End If
                If Not IsNothing(tblMTU_MData(intCount)) Then
                    tblMTU_MData(intCount).TableName = "MTU " & intCount + 1 & " (" & MTUNames(intCount) & ") Billing Period data"
                End If
            End If
        Next intCount
        ' Spyder table names begin with Spyder Channel, not MTU, so Dataset_Update_dt copies Cost
        ' into all of them unless the channel name itself contains MTU.
        For intCount = 0 To 31
            If SpChannelEnabled(intCount) Then
                tblSP_minData(intCount).TableName = "Spyder Channel " & intCount + 1 & " (" & SpChannelNames(intCount) & ") Minute data"
                If Not IsNothing(tblSP_HData(intCount)) Then
                    tblSP_HData(intCount).TableName = "Spyder Channel " & intCount + 1 & " (" & SpChannelNames(intCount) & ") Hour data"
                End If
                If Not IsNothing(tblSP_DData(intCount)) Then
                    tblSP_DData(intCount).TableName = "Spyder Channel " & intCount + 1 & " (" & SpChannelNames(intCount) & ") Day data"
                End If
                If Not IsNothing(tblSP_MData(intCount)) Then
                    tblSP_MData(intCount).TableName = "Spyder Channel " & intCount + 1 & " (" & SpChannelNames(intCount) & ") Billing Period data"
                End If
            End If
        Next intCount

        'Now update the listboxes from which the user selects which channel of data to display
        Call Load_Listboxes()

        'NB For loaded history data, AskCheck is set true in Load_Data()
        If AskCheck Then
            'Ask user whether to check the loaded data for missing and duplicated timestamps
            Call Do_DataCheck()
        End If

        'Now load the dataviews with data for Monthly data for MTU #1
        Call Load_Dataviews_dt(0)
        splMe.Close()
    End Sub

    ''' <summary>
    ''' Runs Data_Clean over the Hour, Day and Billing Period tables of each enabled MTU and Spyder
    ''' channel. It passes False as the third argument, while the gateway load passes True for
    ''' minute data. Accepting sets the shared AutoReviewDone flag. That flag stops the save buttons
    ''' asking about unchanged data and makes a file reload warn about unsaved changes. Declining
    ''' only shows advice.
    ''' </summary>
    Private Sub Do_DataCheck()
        Dim intMTU As Integer
        Dim intSpyder As Integer
        If (MsgBox("Do you wish to review the Hour, Day, and Billing Period data for missing and/or duplicated timestamps and to delete and/or correct any such bad records? This process may take a few minutes and will require some user input.", MsgBoxStyle.YesNo, "Check for Errors")) = MsgBoxResult.Yes Then
            'Check the Hour, Day and Billing Period data of each enabled channel for timestamp errors
            '(NB This process may involve prompts to the user) 
            For intMTU = 0 To 3
                If MTUEnabled(intMTU) Then
                    Data_Clean(tblMTU_HData(intMTU), dataDuration.hour, False)
                End If
                If MTUEnabled(intMTU) Then
                    Data_Clean(tblMTU_DData(intMTU), dataDuration.day, False)
                End If
                If MTUEnabled(intMTU) Then
                    Data_Clean(tblMTU_MData(intMTU), dataDuration.month, False)
                End If
            Next intMTU

            For intSpyder = 0 To 31
                If SpChannelEnabled(intSpyder) Then
                    Data_Clean(tblSP_HData(intSpyder), dataDuration.hour, False)
                End If
                If SpChannelEnabled(intSpyder) Then
                    Data_Clean(tblSP_DData(intSpyder), dataDuration.day, False)
                End If
                If SpChannelEnabled(intSpyder) Then
                    Data_Clean(tblSP_MData(intSpyder), dataDuration.month, False)
                End If
            Next intSpyder
            ' Set whenever the user accepts, whether or not Data_Clean changed anything.
            AutoReviewDone = True
        Else
            MsgBox("You should generally permit this semi-automatic review process before manually editing and saving History file data, since it corrects certain systematic errors which may not be apparent on visual inspection of the data.",
                   MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Review Declined")
        End If
    End Sub

    ''' <summary>
    ''' Builds one item per enabled channel, in channel order. MTUCount and SpyderCount must
    ''' therefore equal the number of enabled flags, and Do_RestoreArchive recounts them before
    ''' calling here. For example, MTUs 1 and 3 enabled give MTUCount 2 and items with values 0 and
    ''' 2.
    ''' </summary>
    Private Sub Load_Listboxes()
        Dim intCount As Integer
        Dim bytValue As Byte

        ReDim lbiMTUs(MTUCount - 1)
        intCount = 0
        For bytValue = 0 To 3
            If MTUEnabled(bytValue) Then
                lbiMTUs(intCount) = New ListBoxItem(bytValue, MTUNames(bytValue))
                intCount += 1
            End If
        Next
        lbxMTUs.DataSource = lbiMTUs
        lbxMTUs.DisplayMember = "Name"
        lbxMTUs.ValueMember = "Value"

        ' With no Spyder channels the Spyder list is left unbound and its button disabled, so the
        ' user cannot switch to that list.
        If SpyderCount > 0 Then
            'Name, Value pairs for Spyder channels (also used to generate list correctly)
            ReDim lbiSpyders(SpyderCount - 1)
            intCount = 0
            For bytValue = 0 To 31
                If SpChannelEnabled(bytValue) Then
                    lbiSpyders(intCount) = New ListBoxItem(bytValue, SpChannelNames(bytValue))
                    intCount += 1
                End If
            Next
            lbxSpyders.DataSource = lbiSpyders
            lbxSpyders.DisplayMember = "Name"
            lbxSpyders.ValueMember = "Value"
        Else
            'Disable Spyder-related items and buttons
            btnSpyders.Enabled = False
        End If
        'Set default selection as MTU-based
        lbxMTUs.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Offers the sources in turn: a history backup file, then an archive file, then a gateway
    ''' download. It repeats from the first question until one source succeeds or the user agrees to
    ''' close. AskCheck is raised only on the backup-file and gateway paths, so Form1_Load offers
    ''' the timestamp check for those sources but not for an archive.
    ''' </summary>
    Private Sub Load_Data()
        Dim blComplete As Boolean
        Dim intMTU As Integer
        Dim intSpyder As Integer

        ' AskCheck is a shared flag that Form1_Load reads after this method returns.
        AskCheck = False
        blViewDirty = False
        Do While blComplete = False
            Select Case MsgBox("Load History Data from Backup File?", MsgBoxStyle.YesNo, "Load from File")
                Case MsgBoxResult.No
                    Select Case MsgBox("Load History data from Editor history (*.arc) File?", MsgBoxStyle.YesNo, "Load from Archive")
                        Case MsgBoxResult.No
                            Select Case MsgBox("Downloading Current History Data from Gateway", MsgBoxStyle.OkCancel, "Downloading Data")
                                Case MsgBoxResult.Ok
                                    'Load current data from Gateway
                                    Call Load_Gateway_Data()
                                    blComplete = True
                                    'Raise flag to say that History data have been loaded from the Gateway
                                    AskCheck = True
                                Case Else
                                    If MsgBox("You have declined all the options for loading data. Do you wish to close the Application?", MsgBoxStyle.YesNo, "No more Options") = MsgBoxResult.Yes Then
                                        blCloseMe = True
                                        Exit Do
                                    End If
                            End Select
                        ' Archive files carry no minute data, so the minute tables of enabled
                        ' channels are replaced with empty ones before the restore. If the restore
                        ' fails or is cancelled, the loop asks again from the first question.
                        Case MsgBoxResult.Yes
                            'Clear tables if applicable
                            For intMTU = 0 To 3
                                If MTUEnabled(intMTU) Then
                                    tblMTU_minData(intMTU) = New DataSet2.MTUMinuteDataDataTable
                                End If
                            Next
                            For intSpyder = 0 To 31
                                If SpChannelEnabled(intSpyder) Then
                                    tblSP_minData(intSpyder) = New DataSet2.DefaultDataDataTable
                                End If
                            Next intSpyder
                            If Do_RestoreArchive() Then
                                blComplete = True
                            End If
                    End Select
                Case MsgBoxResult.Yes
                    ' If Load_File_Data returns False, blComplete stays False and the questions
                    ' start again.
                    If HistoryFile.Load_File_Data() Then
                        blComplete = True
                        'Raise flag to say that History data have been loaded from the Gateway or file
                        AskCheck = True
                    End If
            End Select
        Loop
        ' Freshly loaded data count as unchanged, so saving without edits prompts the user first.
        blHistoryChanged = False
    End Sub

    ''' <summary>
    ''' Downloads the minute, hour, day and billing tables of each enabled channel, using 1-based
    ''' channel numbers. Only the minute tables are cleaned here. The other tables are checked later
    ''' by Do_DataCheck, because Load_Data raises AskCheck after this call.
    ''' </summary>
    Private Sub Load_Gateway_Data()
        Dim intSpyder As Integer
        Dim intMTU As Integer

        MsgBox("This process may take some time (up to a minute or two). Please be patient", MsgBoxStyle.Information, "Downloading ECC Data")
        'Use an hour-glass icon for the next part
        Cursor.Current = Cursors.WaitCursor
        ' Lets the wait cursor appear before the long download starts.
        Application.DoEvents()
        'Ensure AutoReview flag is false
        AutoReviewDone = False
        'Ensure channel-specific defaults have not been set for current Spyder channel
        CheckDefaultsSet = False

        'Load data directly from current minute data in the ECC - this includes up to the current minute value
        For intMTU = 0 To 3
            If MTUEnabled(intMTU) Then
                ' For MTUs, the minute and Billing Period tables use the three-argument
                ' Gateway_Get_dt call. Hour and day pass False for the Spyder flag plus an
                ' explicit duration.
                Gateway_Get_dt(tblMTU_minData(intMTU), intMTU + 1, 0)
                Data_Clean(tblMTU_minData(intMTU), dataDuration.minute, True)
                Gateway_Get_dt(tblMTU_HData(intMTU), intMTU + 1, False, 0, dataDuration.hour)
                Gateway_Get_dt(tblMTU_DData(intMTU), intMTU + 1, False, 0, dataDuration.day)
                Gateway_Get_dt(tblMTU_MData(intMTU), intMTU + 1, 0)
                ' Processes pending window messages after each channel so the window keeps
                ' repainting during the download.
                Application.DoEvents()
            End If
        Next intMTU
        For intSpyder = 0 To 31
            If SpChannelEnabled(intSpyder) Then
                Gateway_Get_dt(tblSP_minData(intSpyder), intSpyder + 1, True, 0, dataDuration.minute)
                Data_Clean(tblSP_minData(intSpyder), dataDuration.minute, True)
                Gateway_Get_dt(tblSP_HData(intSpyder), intSpyder + 1, True, 0, dataDuration.hour)
                Gateway_Get_dt(tblSP_DData(intSpyder), intSpyder + 1, True, 0, dataDuration.day)
                Gateway_Get_dt(tblSP_MData(intSpyder), intSpyder + 1, True, 0, dataDuration.month)
                Application.DoEvents()
            End If
        Next intSpyder
        ' The six-row test below looks at MTU 1's Billing Period table. When it has fewer rows,
        ' the user may append an archive with blAppend True, and Do_RestoreArchive then refuses a
        ' file whose channel setup differs from the downloaded one.
        Cursor.Current = Cursors.Default
        'If we only have a few months of minute data from the ECC, offer to load an archive of a previous History file
        If tblMTU_MData(0).Rows.Count < 6 Then
            'Inform user
            If MsgBox("The ECC's memory appears to contain less than 6 months of data. Do you wish to include data from a TEDHistoryEditor archive file?", MsgBoxStyle.YesNo, "Retrieve additional data from file") = MsgBoxResult.Yes Then
                'Load in history file data and update the relevant channels
                Do_RestoreArchive(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the six grid tables for one channel from its Hour, Day and Billing Period tables.
    ''' Each source is viewed newest first. Row i of the left grid takes the i-th newest record, and
    ''' row i of the right grid takes the record one block further back; blocks are 12 months, 7
    ''' days or 24 hours. Example: 20 billing rows fill 12 left rows with records 0 to 11 and 8
    ''' right rows with records 12 to 19. Records beyond 24 months, 14 days or 48 hours are not
    ''' shown.
    ''' </summary>
    Private Sub Load_Dataviews_dt(ByVal intChannel As Integer, Optional ByVal blSpyder As Boolean = False)
        Dim intCount As Integer
        Dim intRowCount As Integer

        Dim dataView As DataView
        Dim dataRow As DataRowView
        Dim newRow As DataRow

        'First delete old data in the dataviews
        dtMonths.Clear()
        dtMonths2.Clear()
        dtDays.Clear()
        dtDays2.Clear()
        dtHours.Clear()
        dtHours2.Clear()
        ' The grids now start clean, so any edit not yet written back is lost. This is why
        ' btnLoadHistory_Click asks the user first.
        blViewDirty = False

        For intCount = 0 To 5
            ReDim intRowChanged(intCount)(0)
        Next
        If blSpyder Then
            'Load the data into the dataGrid views, switching the row order such that pairs of months/days/hours are on the same row
            'Force default data view to correct sorting
            dataView = New DataView(tblSP_MData(intChannel), String.Empty, "TimeStamp DESC", DataViewRowState.CurrentRows)
            ' The view sorts newest first and contains only current rows. intRowCount bounds both
            ' blocks, so a short table leaves the right grid partly or wholly empty. The source
            ' Power column becomes Energy, and ID is carried along so that Dataset_Update_dt can
            ' find the source row again.
            intRowCount = dataView.Count
            For intCount = 0 To 11
                If intCount >= intRowCount Then Exit For
                dataRow = dataView.Item(intCount)
                newRow = dtMonths.NewRow
                newRow("TimeStamp") = dataRow("TimeStamp")
                newRow("Energy") = dataRow("Power")
                newRow("Cost") = dataRow("Cost")
                newRow("ID") = dataRow("ID")
                dtMonths.Rows.Add(newRow)
                If intCount + 12 < intRowCount Then
                    dataRow = dataView.Item(intCount + 12)
                    newRow = dtMonths2.NewRow
                    newRow("TimeStamp") = dataRow("TimeStamp")
                    newRow("Energy") = dataRow("Power")
                    newRow("Cost") = dataRow("Cost")
                    newRow("ID") = dataRow("ID")
                    dtMonths2.Rows.Add(newRow)
                End If
            Next
            ' The same pairing is used for days, in blocks of 7.
            dataView = New DataView(tblSP_DData(intChannel), String.Empty, "TimeStamp DESC", DataViewRowState.CurrentRows)
            intRowCount = dataView.Count
            For intCount = 0 To 6
                If intCount >= intRowCount Then Exit For
                dataRow = dataView.Item(intCount)
                newRow = dtDays.NewRow
                newRow("TimeStamp") = dataRow("TimeStamp")
                newRow("Energy") = dataRow("Power")
                newRow("Cost") = dataRow("Cost")
                newRow("ID") = dataRow("ID")
                dtDays.Rows.Add(newRow)
                If intCount + 7 < intRowCount Then
                    dataRow = dataView.Item(intCount + 7)
                    newRow = dtDays2.NewRow
                    newRow("TimeStamp") = dataRow("TimeStamp")
                    newRow("Energy") = dataRow("Power")
                    newRow("Cost") = dataRow("Cost")
                    newRow("ID") = dataRow("ID")
                    dtDays2.Rows.Add(newRow)
                End If
            Next
            ' The same pairing is used for hours, in blocks of 24.
            dataView = New DataView(tblSP_HData(intChannel), String.Empty, "TimeStamp DESC", DataViewRowState.CurrentRows)
            intRowCount = dataView.Count
            For intCount = 0 To 23
                If intCount >= intRowCount Then Exit For
                dataRow = dataView.Item(intCount)
                newRow = dtHours.NewRow
                newRow("TimeStamp") = dataRow("TimeStamp")
                newRow("Energy") = dataRow("Power")
                newRow("Cost") = dataRow("Cost")
                newRow("ID") = dataRow("ID")
                dtHours.Rows.Add(newRow)
                If intCount + 24 < intRowCount Then
                    dataRow = dataView.Item(intCount + 24)
                    newRow = dtHours2.NewRow
                    newRow("TimeStamp") = dataRow("TimeStamp")
                    newRow("Energy") = dataRow("Power")
                    newRow("Cost") = dataRow("Cost")
                    newRow("ID") = dataRow("ID")
                    dtHours2.Rows.Add(newRow)
                End If
            Next
        Else
            ' Only the MTU branch resets the Billing Period edit queue to six empty slots;
            ' MV_DoubleClick ignores Spyder channels.
            ReDim MTU_NewMData(5)
            intNewMData = 0
            'MTU channel checked
            'Load the data into the dataGrid views, switching the row order such that pairs of months/days/hours are on the same row
            'Force default data view to correct sorting
            dataView = New DataView(tblMTU_MData(intChannel), String.Empty, "TimeStamp DESC", DataViewRowState.CurrentRows)
            intRowCount = dataView.Count
            For intCount = 0 To 11
                If intCount >= intRowCount Then Exit For
                dataRow = dataView.Item(intCount)
                newRow = dtMonths.NewRow
                newRow("TimeStamp") = dataRow("TimeStamp")
                newRow("Energy") = dataRow("Power")
                newRow("Cost") = dataRow("Cost")
                newRow("ID") = dataRow("ID")
                dtMonths.Rows.Add(newRow)
                If intCount + 12 < intRowCount Then
                    dataRow = dataView.Item(intCount + 12)
                    newRow = dtMonths2.NewRow
                    newRow("TimeStamp") = dataRow("TimeStamp")
                    newRow("Energy") = dataRow("Power")
                    newRow("Cost") = dataRow("Cost")
                    newRow("ID") = dataRow("ID")
                    dtMonths2.Rows.Add(newRow)
                End If
            Next
            dataView = New DataView(tblMTU_DData(intChannel), String.Empty, "TimeStamp DESC", DataViewRowState.CurrentRows)
            intRowCount = dataView.Count
            For intCount = 0 To 6
                If intCount >= intRowCount Then Exit For
                dataRow = dataView.Item(intCount)
                newRow = dtDays.NewRow
                newRow("TimeStamp") = dataRow("TimeStamp")
                newRow("Energy") = dataRow("Power")
                newRow("Cost") = dataRow("Cost")
                newRow("ID") = dataRow("ID")
                dtDays.Rows.Add(newRow)
                If intCount + 7 < intRowCount Then
                    dataRow = dataView.Item(intCount + 7)
                    newRow = dtDays2.NewRow
                    newRow("TimeStamp") = dataRow("TimeStamp")
                    newRow("Energy") = dataRow("Power")
                    newRow("Cost") = dataRow("Cost")
                    newRow("ID") = dataRow("ID")
                    dtDays2.Rows.Add(newRow)
                End If
            Next
            dataView = New DataView(tblMTU_HData(intChannel), String.Empty, "TimeStamp DESC", DataViewRowState.CurrentRows)
            intRowCount = dataView.Count
            For intCount = 0 To 23
                If intCount >= intRowCount Then Exit For
                dataRow = dataView.Item(intCount)
                newRow = dtHours.NewRow
                newRow("TimeStamp") = dataRow("TimeStamp")
                newRow("Energy") = dataRow("Power")
                newRow("Cost") = dataRow("Cost")
                newRow("ID") = dataRow("ID")
                dtHours.Rows.Add(newRow)
                If intCount + 24 < intRowCount Then
                    dataRow = dataView.Item(intCount + 24)
                    newRow = dtHours2.NewRow
                    newRow("TimeStamp") = dataRow("TimeStamp")
                    newRow("Energy") = dataRow("Power")
                    newRow("Cost") = dataRow("Cost")
                    newRow("ID") = dataRow("ID")
                    dtHours2.Rows.Add(newRow)
                End If
            Next
        End If
        'Unbind the tables first to force values to be reset
        MonthView.DataSource = Nothing
        ' Setting each DataSource to Nothing and then rebinding makes every grid raise
        ' DataSourceChanged. Those handlers resize each grid to its row count.
        MonthView2.DataSource = Nothing
        DayView.DataSource = Nothing
        DayView2.DataSource = Nothing
        HourView.DataSource = Nothing
        HourView2.DataSource = Nothing

        MonthView.DataSource = dtMonths
        MonthView2.DataSource = dtMonths2
        DayView.DataSource = dtDays
        DayView2.DataSource = dtDays2
        HourView.DataSource = dtHours
        HourView2.DataSource = dtHours2
        ' These are recorded after the grids are bound. Update_HistoryData_dt and MV_DoubleClick
        ' use them to find the tables the grids were built from.
        intCurrChannel = intChannel
        blCurrIsSpyder = blSpyder
    End Sub

    Private Sub btnGetSystemData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetSystemData.Click
        ' Reopens the same dialogue that startup shows when no address is stored.
        FormRegistry.ShowDialog()
    End Sub

    ''' <summary>
    ''' For example, with a 23-pixel header and 22-pixel rows, 12 months give 23 + 22 * 12 = 287
    ''' pixels.
    ''' </summary>
    Private Sub MonthView_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonthView.DataSourceChanged
        'Set the height of the dataGridView such that all its current values are displayed - i.e. no scroll-bars

        MonthView.Height = MonthView.ColumnHeadersHeight + MonthView.RowTemplate.Height * dtMonths.Count
    End Sub

    ''' <summary>
    ''' The right-hand grid is hidden when its block is empty. Otherwise it is sized using
    ''' MonthView's row height, not its own.
    ''' </summary>
    Private Sub MonthView2_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonthView2.DataSourceChanged
        If dtMonths2.Count >= 1 Then
            MonthView2.Visible = True
            MonthView2.Height = MonthView2.ColumnHeadersHeight + MonthView.RowTemplate.Height * dtMonths2.Count
        Else
            MonthView2.Visible = False
        End If
    End Sub

    Private Sub DayView_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DayView.DataSourceChanged
        'Set the height of the dataGridView such that all its current values are displayed - i.e. no scroll-bars
        DayView.Height = DayView.ColumnHeadersHeight + DayView.RowTemplate.Height * dtDays.Count
    End Sub

    ''' <summary>
    ''' Same rule as MonthView2_DataSourceChanged for the older day block, using DayView's row
    ''' height.
    ''' </summary>
    Private Sub DayView2_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DayView2.DataSourceChanged
        If dtDays2.Count >= 1 Then
            DayView2.Visible = True
            DayView2.Height = DayView2.ColumnHeadersHeight + DayView.RowTemplate.Height * dtDays2.Count
        Else
            DayView2.Visible = False
        End If
    End Sub

    Private Sub HourView_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HourView.DataSourceChanged
        'Set the height of the dataGridView such that all its current values are displayed - i.e. no scroll-bars
        HourView.Height = HourView.ColumnHeadersHeight + HourView.RowTemplate.Height * dtHours.Count
    End Sub

    ''' <summary>
    ''' Same rule for the older hour block, using HourView's row height.
    ''' </summary>
    Private Sub HourView2_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HourView2.DataSourceChanged
        If dtHours2.Count >= 1 Then
            HourView2.Visible = True
            HourView2.Height = HourView2.ColumnHeadersHeight + HourView.RowTemplate.Height * dtHours2.Count
        Else
            HourView2.Visible = False
        End If
    End Sub

    Private Sub MonthView2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonthView2.Enter
        ' The selection colour is shown only while the grid has focus. The Leave handlers set it
        ' back to the window and text colours, so a grid without focus shows no visible selection.
        MonthView2.DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
        MonthView2.DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
    End Sub

    Private Sub MonthView2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonthView2.Leave
        MonthView2.DefaultCellStyle.SelectionBackColor = SystemColors.Window
        MonthView2.DefaultCellStyle.SelectionForeColor = SystemColors.ControlText
    End Sub

    Private Sub MonthView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonthView.Enter
        MonthView.DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
        MonthView.DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
    End Sub

    Private Sub MonthView_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonthView.Leave
        MonthView.DefaultCellStyle.SelectionBackColor = SystemColors.Window
        MonthView.DefaultCellStyle.SelectionForeColor = SystemColors.ControlText
    End Sub

    Private Sub DayView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DayView.Enter
        DayView.DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
        DayView.DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
    End Sub

    Private Sub DayView_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DayView.Leave
        DayView.DefaultCellStyle.SelectionBackColor = SystemColors.Window
        DayView.DefaultCellStyle.SelectionForeColor = SystemColors.ControlText
    End Sub

    Private Sub DayView2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DayView2.Enter
        DayView2.DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
        DayView2.DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
    End Sub

    Private Sub DayView2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DayView2.Leave
        DayView2.DefaultCellStyle.SelectionBackColor = SystemColors.Window
        DayView2.DefaultCellStyle.SelectionForeColor = SystemColors.ControlText
    End Sub

    Private Sub HourView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles HourView.Enter
        HourView.DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
        HourView.DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
    End Sub

    Private Sub HourView_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles HourView.Leave
        HourView.DefaultCellStyle.SelectionBackColor = SystemColors.Window
        HourView.DefaultCellStyle.SelectionForeColor = SystemColors.ControlText
    End Sub

    Private Sub HourView2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles HourView2.Enter
        HourView2.DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
        HourView2.DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
    End Sub

    Private Sub HourView2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles HourView2.Leave
        HourView2.DefaultCellStyle.SelectionBackColor = SystemColors.Window
        HourView2.DefaultCellStyle.SelectionForeColor = SystemColors.ControlText
    End Sub

    ''' <summary>
    ''' The enabled list box decides which channel kind btnLoadHistory_Click loads, and the dark red
    ''' caption marks the active kind. This handler is also called directly after a file load or
    ''' restore to return to MTU selection.
    ''' </summary>
    Private Sub btnMTUs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMTUs.Click
        btnMTUs.ForeColor = Color.DarkRed
        btnSpyders.ForeColor = SystemColors.ControlText
        lbxMTUs.Enabled = True
        lbxSpyders.Enabled = False
    End Sub

    Private Sub btnSpyders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpyders.Click
        btnMTUs.ForeColor = SystemColors.ControlText
        btnSpyders.ForeColor = Color.DarkRed
        lbxMTUs.Enabled = False
        lbxSpyders.Enabled = True
    End Sub

    ''' <summary>
    ''' Before switching channel, pending edits are either written into the current channel's tables
    ''' or left to be dropped when Load_Dataviews_dt rebuilds the grids. Queued billing dialogue
    ''' edits are flushed first. Then each grid with at least one recorded row (array length above
    ''' 1) is written back.
    ''' </summary>
    Private Sub btnLoadHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadHistory.Click
        Dim intLoop As Integer
        If blViewDirty Then
            If MsgBox("Keep changes made to data in current view?", MsgBoxStyle.YesNo, "Keep Changes") = MsgBoxResult.Yes Then
                'If required, copy any changes made to the Billing Period data into the data table itself
                If Not blCurrIsSpyder Then
                    Dataset_Update_dt(tblMTU_MData(intCurrChannel))
                End If

                For intLoop = 0 To 5
                    If intRowChanged(intLoop).Count > 1 Then
                        Update_HistoryData_dt(intLoop)
                        blHistoryChanged = True
                    End If
                Next intLoop
            Else
                'Notify user that changes have been rejected
                MsgBox("All changes will be discarded.")
            End If
        End If

        'Get MTU/Spyder type - load appropriate data to table focussed on Monthly data
        '1st entry specifies channel no
        'Pass second variable to show whether spyder is current active
        If lbxMTUs.Enabled Then
            ' SelectedValue is the channel index from the item's Value, not the list position.
            ' With MTUs 1 and 3 enabled, choosing the second entry loads channel index 2.
            Load_Dataviews_dt(lbxMTUs.SelectedValue)
        Else
            Load_Dataviews_dt(lbxSpyders.SelectedValue, True)
        End If
    End Sub

    ''' <summary>
    ''' Appends the edited row index to tracker 0, growing the array by one. Example: editing rows 3
    ''' and then 5 turns {0} into {0, 3, 5}; a row edited twice is listed twice. This also fires
    ''' when MV_DoubleClick writes the new cost into a cell.
    ''' </summary>
    Private Sub MonthView_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MonthView.CellValueChanged
        'Copy to array to count no of changes
        blViewDirty = True
        If Not intRowChanged(0) Is Nothing Then
            ReDim Preserve intRowChanged(0)(intRowChanged(0).Count)
            intRowChanged(0)(intRowChanged(0).Count - 1) = MonthView.CurrentCell.RowIndex
        End If
    End Sub

    ''' <summary>
    ''' Same as MonthView_CellValueChanged, but using tracker 1.
    ''' </summary>
    Private Sub MonthView2_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MonthView2.CellValueChanged
        'Copy to array to count no of changes
        blViewDirty = True
        If Not intRowChanged(1) Is Nothing Then
            ReDim Preserve intRowChanged(1)(intRowChanged(1).Count)
            intRowChanged(1)(intRowChanged(1).Count - 1) = MonthView2.CurrentCell.RowIndex
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, using tracker 2 for the newer day block.
    ''' </summary>
    Private Sub DayView_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DayView.CellValueChanged
        'Copy to array to count no of changes
        blViewDirty = True
        If Not intRowChanged(2) Is Nothing Then
            ReDim Preserve intRowChanged(2)(intRowChanged(2).Count)
            intRowChanged(2)(intRowChanged(2).Count - 1) = DayView.CurrentCell.RowIndex
        End If
    End Sub

    Private Sub DayView2_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DayView2.CellValueChanged
        'Copy to array to count no of changes
        blViewDirty = True
        If Not intRowChanged(3) Is Nothing Then
            ReDim Preserve intRowChanged(3)(intRowChanged(3).Count)
            intRowChanged(3)(intRowChanged(3).Count - 1) = DayView2.CurrentCell.RowIndex
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, using tracker 4 for the newer hour block.
    ''' </summary>
    Private Sub HourView_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles HourView.CellValueChanged
        'Copy to array to count no of changes
        blViewDirty = True
        If Not intRowChanged(4) Is Nothing Then
            ReDim Preserve intRowChanged(4)(intRowChanged(4).Count)
            intRowChanged(4)(intRowChanged(4).Count - 1) = HourView.CurrentCell.RowIndex
        End If
    End Sub

    Private Sub HourView2_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles HourView2.CellValueChanged
        'Copy to array to count no of changes
        blViewDirty = True
        If Not intRowChanged(5) Is Nothing Then
            ReDim Preserve intRowChanged(5)(intRowChanged(5).Count)
            intRowChanged(5)(intRowChanged(5).Count - 1) = HourView2.CurrentCell.RowIndex
        End If
    End Sub

    ''' <summary>
    ''' Writes one grid's recorded edits into the current channel's table for that period. Views 0
    ''' and 1 go to the Billing Period table, 2 and 3 to the Day table, and 4 and 5 to the Hour
    ''' table. Grid rows are matched to source rows by ID inside Dataset_Update_dt, which also
    ''' resets the tracker for intView.
    ''' </summary>
    Public Sub Update_HistoryData_dt(ByVal intView As Integer)
        Dim tblMPower As DataTable
        Dim tblDPower As DataTable
        Dim tblHPower As DataTable

        If blCurrIsSpyder Then
            tblHPower = tblSP_HData(intCurrChannel)
            tblDPower = tblSP_DData(intCurrChannel)
            tblMPower = tblSP_MData(intCurrChannel)
        Else
            tblHPower = tblMTU_HData(intCurrChannel)
            tblDPower = tblMTU_DData(intCurrChannel)
            tblMPower = tblMTU_MData(intCurrChannel)
        End If
        'Copy changed Billing Period data to table before the views are merged into it
        If intView <= 1 And Not blCurrIsSpyder Then
            Dataset_Update_dt(tblMPower)
        End If

        Select Case intView
            Case 0
                Dataset_Update_dt(dtMonths, tblMPower, intRowChanged(intView))
            Case 1
                Dataset_Update_dt(dtMonths2, tblMPower, intRowChanged(intView))
            Case 2
                Dataset_Update_dt(dtDays, tblDPower, intRowChanged(intView))
            Case 3
                Dataset_Update_dt(dtDays2, tblDPower, intRowChanged(intView))
            Case 4
                Dataset_Update_dt(dtHours, tblHPower, intRowChanged(intView))
            Case 5
                Dataset_Update_dt(dtHours2, tblHPower, intRowChanged(intView))
        End Select
    End Sub

    ''' <summary>
    ''' Copies Energy back into Power, and Cost too unless the target is an MTU Billing Period
    ''' table, for each row index listed in intRows after its placeholder. Target rows are found
    ''' with Rows.Find on the view row's ID, so the target table needs a primary key on that column.
    ''' Because intRows is ByRef, the ReDim at the end resets the caller's tracker to just its
    ''' placeholder, so the same edits are not written twice.
    ''' </summary>
    Public Sub Dataset_Update_dt(ByRef dtView As DataSet2.HistoryDataDataTable,
                                 ByRef table As DataTable, ByRef intRows() As Integer)
        Dim intRow As Integer
        Dim intLastItem As Integer
        Dim intCopyRow() As Integer
        Dim intNewCount As Integer
        Dim dtRow As DataSet2.HistoryDataRow
        Dim drMTU As System.Data.DataRow
        Dim blBillingPeriod As Boolean

        'Default values
        intNewCount = 0
        intLastItem = Integer.MaxValue

        'Check history data type and name of table
        If InStr(table.TableName, "MTU", CompareMethod.Binary) > 0 And InStr(table.TableName, "Billing", CompareMethod.Binary) > 0 Then
            blBillingPeriod = True
        End If

        ' Row indexes are never negative, so sorting puts the placeholder 0 first and copying
        ' starts at index 1. Example: {0, 5, 2} sorts to {0, 2, 5}, and rows 2 and 5 are written.
        ' With only the placeholder, intCopyRow ends up empty.
        ReDim intCopyRow(intRows.Count - 1)
        Array.Sort(intRows)
        For intRow = 1 To intRows.Count - 1
            If intRows(intRow) <> intLastItem Then
                intCopyRow(intNewCount) = intRows(intRow)
                intNewCount += 1
            End If
        Next
        ReDim Preserve intCopyRow(intNewCount - 1)

        intNewCount = 0
        For intRow = 0 To intCopyRow.Count - 1
            dtRow = dtView.Rows(intCopyRow(intRow))
            drMTU = table.Rows.Find(dtRow.ID)
            drMTU("Power") = dtRow.Energy
            If Not blBillingPeriod Then
                drMTU("Cost") = dtRow.Cost
            End If
        Next intRow
        ' AcceptChanges marks the written rows as unchanged, so the table's row states no longer
        ' show these edits.
        table.AcceptChanges()
        ReDim intRows(0)
        blHistoryChanged = True
    End Sub
    ''' <summary>
    ''' Applies queued MonthEdit results to an MTU Billing Period table. Entries are applied in
    ''' queue order, so when two entries share a timestamp the later dialogue result ends up in the
    ''' table.
    ''' </summary>
    Public Sub Dataset_Update_dt(ByVal table As DataSet2.MTUBPeriodDataDataTable)
        Dim drMTU() As DataSet2.MTUBPeriodDataRow
        ' Trims the queue to its used entries so For Each skips the spare slots. Example: six
        ' slots holding two edits become two. With nothing queued the array becomes empty, and
        ' only the reset and flag below take effect.
        ReDim Preserve MTU_NewMData(intNewMData - 1)
        For Each MTUData As NewMonthHistory In MTU_NewMData
            ' Matches by timestamp rather than ID. Each queued entry must match exactly one row,
            ' or an exception stops the update. A #date# filter is read in the invariant culture.
            drMTU = table.Select("TimeStamp = #" & MTUData.dtTime.ToString(Globalization.CultureInfo.InvariantCulture) & "#")
            If drMTU.Count <> 1 Then Throw New ApplicationException("Unable to match timestamp on changed values with that on original data")
            drMTU(0).Cost = MTUData.sngCost
            drMTU(0).FixedCharge = MTUData.decFixedCharge
            drMTU(0).MinCharge = MTUData.decMinCharge
            drMTU(0).DemandCharge = MTUData.decDemandCharge
            drMTU(0).DemandChargePPA = MTUData.sngDemandChargePPA
            drMTU(0).DemandChargeTime = MTUData.dtDemandChargeTime
            drMTU(0).DemandChargeTOU = MTUData.bytDemandChargeTOU
        Next MTUData
        table.AcceptChanges()

        ' Back to six spare slots, so the next MV_DoubleClick writes at index 0.
        ReDim MTU_NewMData(5)
        intNewMData = 0
        blHistoryChanged = True
    End Sub

    ''' <summary>
    ''' Arrow navigation happens here on key release. The KeyDown handlers mark arrow keys as
    ''' handled so the grid does not also move the selection, and each press moves one cell. Left
    ''' moves only from column 2 to column 1, and Right moves up to column 2, so the timestamp
    ''' column is never reached by arrow keys. After Down, Left or Right, the grid is scrolled back
    ''' to its top row.
    ''' </summary>
    Private Sub View_Keyup(ByRef dv As MyDataGridView, ByRef sender As Object, ByRef e As KeyEventArgs)
        Dim blInvalidkey As Boolean
        Dim intColumn As Integer
        Dim intRow As Integer
        blInvalidkey = False
        intColumn = dv.CurrentCell.ColumnIndex
        intRow = dv.CurrentCell.RowIndex
        SuspendDrawing(dv)
        Select Case e.KeyCode
            Case Keys.Down
                'See if we can go down a row. If so change the current cell selection, otherwise do nothing
                If intRow < dv.RowCount - 1 Then
                    dv.CurrentCell = dv.Item(intColumn, intRow + 1)
                    dv.FirstDisplayedScrollingRowIndex = 0
                End If
            Case Keys.Up
                'See if we can go up a row. 
                If intRow > 0 Then
                    dv.CurrentCell = dv.Item(intColumn, intRow - 1)
                End If
            Case Keys.Left
                If intColumn = 2 Then
                    'Move from cost to energy column
                    dv.CurrentCell = dv.Item(1, intRow)
                    dv.FirstDisplayedScrollingRowIndex = 0
                End If
            Case Keys.Right
                If intColumn < 2 Then
                    dv.CurrentCell = dv.Item(intColumn + 1, intRow)
                    dv.FirstDisplayedScrollingRowIndex = 0
                End If
            Case Else
                blInvalidkey = True
        End Select

        If Not blInvalidkey Then
            ' Only the four arrow keys are suppressed; any other key is left to the grid.
            e.SuppressKeyPress = True
        End If
        ResumeDrawing(dv)
    End Sub

    Private Sub MonthView_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MonthView.KeyUp
        View_Keyup(MonthView, sender, e)
    End Sub

    Private Sub MonthView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MonthView.KeyDown
        ' Marking arrow keys as handled on KeyDown leaves the movement to View_Keyup. All other
        ' keys reach the grid normally.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then e.Handled = True
    End Sub

    Private Sub MonthView2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MonthView2.KeyUp
        View_Keyup(MonthView2, sender, e)
    End Sub

    Private Sub MonthView2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MonthView2.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then e.Handled = True
    End Sub

    Private Sub DayView_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DayView.KeyUp
        View_Keyup(DayView, sender, e)
    End Sub

    Private Sub DayView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DayView.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then e.Handled = True
    End Sub

    Private Sub DayView2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DayView2.KeyUp
        View_Keyup(DayView2, sender, e)
    End Sub

    Private Sub DayView2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DayView2.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then e.Handled = True
    End Sub

    Private Sub HourView_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles HourView.KeyUp
        View_Keyup(HourView, sender, e)
    End Sub

    Private Sub HourView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles HourView.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then e.Handled = True
    End Sub

    Private Sub HourView2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles HourView2.KeyUp
        View_Keyup(HourView2, sender, e)
    End Sub

    Private Sub HourView2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles HourView2.KeyDown
        'Suppress keydown to prevent cell entry; treat keyup as the only interrupt
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Writes each enabled channel's Hour, Day and Billing Period tables to an .arc file in the
    ''' layout Do_RestoreArchive reads: a header line, one line of four MTU entries, one line of 32
    ''' Spyder entries, tagged sections and an [END] line. Pending grid edits are written into the
    ''' tables first. If there are no edits, no table changes and no automatic review, the user must
    ''' confirm saving unchanged data.
    ''' </summary>
    Private Sub btnArchiveSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArchiveSave.Click
        Dim dlgCommonDialog As New SaveFileDialog
        Dim strFileName As String
        Dim intRow As Integer
        Dim intChan As Integer
        Dim strOutputBuffer As String

        'Check if dataset has been updated
        If blViewDirty Then
            'Check to see if any month, day or hour views have been changed and update database as necessary
            For intRow = 0 To 5
                ' A length above 1 means the grid has at least one recorded row after the
                ' placeholder.
                If intRowChanged(intRow).Count > 1 Then
                    Update_HistoryData_dt(intRow)
                    blViewDirty = False
                End If
            Next intRow
        Else
            If Not blHistoryChanged And Not AutoReviewDone Then
                If MsgBox("You have not made any changes to these data. Are you sure that you want to save them to an Archive file?", MsgBoxStyle.YesNo, "Data Unchanged") <> MsgBoxResult.Yes Then Exit Sub
            End If
        End If
        dlgCommonDialog.Filter = "Archive File|*.arc"
        dlgCommonDialog.Title = "Archive File Name"
        dlgCommonDialog.AddExtension = True
        dlgCommonDialog.InitialDirectory = FileIO.SpecialDirectories.MyDocuments
        dlgCommonDialog.OverwritePrompt = True

        dlgCommonDialog.ShowDialog()
        ' A cancelled dialogue leaves FileName empty, and Visual Basic compares an empty string as
        ' equal to Nothing, so nothing is written in that case.
        If dlgCommonDialog.FileName <> Nothing Then
            'Save data to chosen file
            strFileName = dlgCommonDialog.FileName
            Using sw As New IO.StreamWriter(strFileName)
                'Start reporting data
                sw.WriteLine("[TEDHistoryEditor Archive File]")

                'Store Channel Name data
                strOutputBuffer = Nothing
                ' The buffer starts as Nothing, which concatenates as an empty string. Each entry
                ' ends in a semicolon and a space, giving for example MTU1: Main; MTU2: DISABLED;
                ' MTU3: Sub; MTU4: Shed; on one line.
                For intChan = 0 To 3
                    strOutputBuffer += "MTU" & intChan + 1 & ": "
                    If Not MTUEnabled(intChan) Then
                        strOutputBuffer += "DISABLED; "
                    Else
                        strOutputBuffer += MTUNames(intChan) & "; "
                    End If
                Next intChan
                sw.WriteLine(strOutputBuffer)
                strOutputBuffer = Nothing
                For intChan = 0 To 31
                    strOutputBuffer += "SP" & intChan + 1 & ": "
                    If Not SpChannelEnabled(intChan) Then
                        strOutputBuffer += "DISABLED; "
                    Else
                        strOutputBuffer += SpChannelNames(intChan) & "; "
                    End If
                Next intChan
                sw.WriteLine(strOutputBuffer)

                ' Sections are written MTU first, as [MHn], [MDn] and [MMn] with the 1-based
                ' channel number, and then [SHn], [SDn] and [SMn]. The restore expects the second
                ' character of the first section tag to be M.
                For intChan = 0 To 3
                    If MTUEnabled(intChan) Then
                        ArchiveFile.Write_Archive_dt(sw, tblMTU_HData(intChan), "[MH" & intChan + 1 & "]")
                        ArchiveFile.Write_Archive_dt(sw, tblMTU_DData(intChan), "[MD" & intChan + 1 & "]")
                        ArchiveFile.Write_Archive_dt(sw, tblMTU_MData(intChan), "[MM" & intChan + 1 & "]")
                    End If
                Next intChan
                For intChan = 0 To 31
                    If SpChannelEnabled(intChan) Then
                        ArchiveFile.Write_Archive_dt(sw, tblSP_HData(intChan), "[SH" & intChan + 1 & "]")
                        ArchiveFile.Write_Archive_dt(sw, tblSP_DData(intChan), "[SD" & intChan + 1 & "]")
                        ArchiveFile.Write_Archive_dt(sw, tblSP_MData(intChan), "[SM" & intChan + 1 & "]")
                    End If
                Next intChan
                sw.WriteLine("[END]")
            End Using
            ' A completed archive save counts as saving, so a later file load will not warn about
            ' unsaved changes.
            blHistoryChanged = False
            AutoReviewDone = False
        End If
    End Sub

    Private Sub btnArchiveRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArchiveRestore.Click
        Do_RestoreArchive()
    End Sub

    ''' <summary>
    ''' Reads an archive written by btnArchiveSave_Click. Without blAppend, the file's channel setup
    ''' replaces the loaded one and the list boxes are rebuilt. With blAppend, as called from
    ''' Load_Gateway_Data, a file whose enabled channels differ from the loaded setup is refused
    ''' before any section data are read. blAppend is also passed on to ArchiveFile.ReadArchive_dt.
    ''' Returns True only after the END tag or the end of the data; a failed header or count check
    ''' shows a message and returns False.
    ''' </summary>
    Private Function Do_RestoreArchive(Optional ByVal blAppend As Boolean = False) As Boolean
        'Restores the data values from a file
        Dim dlgCommonDialog As New OpenFileDialog
        Dim StripArchive() As Char = {"["c, "]"c} 'Must use dummy creator rather than single term, due to restriction on multiple close brackets 
        Dim strFileName As String
        Dim strTest As String
        Dim strSplitLine() As String
        Dim strValues() As String
        Dim intCount As Integer
        Dim ArchiveType As String
        Dim strInputBuffer As String
        ' During startup both flags are False, so the archive path in Load_Data reaches the file
        ' dialogue without this question.
        If (blViewDirty Or blHistoryChanged) Then
            If Not MsgBox("You (or the Application) have made changes to the currently loaded data and have not saved them. These changes will be lost if you load a different file without saving these data first. Are you sure?", MsgBoxStyle.YesNo, "Unsaved Data") = MsgBoxResult.Yes Then Return False
        End If

        dlgCommonDialog.Filter = "Archive File|*.arc"
        dlgCommonDialog.Title = "Archive File Name"
        dlgCommonDialog.AddExtension = True
        dlgCommonDialog.InitialDirectory = FileIO.SpecialDirectories.MyDocuments
        dlgCommonDialog.ShowDialog()
        If dlgCommonDialog.FileName <> Nothing Then
            strFileName = dlgCommonDialog.FileName
            Using sr As New IO.StreamReader(strFileName)
                strInputBuffer = sr.ReadLine()
                If strInputBuffer <> "[TEDHistoryEditor Archive File]" Then
                    MsgBox("This does not appear to be a valid TEDHistoryEditor Archive File (header not found). Please check the file you specified before trying again", MsgBoxStyle.Exclamation, "Invalid Archive File")
                    Return False
                End If

                'First decode for enabled MTUs
                strInputBuffer = sr.ReadLine()
                ' Example: MTU1: Main; MTU2: DISABLED; MTU3: Sub; MTU4: Shed; splits into five
                ' pieces, the last being the trailing space. So 5 pieces means four entries. Only
                ' the first piece's prefix is checked.
                strSplitLine = strInputBuffer.Split(";"c)
                'Check consistency of archive file entries with data taken from History backup file in Gateway
                If Mid(strSplitLine(0), 1, 3) <> "MTU" Then
                    MsgBox("This does not appear to be a valid TEDHistoryEditor Archive File (invalid format). Please check the file you specified before trying again", MsgBoxStyle.Exclamation, "Invalid Archive File")
                    Return False
                End If

                If strSplitLine.Count <> 5 Then
                    MsgBox("This does not appear to be a valid TEDHistoryEditor Archive File (incorrect MTU channel count). Please check the file you specified before trying again", MsgBoxStyle.Exclamation, "Invalid Archive File")
                    Return False
                End If
                For intCount = 0 To 3
                    ' strValues(1) is the text after the first colon, trimmed. DISABLED clears the
                    ' channel and its name; any other text enables the channel under that name.
                    ' Without blAppend, the shared flags are overwritten here, before any section
                    ' data are read.
                    strValues = strSplitLine(intCount).Split(":"c)
                    If strValues(1).Trim = "DISABLED" Then
                        If blAppend And MTUEnabled(intCount) Then GoTo Archive_Data_Inconsistent
                        MTUEnabled(intCount) = False
                        MTUNames(intCount) = Nothing
                    Else
                        If blAppend And Not MTUEnabled(intCount) Then GoTo Archive_Data_Inconsistent
                        MTUEnabled(intCount) = True
                        MTUNames(intCount) = strValues(1).Trim
                    End If
                Next intCount

                'Now decode for enabled Spyder channel names
                strInputBuffer = sr.ReadLine()
                strSplitLine = strInputBuffer.Split(";"c)
                'Check consistency of archive file entries with data taken from History backup file in Gateway
                If Mid(strSplitLine(0), 1, 2) <> "SP" Then
                    MsgBox("This does not appear to be a valid TEDHistoryEditor Archive File (invalid format). Please check the file you specified before trying again", MsgBoxStyle.Exclamation, "Invalid Archive File")
                    Return False
                End If
                ' 32 entries plus the trailing piece after the last semicolon give 33.
                If strSplitLine.Count <> 33 Then
                    MsgBox("This does not appear to be a valid TEDHistoryEditor Archive File (incorrect Spyder channel count). Please check the file you specified before trying again", MsgBoxStyle.Exclamation, "Invalid Archive File")
                    Return False
                End If
                For intCount = 0 To 31
                    strValues = strSplitLine(intCount).Split(":"c)
                    If strValues(1).Trim = "DISABLED" Then
                        If blAppend And SpChannelEnabled(intCount) Then GoTo Archive_Data_Inconsistent
                        SpChannelEnabled(intCount) = False
                        SpChannelNames(intCount) = Nothing
                    Else
                        If blAppend And Not SpChannelEnabled(intCount) Then GoTo Archive_Data_Inconsistent
                        SpChannelEnabled(intCount) = True
                        SpChannelNames(intCount) = strValues(1).Trim
                    End If
                Next intCount

                strTest = sr.ReadLine()
                ' The first section tag, for example [MH1], must have M as its second character.
                ' By this point the channel flags and names may already have been replaced, which
                ' is what the message about refreshing System Data refers to.
                If Mid(strTest, 2, 1) <> "M" Then
                    MsgBox("This does not appear to be a valid TEDHistoryEditor Archive File (invalid format). Please check the file you specified before trying again.Changes may have been made to the Application's stored System Data information - you should 'Refresh System Data' before proceeding.", MsgBoxStyle.Exclamation, "Invalid Archive File")
                    Return False
                End If
                ' Each pass handles one tag. Example: [SM12] trims to SM12, giving type SM and
                ' channel index 11. The loop stops at END, or when strTest is Nothing after a
                ' read. strTest is changed here only by the trim, so moving on to the next tag is
                ' left to ArchiveFile.ReadArchive_dt, which receives it.
                Do
                    'Now read in remaining History data
                    strTest = strTest.Trim(StripArchive)
                    If strTest = "END" Then Exit Do
                    ' Int32.Parse throws if no number follows the two letters, and an unknown type
                    ' throws below. Neither exception is caught in this method.
                    intCount = Int32.Parse(Mid(strTest, 3)) - 1
                    ArchiveType = Mid(strTest, 1, 2)
                    Select Case ArchiveType
                        Case "MH"
                            ArchiveFile.ReadArchive_dt(sr, tblMTU_HData(intCount), strTest, blAppend)
                        Case "MD"
                            ArchiveFile.ReadArchive_dt(sr, tblMTU_DData(intCount), strTest, blAppend)
                        Case "MM"
                            ArchiveFile.ReadArchive_dt(sr, tblMTU_MData(intCount), strTest, blAppend)
                        Case "SH"
                            ArchiveFile.ReadArchive_dt(sr, tblSP_HData(intCount), strTest, blAppend)
                        Case "SD"
                            ArchiveFile.ReadArchive_dt(sr, tblSP_DData(intCount), strTest, blAppend)
                        Case "SM"
                            ArchiveFile.ReadArchive_dt(sr, tblSP_MData(intCount), strTest, blAppend)
                        Case Else
                            Throw New ApplicationException("Invalid Data ID in file")
                    End Select
                    If strTest = Nothing Then Exit Do
                Loop
                ' A restore without blAppend has replaced the channel setup, so the counts and the
                ' channel lists follow it.
                If Not blAppend Then
                    ' Load_Listboxes sizes its arrays from these two counts, so the counts must be
                    ' set first.
                    MTUCount = MTUEnabled.Take(4).Count(Function(blOn) blOn)
                    SpyderCount = SpChannelEnabled.Take(32).Count(Function(blOn) blOn)
                    Load_Listboxes()
                End If
                ' Shows MTU index 0 whether appending or replacing. This also clears the edit
                ' trackers and the billing queue.
                Call Load_Dataviews_dt(0)
                'Ensure Mtu 1 is selected in listboxes
                If lbxMTUs.Items.Count > 0 Then
                    ' Calling the click handler directly enables the MTU list and disables the
                    ' Spyder list, as after a backup-file load.
                    btnMTUs_Click(0, New System.EventArgs())
                    lbxMTUs.SelectedIndex = 0
                    If lbxSpyders.Items.Count > 0 Then lbxSpyders.SelectedIndex = 0
                End If
                MsgBox("Archive data read in successfully", , "Data Read")
            End Using
        Else
            'File not read successfully, so exit
            Return False
        End If
        ' Success returns here. The label below is reached only by GoTo from the channel checks,
        ' which leaves the Using block and so closes the reader.
        Return True
Archive_Data_Inconsistent:
        MsgBox("The MTU and/or Spyder Channel configuration in the specified Archive file is not consistent with that previously read from the ECC. No data have been read from the history file.", MsgBoxStyle.Exclamation, "Inconsistent Archive file data")
        Return False
    End Function

    ''' <summary>
    ''' Writes pending grid edits into the tables and then saves through Save_File_Data. If there
    ''' are no edits, no table changes and no automatic review, the user first confirms saving
    ''' unchanged data.
    ''' </summary>
    Private Sub btnHxFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHxFileSave.Click
        Dim intRow As Integer
        If blViewDirty Then
            'If any views have been altered then update the associated dataTables before saving
            For intRow = 0 To 5
                If intRowChanged(intRow).Count > 1 Then
                    Update_HistoryData_dt(intRow)
                    blViewDirty = False
                End If
            Next intRow
        Else
            'Check whether user wants to re-save loaded data if no change made
            If Not blHistoryChanged And Not AutoReviewDone Then
                If MsgBox("You have not made any changes to these data. Are you sure that you want to save them to a History Backup file?", MsgBoxStyle.YesNo, "Data Unchanged") <> MsgBoxResult.Yes Then Exit Sub
            End If
        End If
        Call Save_File_Data()
        blHistoryChanged = False
        'Reset AutoReviewDone flag such that user will be prompted on subsequent History data load from file (unless done through data Archiving
        AutoReviewDone = False
    End Sub

    Private Sub btnHxFileRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHxFileRead.Click
        ' AutoReviewDone is treated as unsaved changes here, as the message says, alongside grid
        ' and table changes.
        If blViewDirty Or blHistoryChanged Or AutoReviewDone Then
            If Not MsgBox("You (or the Application's data checking code) have made changes to the currently loaded data, and you have not saved them. These changes will be lost if you load a different file without saving these data first. Are you sure?", MsgBoxStyle.YesNo, "Unsaved Data") = MsgBoxResult.Yes Then Exit Sub
        End If
        ' Unlike at startup, the timestamp check is offered after every reload from a backup file.
        ' The grids then show MTU index 0 again.
        Call Load_File_Data()
        blViewDirty = False
        blHistoryChanged = False
        'Ensure that AutoReview flag in DataSet2 is cleared
        AutoReviewDone = False
        'Do the data checking
        Call Do_DataCheck()
        'Now reload the dataviews with data
        'Load only MTU #1
        Call Load_Dataviews_dt(0)

        'Ensure Mtu 1 is selected in listboxes

        If lbxMTUs.Items.Count > 0 Then
            btnMTUs_Click(0, New System.EventArgs())
            lbxMTUs.SelectedIndex = 0
            If lbxSpyders.Items.Count > 0 Then lbxSpyders.SelectedIndex = 0
        End If


    End Sub

    Private Sub MonthView_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles MonthView.CellFormatting
        ' Only column 0, the timestamp, is converted. e.Value is an Object, so ToLocalTime is a
        ' late-bound call on the stored DateTime. Only the displayed value is replaced; the value
        ' in the table stays as stored.
        If e.ColumnIndex <> 0 Then Exit Sub
        'Now convert timestamp from UTC to local time before display - before the value gets put into the grid
        e.Value = e.Value.tolocaltime
    End Sub

    Private Sub HourView_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles HourView.CellFormatting
        If e.ColumnIndex <> 0 Then Exit Sub
        'Now convert timestamp from UTC to local time before display - before the value gets put into the grid
        e.Value = e.Value.tolocaltime
    End Sub

    Private Sub HourView2_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles HourView2.CellFormatting
        If e.ColumnIndex <> 0 Then Exit Sub
        'Now convert timestamp from UTC to local time before display - before the value gets put into the grid
        e.Value = e.Value.tolocaltime
    End Sub

    Private Sub MonthView2_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles MonthView2.CellFormatting
        If e.ColumnIndex <> 0 Then Exit Sub
        'Now convert timestamp from UTC to local time before display - before the value gets put into the grid
        e.Value = e.Value.tolocaltime
    End Sub

    Private Sub MonthView_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MonthView.CellDoubleClick
        'Process cell value data
        MV_DoubleClick(e, MonthView)
    End Sub

    ''' <summary>
    ''' Opens the MonthEdit dialogue for a Cost cell (column 2) in an MTU Billing Period grid.
    ''' Header double-clicks have RowIndex -1 and are ignored. The row is found by its timestamp. If
    ''' the queue already holds an edit for that timestamp the dialogue shows it; otherwise it is
    ''' filled from the table row by column name, so every tblEdit column must exist in the Billing
    ''' Period table. On OK, the result is appended to the queue and written into the cell.
    ''' </summary>
    Private Sub MV_DoubleClick(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs, ByVal view As DataGridView)
        Dim MonthlyBill As New MonthEdit
        Dim drMTU() As DataSet2.MTUBPeriodDataRow
        Dim drNewMTU As DataSet2.MTUBPeriodDataRow
        Dim dtStartPeriod As DateTime
        Dim intChangeRow As Integer
        Dim blEditFound As Boolean
        If blCurrIsSpyder Then Exit Sub
        'See if we need to do anything
        If e.ColumnIndex = 2 And e.RowIndex >= 0 Then
            'If column is cost, check if in editing mode, and whether or not we have already changed value - avoids maintaining 2 arrays
            'Get the current cell value in a form we can process
            dtStartPeriod = view.Rows(e.RowIndex).Cells(0).Value
            'fetch the current Billing Period table row to be updated by user
            drMTU = tblMTU_MData(intCurrChannel).Select("TimeStamp = #" & dtStartPeriod.ToString(Globalization.CultureInfo.InvariantCulture) & "#")
            'Create and populate a row in the dialogue box dataTable
            drNewMTU = MonthlyBill.tblEdit.NewMTUBPeriodDataRow
            ' The used part of the queue is scanned to the end, so if several queued edits share a
            ' timestamp, the last one is shown.
            For intChangeRow = 0 To intNewMData - 1
                If MTU_NewMData(intChangeRow).dtTime = dtStartPeriod Then
                    drNewMTU.TimeStamp = dtStartPeriod
                    drNewMTU.Power = MTU_NewMData(intChangeRow).sngPower
                    drNewMTU.Cost = MTU_NewMData(intChangeRow).sngCost
                    drNewMTU.FixedCharge = MTU_NewMData(intChangeRow).decFixedCharge                    'New to v20
                    drNewMTU.MinCharge = MTU_NewMData(intChangeRow).decMinCharge                        'New to v20
                    drNewMTU.DemandCharge = MTU_NewMData(intChangeRow).decDemandCharge                  'New to v20
                    drNewMTU.DemandChargePPA = MTU_NewMData(intChangeRow).sngDemandChargePPA            'New to v20
                    drNewMTU.DemandChargeTime = MTU_NewMData(intChangeRow).dtDemandChargeTime           'New to v20
                    drNewMTU.DemandChargeTOU = MTU_NewMData(intChangeRow).bytDemandChargeTOU            'New to v20
                    blEditFound = True
                End If
            Next intChangeRow
            If Not blEditFound Then
                'Must do it the long way
                For Each column As DataColumn In MonthlyBill.tblEdit.Columns
                    drNewMTU.Item(column.ColumnName) = drMTU(0).Item(column.ColumnName)
                Next
            End If
            MonthlyBill.tblEdit.Rows.Add(drNewMTU)
            MonthlyBill.tblEdit.AcceptChanges()
            'Now show the dialogue, allowing cost to be changed
            MonthlyBill.ShowDialog()
            If MonthlyBill.DialogResult = DialogResult.OK Then
                drNewMTU = MonthlyBill.tblEdit.Rows(0)
                'Copy the new data back
                MTU_NewMData(intNewMData).dtTime = drNewMTU.TimeStamp                                           'New to v20
                MTU_NewMData(intNewMData).sngPower = drNewMTU.Power
                MTU_NewMData(intNewMData).sngCost = CSng(drNewMTU.Cost)
                MTU_NewMData(intNewMData).decFixedCharge = drNewMTU.FixedCharge                                 'New to v20
                MTU_NewMData(intNewMData).decMinCharge = drNewMTU.MinCharge                                     'New to v20
                MTU_NewMData(intNewMData).decDemandCharge = drNewMTU.DemandCharge                               'New to v20
                MTU_NewMData(intNewMData).sngDemandChargePPA = drNewMTU.DemandChargePPA                         'New to v20
                MTU_NewMData(intNewMData).dtDemandChargeTime = drNewMTU.DemandChargeTime                        'New to v20
                MTU_NewMData(intNewMData).bytDemandChargeTOU = drNewMTU.DemandChargeTOU                         'New to v20
                ' intNewMData now points at the next free slot. When it reaches the array length,
                ' six more slots are added. Example: the sixth edit makes intNewMData 6 with six
                ' slots, so the array grows to upper bound 11, which is twelve slots.
                intNewMData += 1
                If intNewMData >= MTU_NewMData.Count Then
                    'Need to extend array
                    ReDim Preserve MTU_NewMData(MTU_NewMData.Count + 5)
                End If
                blViewDirty = True
                ' CellEnter made this cell read-only, but setting Value from code still works. The
                ' change raises CellValueChanged and marks the row. For Billing Period tables,
                ' Dataset_Update_dt takes Cost from the queue rather than from this cell.
                view.CurrentCell.Value = drNewMTU.Cost
            End If
            MonthlyBill.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Making the Cost cell read-only on MTU channels means the cost can only be changed through
    ''' the MonthEdit dialogue; CellLeave removes the read-only setting. Spyder billing costs remain
    ''' editable directly in the grid.
    ''' </summary>
    Private Sub MonthView_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MonthView.CellEnter
        'Fires when we select a cell
        'Set flag if we need to make changes after cell double-click
        If e.ColumnIndex <> 2 Then Exit Sub
        If blCurrIsSpyder Then Exit Sub
        MonthView.CurrentCell.ReadOnly = True
    End Sub

    Private Sub MonthView_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MonthView.CellLeave
        If e.ColumnIndex <> 2 Then Exit Sub
        If blCurrIsSpyder Then Exit Sub
        MonthView.CurrentCell.ReadOnly = False
    End Sub

    Private Sub MonthView2_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MonthView2.CellDoubleClick
        'Process cell value data
        MV_DoubleClick(e, MonthView2)
    End Sub

    ''' <summary>
    ''' Same read-only rule for the right-hand billing grid.
    ''' </summary>
    Private Sub MonthView2_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MonthView2.CellEnter
        'Fires when we select a cell
        'Set flag if we need to make changes after cell double-click
        If e.ColumnIndex <> 2 Then Exit Sub
        If blCurrIsSpyder Then Exit Sub
        MonthView2.CurrentCell.ReadOnly = True
    End Sub

    Private Sub MonthView2_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MonthView2.CellLeave
        'Fires when we leave a cell
        If e.ColumnIndex <> 2 Then Exit Sub
        If blCurrIsSpyder Then Exit Sub
        MonthView2.CurrentCell.ReadOnly = False
    End Sub

    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'This event fires after Form_Load
        'Check if user had objected to loading history data and closes the Application
        If blCloseMe Then Me.Close()
    End Sub

End Class
