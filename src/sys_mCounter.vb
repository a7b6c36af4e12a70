Module sys_mCounter
    Public o As sys_ConData.sys_ConData
    Public sec As sg_Sercurity.sg_Sercurity
    ' The language code, as fCounter hands it to security.
    Public lg As String = "v"
End Module
