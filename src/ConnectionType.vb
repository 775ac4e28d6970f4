''' <summary>
''' The kind of a connection, in the order of FormConnection's type combo indexes.
''' </summary>
Public Enum ConnectionType
    WEBSOLUTION = 0
    LMSOFTHOSTING = 1
    TRIAL = 2
    CUSTOM = 3
End Enum
