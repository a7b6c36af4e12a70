Namespace Global.sys_Utility
    ' The program's shared helpers: a grid's column widths under a key, and its captions per language.
    Public Module sys_Utility
        Public Sub SetFormatGrid(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal key As String, ByVal o As sys_ConData.sys_ConData, ByVal lg As String)
            ' Starts at 1 because column 0 is the grid's fixed header column.
            For i As Integer = 1 To g.Cols.Count - 1
                ' The union gives stored widths in column 0 and captions for language lg in column
                ' 1, each row filling only one; for DoiTuong with width 150 and a 'v' caption, two
                ' rows come back and both are applied.
                For Each r As DataRow In o.ExecQuery_ReturnTable("select Width, null from sys_FormatGrid where GridName = @p0 and ColName = @p1 " & _
                        "union all select null, Caption from sys_Language where FormName = @p0 and ControlName = @p1 and Lang = @p2", key, g.Cols(i).Name, lg).Rows
                    If Not IsDBNull(r(0)) Then g.Cols(i).Width = r(0)
                    If Not IsDBNull(r(1)) Then g.Cols(i).Caption = r(1)
                Next
            Next
        End Sub

        Public Sub SaveFormatGrid(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal key As String, ByVal o As sys_ConData.sys_ConData)
            For i As Integer = 1 To g.Cols.Count - 1
                ' insert or replace overwrites the earlier width of the same grid and column, so
                ' the last save wins.
                o.ExecNonQuery("insert or replace into sys_FormatGrid values (@p0, @p1, @p2)", key, g.Cols(i).Name, g.Cols(i).Width)
            Next
        End Sub
    End Module
End Namespace
