''' <summary>
''' Value-type records pairing a timestamp with Single power and cost readings; the second form adds
''' volts and PF, and the third drops strMTU in favour of Decimal charges.
''' </summary>
Public Structure NewHistory
    Public strMTU As String
    Public dtTime As Date
    Public sngPower As Single
    Public sngCost As Single
End Structure

Public Structure NewMinHistory
    Public strMTU As String
    Public dtTime As Date
    Public sngPower As Single
    Public sngCost As Single
    Public sngVolts As Single
    Public sngPF As Single
End Structure

Public Structure NewMonthHistory
    Public dtTime As Date
    Public sngPower As Single
    Public sngCost As Single
    Public decMinCharge As Decimal
    Public decFixedCharge As Decimal
    Public decDemandCharge As Decimal
    Public sngDemandChargePPA As Single
    ''' <summary>
    ''' A time for the demand charge, kept apart from the record's own dtTime.
    ''' </summary>
    Public dtDemandChargeTime As Date
    Public bytDemandChargeTOU As Byte
End Structure
