''' <summary>
''' A minute record of the history backup file: header, Unix timestamp, power (Wh), cost (cents),
''' voltage (decivolts), power factor, then the checksum in the last of its PackedLength bytes.
''' </summary>
Public Structure MTUMinHistory
    Public Header As Byte
    Public TimeStamp As UInt32
    Public Power As Int32
    Public Cost As Int32
    Public Voltage As UInt16
    Public PF As UInt16
    Public CheckSum As Byte

    Public ReadOnly Property PackedLength As ULong
        Get
            Return 18
        End Get
    End Property
End Structure

''' <summary>
''' An hour, day or Spyder record: header, Unix timestamp, power (Wh), cost (cents), checksum.
''' </summary>
Public Structure OtherHistory
    Public Header As Byte
    Public TimeStamp As UInt32
    Public Power As Int32
    Public Cost As Int32
    Public CheckSum As Byte

    Public ReadOnly Property PackedLength As ULong
        Get
            Return 14
        End Get
    End Property
End Structure

''' <summary>
''' A billing period record: the OtherHistory fields, then the charges (cents), demand price,
''' demand Unix time and time-of-use byte before the checksum.
''' </summary>
Public Structure MTUMonthHistory
    Public Header As Byte
    Public TimeStamp As UInt32
    Public Power As Int32
    Public Cost As Int32
    Public MinCharge As UInt32
    Public FixedCharge As UInt32
    Public DemandCharge As Int32
    Public DemandChargePPA As Int32
    Public DemandTimeStamp As UInt32
    Public DemandChargeTOU As Byte
    Public CheckSum As Byte

    Public ReadOnly Property PackedLength As ULong
        Get
            Return 35
        End Get
    End Property
End Structure
