Imports System.Reflection

''' <summary>
''' The data check (Utilities.Data_Clean) with saved defaults, so that it asks nothing, and the
''' write-back of grid and billing dialog edits (Form1.Dataset_Update_dt).
''' </summary>
Public Class DataCheckAndEditTests

    ''' <summary>
    ''' A fixed UTC start makes every timestamp independent of when the tests run.
    ''' </summary>
    Private Shared ReadOnly dtStart As Date = New DateTime(2026, 3, 10, 10, 0, 0, DateTimeKind.Utc)

    ''' <summary>
    ''' Rows at 0 (2 kWh), 1 (3 kWh, then again 5 kWh) and 4 (8 kWh) intervals from dtStart: a
    ''' duplicated timestamp followed by a gap of two records.
    ''' </summary>
    Private Shared Function Table(Of T As {DataTable, New})(ByVal strInterval As String, Optional ByVal strName As String = "MTU 1 (Main) data") As T
        Dim tblNew As New T
        tblNew.TableName = strName
        For Each varRow In {(0, 2.0F), (1, 3.0F), (1, 5.0F), (4, 8.0F)}
            Dim drNew As DataRow = tblNew.NewRow()
            ' VB DateAdd takes "h" as hours, "d" as days, "m" as months and "n" as minutes. With
            ' "h" the rows fall at 10:00, 11:00, 11:00 and 14:00, leaving 12:00 and 13:00 missing.
            drNew("TimeStamp") = DateAdd(strInterval, varRow.Item1, dtStart)
            drNew("Power") = varRow.Item2
            ' Cost is a tenth of Power: 0.2, 0.3, 0.5 and 0.8.
            drNew("Cost") = CDec(varRow.Item2) / 10
            tblNew.Rows.Add(drNew)
        Next
        Return tblNew
    End Function

    ''' <summary>
    ''' Gives each billing period charges and a demand time in the afternoon (15:00 UTC).
    ''' </summary>
    Private Shared Function WithCharges(ByVal tbl As DataSet2.MTUBPeriodDataDataTable) As DataSet2.MTUBPeriodDataDataTable
        For Each dr As DataRow In tbl.Rows
            dr("MinCharge") = 10D : dr("FixedCharge") = 9.25D : dr("DemandCharge") = 1D : dr("DemandChargePPA") = 2.0F
            ' The demand time is five hours after the period's 10:00 UTC timestamp.
            dr("DemandChargeTime") = dr("TimeStamp").AddHours(5) : dr("DemandChargeTOU") = 1
        Next
        Return tbl
    End Function

    ''' <summary>
    ''' Runs a step under a day-first date format, as on a machine set to British English.
    ''' </summary>
    Private Shared Sub DayFirst(ByVal actStep As Action)
        Dim ciWas As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            actStep()
        Finally
            ' The culture is restored in Finally so that a failed step cannot leave en-GB set for
            ' later tests.
            Threading.Thread.CurrentThread.CurrentCulture = ciWas
        End Try
    End Sub

    Private Shared Function Powers(ByVal tbl As DataTable) As Single()
        ' Rows sharing a timestamp are ordered by ID, so the expected arrays have a fixed order
        ' for duplicates.
        Return New DataView(tbl, "", "TimeStamp, ID", DataViewRowState.CurrentRows).Cast(Of DataRowView).Select(Function(drv) CSng(drv("Power"))).ToArray()
    End Function

    Private Shared Sub Clean(ByVal tbl As DataTable, ByVal dura As dataDuration, ByVal enDup As DupDeleteSetting, ByVal enGap As GapFillSetting)
        ' With the defaults marked as set, Data_Clean applies them instead of asking the user. The
        ' settings are shared globals, so each test sets its own.
        CheckDefaultsSet = True
        DupDeleteDefault = enDup
        GapFillDefault = enGap
        DayFirst(Sub() Assert.True(Utilities.Data_Clean(tbl, dura)))
    End Sub

    <Theory>
    <InlineData(Globals.DupDeleteSetting.LaterValues, New Single() {2, 3, 3, 3, 8})>
    <InlineData(Globals.DupDeleteSetting.EarlyValues, New Single() {2, 5, 5, 5, 8})>
    <InlineData(Globals.DupDeleteSetting.None, New Single() {2, 3, 5, 5, 5, 8})>
    Public Sub DuplicatesKeepTheChosenRowWhoseValuesFillTheGap(ByVal intDup As Integer, ByVal sngExpected() As Single)
        ' Hourly trace: keeping 3 and filling 12:00 and 13:00 with it gives 2,3,3,3,8. Keeping 5
        ' gives 2,5,5,5,8. Keeping both gives 2,3,5,5,5,8, where the fillers copy 5, the later of
        ' the pair in ID order.
        Dim tbl = Table(Of DataSet2.DefaultDataDataTable)("h")
        Clean(tbl, dataDuration.hour, intDup, GapFillSetting.PreviousValue)
        Assert.Equal(sngExpected, Powers(tbl))
    End Sub

    <Theory>
    <InlineData(Globals.GapFillSetting.NextValue, 8.0F, 0.8)>
    <InlineData(Globals.GapFillSetting.AvgValue, 5.5F, 0.55)>
    <InlineData(Globals.GapFillSetting.Zero, 0.0F, 0.0)>
    <InlineData(Globals.GapFillSetting.Specify, 0.0F, 0.0)>
    Public Sub GapsAreFilledByTheChosenRule(ByVal intGap As Integer, ByVal sngPower As Single, ByVal dblCost As Double)
        Dim tbl = Table(Of DataSet2.DefaultDataDataTable)("h")
        Clean(tbl, dataDuration.hour, DupDeleteSetting.LaterValues, intGap)
        ' Timestamps strictly between 11:00 and 14:00 select only the two fillers. DataTable
        ' expressions take date literals month first, whatever the culture.
        Dim drFillers() As DataRow = tbl.Select("TimeStamp > #" & dtStart.AddHours(1).ToString("MM/dd/yyyy HH:mm:ss") & "# AND TimeStamp < #" & dtStart.AddHours(4).ToString("MM/dd/yyyy HH:mm:ss") & "#")
        Assert.Equal(2, drFillers.Length)
        ' LaterValues keeps 3, so NextValue copies 8, and AvgValue gives (3 + 8) / 2 = 5.5 with
        ' cost 0.55. Zero and Specify, with no value given, both leave 0.
        Assert.All(drFillers, Sub(dr) Assert.Equal({CDbl(sngPower), dblCost}, {CDbl(dr("Power")), CDbl(dr("Cost"))}))
    End Sub

    <Fact>
    Public Sub DoNothingLeavesTheGapOpen()
        Dim tbl = Table(Of DataSet2.DefaultDataDataTable)("d")
        Clean(tbl, dataDuration.day, DupDeleteSetting.None, GapFillSetting.None)
        ' All four rows stay: the duplicated day is kept and the gap at days 2 and 3 stays open.
        Assert.Equal(4, tbl.Rows.Count)
    End Sub

    <Fact>
    Public Sub BillingFillersStepByMonthWithBlankCharges()
        Dim tbl = WithCharges(Table(Of DataSet2.MTUBPeriodDataDataTable)("m", "MTU 1 (Main) Billing Period data"))
        Clean(tbl, dataDuration.month, DupDeleteSetting.LaterValues, GapFillSetting.PreviousValue)
        ' After the duplicate month goes, the sorted periods fall at months 0 to 4, so skipping
        ' two leaves the fillers at months 2 and 3.
        Dim drFillers = tbl.Select("", "TimeStamp").Skip(2).Take(2).Cast(Of DataSet2.MTUBPeriodDataRow).ToArray()
        Assert.Equal({dtStart.AddMonths(2), dtStart.AddMonths(3)}, drFillers.Select(Function(dr) dr.TimeStamp))
        ' The fillers copy month 1's power of 3, but their charges are left at zero.
        Assert.All(drFillers, Sub(dr) Assert.Equal({3D, 0D, 0D, 0D}, {CDec(dr.Power), dr.MinCharge, dr.FixedCharge, dr.DemandCharge}))
    End Sub

    <Fact>
    Public Sub MinuteDataAreCleanedSilentlyKeepingTheFirstRow()
        ' The defaults are marked unset. The third argument to Data_Clean below still makes it run
        ' without asking, keeping the first row of the duplicated minute.
        CheckDefaultsSet = False
        Dim tbl = Table(Of DataSet2.MTUMinuteDataDataTable)("n", "MTUMinuteData")
        For Each dr As DataRow In tbl.Rows
            dr("Voltage") = 120.0F : dr("PF") = 95.0F
        Next
        Assert.True(Utilities.Data_Clean(tbl, dataDuration.minute, True))
        Assert.Equal({2.0F, 3, 3, 3, 8}, Powers(tbl))
        ' Item 4 onward holds Voltage and PF. The filler at minute 2 gets zeros there, not its
        ' neighbours' 120 and 95.
        Assert.Equal(New Object() {0.0F, 0.0F}, tbl.Select("TimeStamp = #" & dtStart.AddMinutes(2).ToString("MM/dd/yyyy HH:mm:ss") & "#")(0).ItemArray.Skip(4))
    End Sub

    <Fact>
    Public Sub GridEditsReachTheirSourceRowsByID()
        Dim tblSource = Table(Of DataSet2.DefaultDataDataTable)("d", "Spyder Channel 1 (Kitchen) Day data")
        Dim dtView As New DataSet2.HistoryDataDataTable
        For Each dr As DataSet2.DefaultDataRow In tblSource.Select("", "TimeStamp DESC")
            ' The view lists the rows newest first, with the source ID as the last column.
            dtView.Rows.Add(dr.TimeStamp, dr.Power, dr.Cost, dr.ID)
        Next
        ' View row 1 is one of the two rows sharing day 1. The edit must reach only that row by
        ' its ID and not its twin, which the Single check below confirms.
        dtView.Rows(1)("Energy") = 9.5F
        dtView.Rows(1)("Cost") = 1.25D
        Dim intRows() As Integer = {0, 1}
        Using frmMain As New Form1
            frmMain.Dataset_Update_dt(dtView, tblSource, intRows)
        End Using
        Dim drEdited As DataSet2.DefaultDataRow = tblSource.Rows.Find(dtView.Rows(1)("ID"))
        Assert.Equal({9.5D, 1.25D}, {CDec(drEdited.Power), drEdited.Cost})
        Assert.Single(tblSource.Select("Power = 9.5"))
        ' Dataset_Update_dt takes the row list ByRef and hands back an array holding only 0.
        Assert.Equal(New Integer() {0}, intRows)
    End Sub

    <Fact>
    Public Sub BillingCostComesFromTheQueuedDialogValuesNotTheGrid()
        Dim tblBilling = Table(Of DataSet2.MTUBPeriodDataDataTable)("m", "MTU 1 (Main) Billing Period data")
        Dim drPeriod As DataSet2.MTUBPeriodDataRow = tblBilling.Rows(0)
        Dim dtView As New DataSet2.HistoryDataDataTable
        dtView.Rows.Add(drPeriod.TimeStamp, 20.0F, 99D, drPeriod.ID)
        Using frmMain As New Form1
            ' Power takes the grid's 20, but Cost stays at the source's 0.2. The grid's 99 is
            ' ignored for billing rows.
            frmMain.Dataset_Update_dt(dtView, tblBilling, {0, 0})
            Assert.Equal({20D, 0.2D}, {CDec(drPeriod.Power), drPeriod.Cost})

            ' What MV_DoubleClick queues when the MonthEdit dialog is saved.
            Dim queued As New NewMonthHistory With {.dtTime = drPeriod.TimeStamp, .sngCost = 150, .decMinCharge = 12D, .decFixedCharge = 9.25D,
                .decDemandCharge = 3D, .sngDemandChargePPA = 1.5F, .dtDemandChargeTime = drPeriod.TimeStamp.AddDays(3), .bytDemandChargeTOU = 2}
            ' The private queue and its count are set by reflection, standing for one saved
            ' MonthEdit dialog.
            GetType(Form1).GetField("MTU_NewMData", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frmMain, New NewMonthHistory() {queued})
            GetType(Form1).GetField("intNewMData", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frmMain, 1)
            ' The queue is applied under a day-first culture, so the demand time must come back
            ' unchanged: three days after the start.
            DayFirst(Sub() frmMain.Dataset_Update_dt(tblBilling))
        End Using
        Assert.Equal(New Object() {150D, 12D, 9.25D, 3D, 1.5F, dtStart.AddDays(3), CByte(2)},
                     New Object() {drPeriod.Cost, drPeriod.MinCharge, drPeriod.FixedCharge, drPeriod.DemandCharge, drPeriod.DemandChargePPA, drPeriod.DemandChargeTime, drPeriod.DemandChargeTOU})
    End Sub

    <Fact>
    Public Sub BillingCostIsEditedInTheDialogOfItsPeriod()
        tblMTU_MData(0) = WithCharges(Table(Of DataSet2.MTUBPeriodDataDataTable)("m", "MTU 1 (Main) Billing Period data"))
        tblMTU_DData(0) = New DataSet2.DefaultDataDataTable
        ' The day and hour tables are set to empty ones so that loading the views does not depend
        ' on data left by other tests.
        tblMTU_HData(0) = New DataSet2.DefaultDataDataTable
        Dim strDemandTime As String = Nothing
        Dim intColumns As New List(Of Integer)
        ' A Windows Forms timer ticks on the UI thread while the modal dialog runs its message
        ' loop, which lets the handler drive the dialog.
        Using frmMain As New Form1, tmrDialog As New Windows.Forms.Timer With {.Interval = 50}
            Dim miDoubleClick As MethodInfo = GetType(Form1).GetMethod("MV_DoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance)
            GetType(Form1).GetMethod("Load_Dataviews_dt", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmMain, {0, False})
            ' A double-click on the column header opens no dialog.
            miDoubleClick.Invoke(frmMain, {New Windows.Forms.DataGridViewCellEventArgs(2, -1), frmMain.MonthView})

            ' The dialog moves along its row with the arrow keys, then saves a new cost.
            AddHandler tmrDialog.Tick,
                Sub()
                    For Each frmEdit As MonthEdit In Windows.Forms.Application.OpenForms.OfType(Of MonthEdit).ToArray()
                        ' The timer stops on the first tick that finds the dialog, so the dialog
                        ' is driven only once.
                        tmrDialog.Stop()
                        ' The demand time is read as the dialog shows it under the day-first
                        ' culture. It must still end in PM, as checked at the end.
                        strDemandTime = frmEdit.MyDataGridView1.Rows(0).Cells("DemandChargeTimeDataGridViewTextBoxColumn").FormattedValue
                        Dim miKeyUp As MethodInfo = GetType(MonthEdit).GetMethod("MyDataGridView1_KeyUp", BindingFlags.NonPublic Or BindingFlags.Instance)
                        frmEdit.MyDataGridView1.CurrentCell = frmEdit.MyDataGridView1(4, 0)
                        For Each keyArrow In {Windows.Forms.Keys.Right, Windows.Forms.Keys.Left, Windows.Forms.Keys.Left}
                            ' Starting at column 4, the keys Right, Left and Left give columns 5,
                            ' 4 and 3, one step per key.
                            miKeyUp.Invoke(frmEdit, {frmEdit.MyDataGridView1, New Windows.Forms.KeyEventArgs(keyArrow)})
                            intColumns.Add(frmEdit.MyDataGridView1.CurrentCell.ColumnIndex)
                        Next
                        frmEdit.tblEdit.Rows(0)("Cost") = 150D
                        ' Saving queues the dialog's values and closes the dialog, which returns
                        ' control to MV_DoubleClick.
                        frmEdit.btnSave.PerformClick()
                    Next
                End Sub
            tmrDialog.Start()
            ' Row 0 of MonthView is the newest period, four months after the start, as the queued
            ' entry's time confirms.
            frmMain.MonthView.CurrentCell = frmMain.MonthView(2, 0)
            DayFirst(Sub() miDoubleClick.Invoke(frmMain, {New Windows.Forms.DataGridViewCellEventArgs(2, 0), frmMain.MonthView}))

            Dim queued() As NewMonthHistory = GetType(Form1).GetField("MTU_NewMData", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frmMain)
            Assert.Equal(dtStart.AddMonths(4), queued(0).dtTime)
            Assert.Equal(150.0F, queued(0).sngCost)
            ' The saved cost is also written back into the clicked grid cell.
            Assert.Equal(150D, frmMain.MonthView(2, 0).Value)
        End Using
        Assert.Equal({5, 4, 3}, intColumns)
        Assert.EndsWith("PM", strDemandTime, StringComparison.OrdinalIgnoreCase)
    End Sub

    <Fact>
    Public Sub CheckDialogOpensOnTheSavedOrRecommendedOptions()
        CheckDefaultsSet = True
        DupDeleteDefault = DupDeleteSetting.LaterValues
        GapFillDefault = GapFillSetting.Zero
        ' The first pass uses the saved LaterValues and Zero, which show as values 2 and 5. After
        ' CheckDefaultsSet is cleared, the dialog must open on 1 and 3.
        For Each intExpected As Integer() In {New Integer() {2, 5}, New Integer() {1, 3}}
            Using frmCheck As New SetCheckDefaults
                frmCheck.Show()
                Assert.Equal(intExpected, {frmCheck.lbxDup.SelectedValue, frmCheck.lbxMissing.SelectedValue})
            End Using
            CheckDefaultsSet = False
        Next
    End Sub
End Class
