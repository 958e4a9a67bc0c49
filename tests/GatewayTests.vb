''' <summary>
''' The System Data dialog and the history download, against the gateway stand-in and its
''' gateway-settings.xml: MTUs Main and Heat Pump (slot 3 unused), Spyder groups 1 Kitchen,
''' 3 Dryer and 26 Garage, system type 2, meter read day 15, 4 billing periods.
''' </summary>
Public Class GatewayTests
    Implements IClassFixture(Of GatewayFixture)

    Private ReadOnly standIn As GatewayFixture

    Public Sub New(ByVal fixture As GatewayFixture)
        standIn = fixture
    End Sub

    <Fact>
    Public Sub SystemDataAreRetrievedSavedAndReadBack()
        ' Cleared first so that the check after the form closes proves Save wrote the typed
        ' address back to this global.
        TEDECCAddress = Nothing
        Using frmSettings As New FormRegistry
            frmSettings.Show()
            frmSettings.tbxAddress.Text = standIn.Address
            ' Autofill reads the system data from the gateway at the address typed in the box
            ' above.
            frmSettings.btnAutofill.PerformClick()
            ' System type 2 of the settings is shown as the text Net + Load, not as its number.
            Assert.Equal({"Main", "Heat Pump", "Kitchen", "Dryer", "Net + Load", "15"},
                         {frmSettings.tbxMTU1.Text, frmSettings.tbxMTU2.Text, frmSettings.tbxSP1.Text, frmSettings.tbxSP3.Text,
                          frmSettings.tbxSystemType.Text, frmSettings.tbxMeterRead.Text})
            ' MTU slot 3 and Spyder group 2 are absent from the settings, so their boxes stay
            ' hidden. Group 26 is shown on the second page, and the next-page button is visible.
            Assert.Equal({True, False, False, True}, {frmSettings.tbxMTU2.Visible, frmSettings.tbxMTU3.Visible, frmSettings.tbxSP2.Visible, frmSettings.btnNextSP.Visible})

            ' Paging back and forth shows each page again, with channel 9 (box 1 of page 2) unused.
            frmSettings.btnNextSP.PerformClick()
            frmSettings.btnPreviousSP.PerformClick()
            Assert.True(frmSettings.tbxSP1.Visible)
            Assert.Equal({"Kitchen", "1"}, {frmSettings.tbxSP1.Text, frmSettings.lblSP1.Text})
            frmSettings.btnNextSP.PerformClick()
            Assert.True(frmSettings.tbxSP18.Visible)
            ' Box 18 carries group 26, so on the second page box numbers and group numbers differ.
            Assert.Equal({"Garage", "26"}, {frmSettings.tbxSP18.Text, frmSettings.lblSP18.Text})

            ' A retrieval while the second page shows goes back to the first.
            frmSettings.btnAutofill.PerformClick()
            Assert.Equal({True, False}, {frmSettings.tbxSP3.Visible, frmSettings.tbxSP18.Visible})
            Assert.Equal({"Dryer", "3"}, {frmSettings.tbxSP3.Text, frmSettings.lblSP3.Text})
            frmSettings.btnSave.PerformClick()
        End Using
        Assert.Equal(standIn.Address, TEDECCAddress)

        ' A later start reads the same setup back from the registry.
        Array.Clear(MTUEnabled, 0, MTUEnabled.Length)
        Array.Clear(SpChannelEnabled, 0, SpChannelEnabled.Length)
        ' The counts, read day and enable flags are zeroed, so the checks on them below rest on
        ' what Get_RegistryData read.
        MTUCount = 0 : SpyderCount = 0 : MeterReadDay = 0
        Assert.True(Utilities.Get_RegistryData())
        ' Two MTUs (Main, Heat Pump), three Spyder groups (1, 3, 26) and read day 15, as the form
        ' retrieved them.
        Assert.Equal({2, 3, 15}, {MTUCount, SpyderCount, MeterReadDay})
        Assert.Equal({True, True, False, False}, MTUEnabled.Take(4))
        Assert.Equal({"Main", "Heat Pump"}, MTUNames.Take(2))
        ' The enable flags are indexed from zero: groups 1, 3 and 26 land at 0, 2 and 25.
        Assert.Equal({0, 2, 25}, Enumerable.Range(0, 32).Where(Function(i) SpChannelEnabled(i)))
        Assert.Equal("Garage", SpChannelNames(25))
    End Sub

    <Fact>
    Public Sub DownloadFillsTheTablesOfAnMTUAndASpyderChannel()
        ' Set directly, without the form, since the download URLs are built from this global, as
        ' the file-name test shows.
        TEDECCAddress = standIn.Address
        MeterReadDay = 15
        Dim tblMinute As DataSet2.MTUMinuteDataDataTable = Nothing
        Dim tblHour As DataSet2.DefaultDataDataTable = Nothing
        Dim tblDay As New DataSet2.DefaultDataDataTable
        tblDay.Rows.Add(tblDay.NewDefaultDataRow())       ' a reload drops what the table held
        Dim tblBilling As DataSet2.MTUBPeriodDataDataTable = Nothing
        Dim tblSpyderMonth As DataSet2.DefaultDataDataTable = Nothing
        ' The five-argument form picks MTU or Spyder by its flag and the interval by its duration.
        ' The three-argument form returns minute data or billing periods according to the table
        ' type passed.
        GateWay.Gateway_Get_dt(tblMinute, 1, 0)
        GateWay.Gateway_Get_dt(tblHour, 1, False, 0, dataDuration.hour)
        GateWay.Gateway_Get_dt(tblDay, 2, False, 0, dataDuration.day)
        GateWay.Gateway_Get_dt(tblBilling, 1, 0)
        GateWay.Gateway_Get_dt(tblSpyderMonth, 26, True, 0, dataDuration.month)

        ' 180 minute rows, 72 hourly rows and 30 daily rows. The 4 billing periods of the settings
        ' give 4 rows for both the MTU and the Spyder group.
        Assert.Equal({180, 72, 30, 4, 4}, {tblMinute.Rows.Count, tblHour.Rows.Count, tblDay.Rows.Count, tblBilling.Rows.Count, tblSpyderMonth.Rows.Count})
        Dim drMinute As DataSet2.MTUMinuteDataRow = tblMinute.Rows(0)
        Assert.InRange(drMinute.Voltage, 110.0F, 130.0F)
        ' Power factor is kept on a 1–100 scale, not as a fraction of one.
        Assert.InRange(drMinute.PF, 1.0F, 100.0F)
        ' Rows run newest first: the first hourly stamp lies one hour after the second.
        Assert.Equal(1, CInt((tblHour.Rows(0)("TimeStamp") - tblHour.Rows(1)("TimeStamp")).TotalHours))
        Assert.Equal(Date.UtcNow.Date.AddDays(-1), tblDay.Rows(0)("TimeStamp"))
        ' Each period is dated on read day 15 and carries the minimum charge 10 and fixed charge
        ' 9.25.
        Assert.All(tblBilling.Rows.Cast(Of DataSet2.MTUBPeriodDataRow),
                   Sub(dr) Assert.Equal({15D, 10D, 9.25D}, {dr.TimeStamp.Day, dr.MinCharge, dr.FixedCharge}))
        Assert.All(tblSpyderMonth.Rows.Cast(Of DataSet2.DefaultDataRow), Sub(dr) Assert.Equal(15, dr.TimeStamp.Day))
        Assert.True(tblBilling.Rows.Cast(Of DataSet2.MTUBPeriodDataRow).All(Function(dr) dr.Power > 0 And dr.Cost > 0 And dr.DemandCharge > 0))

        ' A read day of 31 dates the periods of shorter months on their last day.
        MeterReadDay = 31
        GateWay.Gateway_Get_dt(tblBilling, 1, 0)
        GateWay.Gateway_Get_dt(tblSpyderMonth, 26, True, 0, dataDuration.month)
        ' With read day 31, a period in April is dated the 30th and one in February the 28th or
        ' 29th.
        Assert.All(tblBilling.Rows.Cast(Of DataRow).Concat(tblSpyderMonth.Rows.Cast(Of DataRow)),
                   Sub(dr) Assert.Equal(Date.DaysInMonth(dr("TimeStamp").Year, dr("TimeStamp").Month), dr("TimeStamp").Day))
    End Sub

    <Fact>
    Public Sub FileNamesCarryTheTCodesOfBothDeviceKinds()
        TEDECCAddress = "gateway"
        Dim dura() As dataDuration = {dataDuration.minute, dataDuration.hour, dataDuration.day, dataDuration.month}
        Assert.Equal({"T=2&M=1&D=0", "T=3&M=1&D=0", "T=4&M=1&D=0", "T=5&M=1&D=0"},
                     dura.Select(Function(d) GateWay.TED_FileName(d, 1).Replace("http://gateway/history/export.csv?", "")))
        Assert.Equal({"T=1&M=9&C=10&I=5&D=1", "T=2&M=9&C=10&I=5&D=1", "T=3&M=9&C=10&I=5&D=1", "T=4&M=9&C=10&I=5&D=1"},
                     dura.Select(Function(d) GateWay.TED_FileName(d, 9, 10, 5, True).Replace("http://gateway/history/export.csv?", "")))
    End Sub
End Class
