''' <summary>
''' Declares two enumerations of named integer codes and three timeout defaults held as public
''' writable fields, so assigning one changes it program-wide.
''' </summary>
Public Module ConnectionDefaults
    Enum Com01Err
        Ok = 0
        Inv = 15
        ArgErr = -50
        Err = -255
        ChkErr = -254
        PrKeyErr = -253
        LockErr = -252
    End Enum
    Enum genmDBServerFl
        Local = 0
        Cloud = 1
        Self = 2
    End Enum
    Public C_cnnTimeout As Integer = 180
    Public C_sqlTimeout As Integer = 90
    Public C_lockTimeout As Integer = 9000
End Module
