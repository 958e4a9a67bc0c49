''' <summary>
''' Four spans ordered minute to month, with implicit values zero through three.
''' </summary>
Public Enum dataDuration
    minute
    hour
    day
    month
End Enum
