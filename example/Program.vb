' The main program's part: opens fCounter on the database of App.config for the user given first.
Module Program
    Sub Main(ByVal args() As String)
        System.Windows.Forms.Application.Run(New sys_COUNTER.fCounter(New sys_ConData.sys_ConData, If(args.Length > 0, args(0), "")))
    End Sub
End Module
