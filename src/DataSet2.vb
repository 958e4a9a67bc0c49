Partial Class DataSet2

    ''' <summary>
    ''' Columns every history table shares: ID, an auto-increment primary key that Rows.Find and the
    ''' "TimeStamp ASC, ID ASC" views rely on, then TimeStamp, Power (kWh) and Cost.
    ''' </summary>
    Public MustInherit Class HistoryTableBase
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' Builds the schema every history table shares, with ID added first so it is column 0.
        ''' With AutoIncrementSeed 1 and the default step of 1, the first three rows added get IDs
        ''' 1, 2 and 3.
        ''' </summary>
        Protected Sub New(ByVal strName As String)
            MyBase.New(strName)
            Dim colID As DataColumn = Columns.Add("ID", GetType(Integer))
            colID.AutoIncrement = True
            colID.AutoIncrementSeed = 1
            ' Making ID the primary key also makes it unique and non-null, so Rows.Find(id)
            ' returns at most one row. Adding a row whose ID is already present raises a
            ' ConstraintException.
            PrimaryKey = New DataColumn() {colID}
            Columns.Add("TimeStamp", GetType(Date))
            Columns.Add("Power", GetType(Single))
            Columns.Add("Cost", GetType(Decimal))
        End Sub

        ''' <summary>
        ''' Columns are looked up by name, so there is nothing to rebind after the schema changes.
        ''' </summary>
        Friend Sub InitVars()
        End Sub
    End Class

    ''' <summary>
    ''' Tables whose rows are DefaultDataRow. The TED minute, hour and month tables inherit from it
    ''' and change only the table name, so all four have the same columns and row type.
    ''' </summary>
    Public Class DefaultDataDataTable
        Inherits HistoryTableBase

        ''' <summary>
        ''' Chains to the named overload; subclasses use that protected overload to pass their own
        ''' names.
        ''' </summary>
        Public Sub New()
            Me.New("DefaultData")
        End Sub

        Protected Sub New(ByVal strName As String)
            MyBase.New(strName)
        End Sub

        ''' <summary>
        ''' The row is created with this table's columns but stays detached until it is passed to
        ''' Rows.Add. The CType succeeds because NewRow builds its row through NewRowFromBuilder
        ''' below.
        ''' </summary>
        Public Function NewDefaultDataRow() As DefaultDataRow
            Return CType(NewRow(), DefaultDataRow)
        End Function

        ''' <summary>
        ''' DataTable calls this for every row it builds, so rows of this table and of the TED
        ''' subclasses are all DefaultDataRow. Without it, NewRow would give a plain DataRow and the
        ''' cast in NewDefaultDataRow would fail.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New DefaultDataRow(builder)
        End Function

        ''' <summary>
        ''' DataTable uses this to type the row arrays it creates, so it must name the same class
        ''' that NewRowFromBuilder returns.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(DefaultDataRow)
        End Function
    End Class

    ''' <summary>
    ''' Only the name "TED_minData" separates this table from the hour and month tables in the
    ''' DataSet.
    ''' </summary>
    Public Class TED_minDataDataTable
        Inherits DefaultDataDataTable
        Public Sub New()
            MyBase.New("TED_minData")
        End Sub
    End Class

    Public Class TED_hourDataDataTable
        Inherits DefaultDataDataTable
        Public Sub New()
            MyBase.New("TED_hourData")
        End Sub
    End Class

    Public Class TED_monthDataDataTable
        Inherits DefaultDataDataTable
        Public Sub New()
            MyBase.New("TED_monthData")
        End Sub
    End Class

    ''' <summary>
    ''' MTU minute readings: the shared columns plus Voltage (volts) and PF (power factor).
    ''' </summary>
    Public Class MTUMinuteDataDataTable
        Inherits HistoryTableBase

        ''' <summary>
        ''' Voltage and PF are added after the base columns, so in column order they follow Cost.
        ''' </summary>
        Public Sub New()
            MyBase.New("MTUMinuteData")
            Columns.Add("Voltage", GetType(Single))
            Columns.Add("PF", GetType(Single))
        End Sub

        ''' <summary>
        ''' The cast holds because NewRowFromBuilder returns an MTUMinuteDataRow.
        ''' </summary>
        Public Function NewMTUMinuteDataRow() As MTUMinuteDataRow
            Return CType(NewRow(), MTUMinuteDataRow)
        End Function

        ''' <summary>
        ''' MTUMinuteDataRow inherits from DefaultDataRow, so these rows also expose Power through
        ''' the column the base constructor added.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New MTUMinuteDataRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(MTUMinuteDataRow)
        End Function
    End Class

    ''' <summary>
    ''' MTU billing periods: the shared columns plus the charges of the period and its peak demand.
    ''' </summary>
    Public Class MTUBPeriodDataDataTable
        Inherits HistoryTableBase

        ''' <summary>
        ''' The charges are Decimal, but DemandChargePPA is Single and DemandChargeTOU is Byte. A
        ''' value assigned to a column is converted to that column's type, so a TOU value outside 0
        ''' to 255 cannot be stored.
        ''' </summary>
        Public Sub New()
            MyBase.New("MTUBPeriodData")
            Columns.Add("MinCharge", GetType(Decimal))
            Columns.Add("FixedCharge", GetType(Decimal))
            Columns.Add("DemandCharge", GetType(Decimal))
            Columns.Add("DemandChargePPA", GetType(Single))
            Columns.Add("DemandChargeTime", GetType(Date))
            Columns.Add("DemandChargeTOU", GetType(Byte))
        End Sub

        ''' <summary>
        ''' The cast holds because NewRowFromBuilder returns an MTUBPeriodDataRow.
        ''' </summary>
        Public Function NewMTUBPeriodDataRow() As MTUBPeriodDataRow
            Return CType(NewRow(), MTUBPeriodDataRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New MTUBPeriodDataRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(MTUBPeriodDataRow)
        End Function
    End Class

    ''' <summary>
    ''' The rows shown in Form1's grids. ID is copied from the source row, so it is a plain column.
    ''' </summary>
    Public Class HistoryDataDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' Unlike the source tables, this table has no primary key and no auto-increment, and ID is
        ''' the last column rather than the first. Column positions therefore differ between the two
        ''' table kinds, but the names line up. The power column is named Energy here rather than
        ''' Power.
        ''' </summary>
        Public Sub New()
            MyBase.New("HistoryData")
            Columns.Add("TimeStamp", GetType(Date))
            Columns.Add("Energy", GetType(Single))
            Columns.Add("Cost", GetType(Decimal))
            Columns.Add("ID", GetType(Integer))
        End Sub

        ''' <summary>
        ''' A shorthand for Rows.Count, so callers need not go through Rows.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Rows built here are HistoryDataRow, which gives them the ID, TimeStamp and Cost
        ''' accessors from HistoryRowBase.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New HistoryDataRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(HistoryDataRow)
        End Function
    End Class

    ''' <summary>
    ''' The columns that the source tables' rows and Form1's grid rows share.
    ''' </summary>
    Public MustInherit Class HistoryRowBase
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' DataTable reaches this only through a table's NewRowFromBuilder; rows are not meant to
        ''' be created any other way.
        ''' </summary>
        Protected Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>
        ''' The accessors look up columns by name, so they work in any table that defines ID,
        ''' TimeStamp and Cost. Both HistoryTableBase and HistoryDataDataTable define all three.
        ''' Reading a field that holds DBNull throws InvalidCastException, because Integer, Date and
        ''' Decimal cannot hold DBNull.
        ''' </summary>
        Public Property ID As Integer
            Get
                Return Me("ID")
            End Get
            Set(ByVal value As Integer)
                Me("ID") = value
            End Set
        End Property

        Public Property TimeStamp As Date
            Get
                Return Me("TimeStamp")
            End Get
            Set(ByVal value As Date)
                Me("TimeStamp") = value
            End Set
        End Property

        ''' <summary>
        ''' Cost is a Decimal column in both table kinds, so the getter's conversion never changes
        ''' the value's type.
        ''' </summary>
        Public Property Cost As Decimal
            Get
                Return Me("Cost")
            End Get
            Set(ByVal value As Decimal)
                Me("Cost") = value
            End Set
        End Property
    End Class

    Public Class DefaultDataRow
        Inherits HistoryRowBase

        Protected Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>
        ''' Every HistoryTableBase table has a Power column, so this property also works on the MTU
        ''' rows that inherit it. HistoryDataRow does not inherit it.
        ''' </summary>
        Public Property Power As Single
            Get
                Return Me("Power")
            End Get
            Set(ByVal value As Single)
                Me("Power") = value
            End Set
        End Property
    End Class

    Public Class MTUMinuteDataRow
        Inherits DefaultDataRow

        Protected Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>
        ''' Voltage and PF exist only in MTUMinuteDataDataTable, whose NewRowFromBuilder is the only
        ''' place this row type is created.
        ''' </summary>
        Public Property Voltage As Single
            Get
                Return Me("Voltage")
            End Get
            Set(ByVal value As Single)
                Me("Voltage") = value
            End Set
        End Property

        ''' <summary>
        ''' The value is stored as Single, like Voltage.
        ''' </summary>
        Public Property PF As Single
            Get
                Return Me("PF")
            End Get
            Set(ByVal value As Single)
                Me("PF") = value
            End Set
        End Property
    End Class

    Public Class MTUBPeriodDataRow
        Inherits DefaultDataRow

        Protected Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>
        ''' These charge properties need the columns that only MTUBPeriodDataDataTable adds.
        ''' </summary>
        Public Property MinCharge As Decimal
            Get
                Return Me("MinCharge")
            End Get
            Set(ByVal value As Decimal)
                Me("MinCharge") = value
            End Set
        End Property

        Public Property FixedCharge As Decimal
            Get
                Return Me("FixedCharge")
            End Get
            Set(ByVal value As Decimal)
                Me("FixedCharge") = value
            End Set
        End Property

        Public Property DemandCharge As Decimal
            Get
                Return Me("DemandCharge")
            End Get
            Set(ByVal value As Decimal)
                Me("DemandCharge") = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other charges, this property is a Single rather than a Decimal.
        ''' </summary>
        Public Property DemandChargePPA As Single
            Get
                Return Me("DemandChargePPA")
            End Get
            Set(ByVal value As Single)
                Me("DemandChargePPA") = value
            End Set
        End Property

        ''' <summary>
        ''' This is a Date column separate from the row's own TimeStamp.
        ''' </summary>
        Public Property DemandChargeTime As Date
            Get
                Return Me("DemandChargeTime")
            End Get
            Set(ByVal value As Date)
                Me("DemandChargeTime") = value
            End Set
        End Property

        ''' <summary>
        ''' The stored value must fit in a Byte; the setter's parameter type already enforces that.
        ''' </summary>
        Public Property DemandChargeTOU As Byte
            Get
                Return Me("DemandChargeTOU")
            End Get
            Set(ByVal value As Byte)
                Me("DemandChargeTOU") = value
            End Set
        End Property
    End Class

    Public Class HistoryDataRow
        Inherits HistoryRowBase

        Protected Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>
        ''' Reads and writes the Energy column, which exists only in HistoryDataDataTable.
        ''' </summary>
        Public Property Energy As Single
            Get
                Return Me("Energy")
            End Get
            Set(ByVal value As Single)
                Me("Energy") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The event argument types that the row change delegates in DataSet2.Designer.vb name.
    ''' </summary>
    Public Class DefaultDataRowChangeEvent
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' Like DefaultDataRowChangeEvent, these classes add nothing to EventArgs and carry no row or
    ''' action.
    ''' </summary>
    Public Class TED_minDataRowChangeEvent
        Inherits EventArgs
    End Class

    Public Class TED_hourDataRowChangeEvent
        Inherits EventArgs
    End Class

    Public Class TED_monthDataRowChangeEvent
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' This class carries no data either.
    ''' </summary>
    Public Class MTUBPeriodDataRowChangeEvent
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' This class carries no data either.
    ''' </summary>
    Public Class MTUMinuteDataRowChangeEvent
        Inherits EventArgs
    End Class
End Class
