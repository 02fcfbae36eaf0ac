''' <summary>
''' Pairs the string SimSettingNamee with the Object field ObjSimSettingNamee, which can hold any
''' value.
''' </summary>
Public Class DictMasterSimSetting
    Public SimSettingNamee As String
    Public ObjSimSettingNamee As Object

End Class
