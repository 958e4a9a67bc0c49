''' <summary>
''' Holds state shared across the program: per-device caches of downloaded tables, the gateway and
''' meter-read settings, and per-MTU and per-Spyder-channel names and flags. It also declares small
''' types for list display, gap filling and duplicate handling. The gateway module reads
''' TEDECCAddress to build every URL and MeterReadDay to date monthly rows. Its constants MINDATA to
''' MONTHDATA supply the MTU export query.
''' </summary>
Module Globals

    'MTU Data Tables (Local source)
    Friend tblMTU_minData(3) As DataSet2.MTUMinuteDataDataTable
    ''' <summary>
    ''' VB array bounds are upper indices, so each MTU cache holds four tables, 0 to 3. The minute
    ''' and month caches use the MTU-specific table types that the matching Gateway_Get_dt overloads
    ''' fill.
    ''' </summary>
    Friend tblMTU_HData(3) As DataSet2.DefaultDataDataTable
    Friend tblMTU_DData(3) As DataSet2.DefaultDataDataTable
    Friend tblMTU_MData(3) As DataSet2.MTUBPeriodDataDataTable

    'Spyder Data Tables (Local source)
    Friend tblSP_minData(31) As DataSet2.DefaultDataDataTable
    ''' <summary>
    ''' Each Spyder cache holds 32 DefaultData tables, 0 to 31, for every duration, matching the
    ''' single Spyder-capable overload.
    ''' </summary>
    Friend tblSP_HData(31) As DataSet2.DefaultDataDataTable
    Friend tblSP_DData(31) As DataSet2.DefaultDataDataTable
    Friend tblSP_MData(31) As DataSet2.DefaultDataDataTable

    ''' <summary>
    ''' Pairs a byte value with a name for list controls, which display ToString. For example, Value
    ''' 2 and Name "Pool" show as "2 - Pool".
    ''' </summary>
    Public Class ListBoxItem
        Private bytValue As Byte
        Private strName As String

        Public Sub New(ByVal Value As Byte, ByVal Name As String)
            bytValue = Value
            strName = Name
        End Sub

        Public ReadOnly Property Value As Byte
            Get
                Return bytValue
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return strName
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return bytValue.ToString & " - " & strName
        End Function
    End Class

    'Temp structure for data display
    Public Structure DataGap
        ''' <summary>
        ''' Records the last valid record before a gap and the next valid one after it, with their
        ''' power and cost, together with the interval type of the data.
        ''' </summary>
        Dim LastValidRecord As DateTime
        Dim NextValidRecord As DateTime
        Dim LastPower As Single
        Dim LastCost As Decimal
        Dim NextPower As Single
        Dim NextCost As Decimal
        Dim IntervalType As dataDuration
    End Structure

    Public Enum GapFillSetting
        None
        PreviousValue
        NextValue
        AvgValue
        Specify
        Zero
    End Enum

    Public Enum DupDeleteSetting
        None
        EarlyValues
        LaterValues
        Ask
    End Enum

    ''' <summary>
    ''' Compared with gbytLogLevel: Off writes nothing, Debug adds stack traces to logged
    ''' exceptions, and the default 1 logs messages only.
    ''' </summary>
    Public Enum logLevel As Byte
        Off = 0
        Debug = 2
    End Enum

    Friend Const REGISTRYSUBKEY As String = "Software\Eltazo Data\TEDHistoryEditor"
    Friend Const VERSION = "0.9"
    Friend Const TEDHISTORY As String = "http://TED6000/history/" 'CSV or raw data
    ''' <summary>
    ''' TED_FileName appends one of these to the history path for MTU requests, so minute, hour, day
    ''' and month map to T=2, T=3, T=4 and T=5.
    ''' </summary>
    Friend Const MINDATA As String = "export.csv?T=2"
    Friend Const HRDATA As String = "export.csv?T=3"
    Friend Const DAYDATA As String = "export.csv?T=4"
    Friend Const MONTHDATA As String = "export.csv?T=5"
    Friend Const YEARDATA As String = "export.csv?T=6"
    Friend Const HELPFILE As String = "TEDHistoryEditor.chm"

    Friend gstrLocalDataPath As String
    ''' <summary>
    ''' The log file sits in a TEDHistoryEditor folder under the user's temp directory.
    ''' </summary>
    Friend LOGDATAFILE As String = FileIO.SpecialDirectories.Temp & "\TEDHistoryEditor\Logfile.log"

    Friend gbytLogLevel As Byte = 1
    Friend MTUCount As Integer
    Friend MTUConfig As Integer
    Friend TEDECCAddress As String = Nothing
    Friend SpyderCount As Integer
    ''' <summary>
    ''' Used as the day of month for every monthly timestamp; a shorter month uses its last day.
    ''' </summary>
    Friend MeterReadDay As Integer
    Friend GapFillDefault As GapFillSetting = GapFillSetting.None
    Friend DupDeleteDefault As DupDeleteSetting = DupDeleteSetting.None
    Friend CheckDefaultsSet As Boolean
    Friend AutoReviewDone As Boolean
    Friend AskCheck As Boolean

    ''' <summary>
    ''' The MTU arrays have five slots, 0 to 4, and the Spyder channel arrays have 33, 0 to 32, one
    ''' more than the table caches above.
    ''' </summary>
    Friend MTUNames(4) As String
    Friend MTUTypes(4) As Integer
    Friend MTUEnabled(4) As Boolean
    Friend SpChannelNames(32) As String
    Friend SpChannelEnabled(32) As Boolean
End Module
