' A stand-in for the energy monitor's gateway (the ECC), a device that is not rebuilt here. It
' serves, on 127.0.0.1 and a port given on its command line, what TEDHistoryEditor reads from the
' device: /api/SystemSettings.xml, /api/Rate.xml and /history/export.csv?T=..&M=..&D=.. (C and I
' optional). Its setup comes from gateway-settings.xml; its histories are computed from a simple
' load model of its own, with timestamps relative to the current time.
Imports System.Globalization
Imports System.Net

Public Class Gateway
    Private Const TIMEFORMAT As String = "yyyy-MM-dd HH:mm:ss"
    ' The XML replies start with a declaration, as a device's replies do.
    Private Const XMLDECLARATION As String = "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf
    ' Records served by default for minute, hour, day and billing data; the last comes from the settings.
    Private ReadOnly intDepth() As Integer
    Private ReadOnly xeSettings As XElement
    Private ReadOnly lsnHttp As New HttpListener

    Public Sub New(ByVal strSettingsFile As String, ByVal intPort As Integer)
        xeSettings = XElement.Load(strSettingsFile)
        intDepth = {180, 72, 30, CInt(xeSettings.<BillingPeriods>.Value)}
        lsnHttp.Prefixes.Add("http://127.0.0.1:" & intPort & "/")
    End Sub

    Public Shared Sub Main(ByVal args() As String)
        If args.Length < 1 Then
            Console.Error.WriteLine("Usage: mono GatewayStandIn.exe PORT [settings file]")
            Environment.Exit(2)
        End If
        Dim strSettings As String = If(args.Length > 1, args(1), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "gateway-settings.xml"))
        Dim gwServer As New Gateway(strSettings, CInt(args(0)))
        gwServer.Start()
        Console.WriteLine("Gateway stand-in serving http://127.0.0.1:" & args(0) & "/")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Sub Start()
        lsnHttp.Start()
        Dim thrServe As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        thrServe.Start()
    End Sub

    Public Sub [Stop]()
        lsnHttp.Close()
    End Sub

    Private Sub Serve()
        Do
            Dim ctxRequest As HttpListenerContext
            Try
                ctxRequest = lsnHttp.GetContext()
            Catch ex As Exception
                Exit Do                 ' the listener was stopped
            End Try
            Dim strBody As String = Nothing
            Try
                Select Case ctxRequest.Request.Url.AbsolutePath
                    Case "/api/SystemSettings.xml"
                        strBody = XMLDECLARATION & SystemSettings()
                    Case "/api/Rate.xml"
                        strBody = XMLDECLARATION & <Rate><MeterReadDate><%= xeSettings.<MeterReadDay>.Value %></MeterReadDate></Rate>.ToString()
                    Case "/history/export.csv"
                        strBody = Export(ctxRequest.Request.QueryString)
                End Select
                ctxRequest.Response.StatusCode = If(strBody Is Nothing, 404, 200)
            Catch ex As Exception
                ctxRequest.Response.StatusCode = 400
                strBody = Nothing
            End Try
            Dim bytBody() As Byte = Text.Encoding.UTF8.GetBytes(If(strBody, "Not found"))
            ctxRequest.Response.OutputStream.Write(bytBody, 0, bytBody.Length)
            ctxRequest.Response.Close()
        Loop
    End Sub

    ''' <summary>
    ''' The setup in the layout the program reads: the root's children.
    ''' NumberMTU counts the MTUs in use, that is those whose ID is not "000000".
    ''' </summary>
    Private Function SystemSettings() As String
        Dim xeMTUs = xeSettings.<MTUs>.<MTU>
        Return <SystemSettings>
                   <NumberMTU><%= xeMTUs.Count(Function(xeMTU) xeMTU.@ID <> "000000") %></NumberMTU>
                   <MTUs><%= From xeMTU In xeMTUs Select
                             <MTU>
                                 <MTUNumber><%= xeMTU.@Number %></MTUNumber>
                                 <MTUID><%= xeMTU.@ID %></MTUID>
                                 <MTUDescription><%= xeMTU.@Description %></MTUDescription>
                             </MTU> %></MTUs>
                   <Spyders><%= From xeSpyder In xeSettings.<Spyders>.<Spyder> Select
                                <Spyder><%= From xeGroup In xeSpyder.<Group> Select
                                            <Group>
                                                <UseCT><%= xeGroup.@UseCT %></UseCT>
                                                <Description><%= xeGroup.@Description %></Description>
                                            </Group> %></Spyder> %></Spyders>
                   <Configuration>
                       <SystemType><%= xeSettings.<SystemType>.Value %></SystemType>
                       <%= From xeMTU In xeMTUs Select New XElement("MTUType" & xeMTU.@Number, xeMTU.@Type) %>
                   </Configuration>
               </SystemSettings>.ToString()
    End Function

    ''' <summary>
    ''' One channel's history, newest record first, after a header line. T selects the interval: for
    ''' MTUs (D=0) 2 minute, 3 hour, 4 day, 5 billing period; for Spyder channels (D=1) 1 minute, 2
    ''' hour, 3 day, 4 month. M is the 1-based channel, C the number of records, I the first record.
    ''' </summary>
    Private Function Export(ByVal qsArgs As Specialized.NameValueCollection) As String
        Dim blSpyder As Boolean = qsArgs("D") = "1"
        Dim intKind As Integer = CInt(qsArgs("T")) - If(blSpyder, 1, 2)      ' 0 minute to 3 billing period
        Dim intChannel As Integer = CInt(qsArgs("M"))
        Dim intFirst As Integer = If(qsArgs("I") Is Nothing, 0, CInt(qsArgs("I")))
        If intKind < 0 Or intKind > 3 Or intChannel < 1 Then Throw New ArgumentException("Bad export request")
        Dim intCount As Integer = If(qsArgs("C") Is Nothing, intDepth(intKind), CInt(qsArgs("C")))
        Dim dblRate As Double = Val(xeSettings.<Rate>.Value)
        ' A channel's share of the household load: MTUs carry more than single Spyder groups.
        Dim dblScale As Double = If(blSpyder, 0.25, 1.5) / Math.Sqrt(intChannel)
        Dim sbExport As New Text.StringBuilder(If(blSpyder, "Spyder", "MTU") & ",Date,kWh,Cost")
        If Not blSpyder And intKind = 0 Then sbExport.Append(",Voltage,PF")
        If Not blSpyder And intKind = 3 Then sbExport.Append(",MinCharge,FixedCharge,DemandCharge,DemandKW,DemandTime,DemandTOU")
        sbExport.Append(vbLf)

        Dim dtNow As Date = Now
        For intRecord As Integer = intFirst To intFirst + intCount - 1
            Dim dtFrom, dtTo As Date
            Select Case intKind
                Case 0
                    dtTo = dtNow.Date.AddMinutes(Math.Floor(dtNow.TimeOfDay.TotalMinutes) - intRecord)
                    dtFrom = dtTo.AddMinutes(-1)
                Case 1
                    dtTo = dtNow.Date.AddHours(dtNow.Hour - intRecord)
                    dtFrom = dtTo.AddHours(-1)
                Case 2
                    dtTo = dtNow.Date.AddDays(-intRecord)
                    dtFrom = dtTo.AddDays(-1)
                Case Else
                    ' Billing periods start on the meter read day; the newest one runs to now.
                    Dim intReadDay As Integer = CInt(xeSettings.<MeterReadDay>.Value)
                    dtFrom = New Date(dtNow.Year, dtNow.Month, intReadDay).AddMonths(If(dtNow.Day >= intReadDay, 0, -1) - intRecord)
                    dtTo = If(intRecord = 0, dtNow, dtFrom.AddMonths(1))
            End Select
            Dim dblKWh As Double = 0
            Dim dblPeakKW As Double = 0
            Dim dtPeak As Date = dtFrom
            Dim dtStep As Date = dtFrom
            Do While dtStep < dtTo                              ' sample the load hour by hour
                Dim dtNext As Date = If(dtStep.AddHours(1) < dtTo, dtStep.AddHours(1), dtTo)
                Dim dblKW As Double = LoadKW(intChannel, dblScale, dtStep)
                dblKWh += dblKW * (dtNext - dtStep).TotalHours
                If dblKW > dblPeakKW Then dblPeakKW = dblKW : dtPeak = dtStep
                dtStep = dtNext
            Loop
            Dim dtStamp As Date = If(intKind = 0 Or intKind = 1, dtTo, dtFrom)
            sbExport.Append(String.Join(",", intChannel, dtStamp.ToString(TIMEFORMAT), Number(dblKWh, "0.000"), Number(dblKWh * dblRate, "0.00")))
            If Not blSpyder And intKind = 0 Then
                sbExport.Append("," & Number(120 + 3 * Math.Sin(dtTo.Minute / 9.0), "0.0") & "," & Number(88 + 10 * Math.Cos(dtTo.Minute / 7.0), "0"))
            ElseIf Not blSpyder And intKind = 3 Then
                sbExport.Append("," & String.Join(",", xeSettings.<MinCharge>.Value, xeSettings.<FixedCharge>.Value,
                    Number(dblPeakKW * Val(xeSettings.<DemandRate>.Value), "0.00"), Number(dblPeakKW, "0.000"), dtPeak.ToString(TIMEFORMAT), 1))
            End If
            sbExport.Append(vbLf)
        Next
        Return sbExport.ToString()
    End Function

    ''' <summary>
    ''' The load model: a daily swing around the channel's share, peaking in the early evening, with
    ''' a little noise that is the same for the same channel and hour.
    ''' </summary>
    Private Shared Function LoadKW(ByVal intChannel As Integer, ByVal dblScale As Double, ByVal dtAt As Date) As Double
        Dim dblNoise As Double = New Random(intChannel * 7919 + CInt(dtAt.Ticks \ TimeSpan.TicksPerHour Mod 1000003)).NextDouble()
        Return dblScale * (1 + 0.6 * Math.Sin(2 * Math.PI * (dtAt.Hour - 11) / 24) + 0.2 * dblNoise)
    End Function

    Private Shared Function Number(ByVal dblValue As Double, ByVal strFormat As String) As String
        Return dblValue.ToString(strFormat, CultureInfo.InvariantCulture)
    End Function
End Class
