' fCounter's jobs on a new test.db (App.config) each. sys_mCounter is shared: the tests run one at a time.
Public Class fCounterTests
    Private o As sys_ConData.sys_ConData

    Public Sub New()
        ' Each test starts from an empty database: the file is deleted before the connection
        ' creates it again, then one ExecNonQuery runs the schema and writes two counters, PX
        ' first and PN second.
        IO.File.Delete("test.db")
        o = New sys_ConData.sys_ConData
        o.ExecNonQuery(IO.File.ReadAllText("schema.sql") & "insert into sys_Counter values ('PX', 'Phieu xuat', 'X', 'N', 1, 0), ('PN', 'Phieu nhap', 'N', 'Y', 0, 1);")
    End Sub

    Private Function Open(Optional ByVal f As fCounter = Nothing) As fCounter
        ' Without a form, opens one for user u1 on the test's own connection, so the form sees
        ' what o writes.
        f = If(f, New fCounter(o, "u1"))
        f.Show()
        Return f
    End Function

    Private Function Grid(ByVal f As Form) As sg_Controls.sg_Grid
        Return f.Controls("g")
    End Function

    Private Function Query(ByVal sql As String) As Object
        Return o.ExecQuery_ReturnTable(sql).Rows(0)(0)
    End Function

    Private Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        ' Calls a protected On... method of Control through reflection, which raises the event as
        ' user input would, with no message loop needed.
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Private Sub Press(ByVal f As Form, ByVal k As Keys)
        Raise(f, "OnKeyDown", New KeyEventArgs(k))
    End Sub

    ' Does act and closes the message box it shows; returns that box's text.
    Private Function Msg(ByVal act As Action) As String
        Dim text As String = Nothing
        ' The timer fires only while act is showing a modal message box, whose own message loop
        ' runs Tick; text is read from a private field of the box's form before closing it, and
        ' stays Nothing if no box appeared.
        Using t As New Timer With {.Interval = 50, .Enabled = True}
            AddHandler t.Tick, Sub()
                                   Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) TypeName(x) = "MessageBoxForm")
                                   If box Is Nothing Then Return
                                   text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                                   box.Close()
                               End Sub
            act()
        End Using
        Return text
    End Function

    <Fact> Public Sub OpenShowsTheCountersThroughEachConstructor()
        For Each f As fCounter In {New fCounter(), New fCounter(o), New fCounter(o, "u1")}
            Dim g = Grid(Open(f))
            ' Row 2 is PN because it was inserted second; of the six data columns only the last
            ' two, the reset ticks, may be edited.
            Assert.Equal("PN", g.Item(2, "MaCongTo"))
            Assert.Equal({False, False, False, False, True, True}, Enumerable.Range(1, g.Cols.Count - 1).Select(Function(i) g.Cols(i).AllowEditing))
        Next
        o.ExecNonQuery("drop table sys_Counter")
        ' With sys_Counter dropped the load fails, and the form must report it in a message box
        ' rather than throw.
        Assert.StartsWith("Không lấy được dữ liệu:", Msg(Sub() Open()))
    End Sub

    <Fact> Public Sub SaveWritesTheEditsInOneTransaction()
        Dim f = Open()
        Grid(f).Item(2, "ResetThang") = True
        f.dtItem.Rows(0).Delete()
        f.dtItem.Rows.Add("PT", "Phieu thu", "T", "N")
        Assert.Equal("Lưu thành công!", Msg(Sub() Press(f, Keys.F4)))
        ' PX is gone, PN's ticked ResetThang reads 1 and PT, added without reset values, reads 0.
        Assert.Equal("PN1,PT0", Query("select group_concat(x) from (select MaCongTo || ResetThang as x from sys_Counter order by 1)"))
        f.dtItem.Rows(0).Delete()
        f.dtItem.Rows.Add("PT")
        Assert.StartsWith("Lỗi:", Msg(Sub() f.btnF4.PerformClick()))
        ' Adding a second PT must fail, and the count staying at 2 shows the delete made before
        ' the failing insert was undone with it.
        Assert.Equal(2L, Query("select count(*) from sys_Counter"))
    End Sub

    <Fact> Public Sub EscAndTheCloseButtonClose()
        Dim f = Open()
        Press(f, Keys.Escape)
        ' Closing a shown modeless form disposes it, so IsDisposed proves the form closed.
        Assert.True(f.IsDisposed)
        f = Open()
        f.btnESC.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    <Fact> Public Sub HelpWithoutItsFileSaysSo()
        ' No help file exists for this form, so F1 must name the form's caption in the not-updated
        ' message.
        Assert.Equal("Hướng dẫn sử dụng cho THIET LAP BO DEM TU TANG chưa cập nhật!", Msg(Sub() Press(Open(), Keys.F1)))
    End Sub

    ' Clicks the cell as the mouse does: the tick toggles, then the grid's Click comes.
    Private Sub Tick(ByVal g As sg_Controls.sg_Grid, ByVal row As Integer, ByVal col As String)
        ' Aims at the cell's centre so the grid's hit test lands on it; row is 1-based as in the
        ' grid's Item, hence row - 1.
        Dim r = g.GetCellDisplayRectangle(g.Columns(col).Index, row - 1, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
        ' The stub grid holds back OnClick until OnMouseUp has committed the tick, so the Click
        ' handler sees the new value.
        For Each m In {"OnMouseDown", "OnClick", "OnMouseClick", "OnMouseUp"}
            Raise(g, m, e)
        Next
    End Sub

    <Fact> Public Sub TickingOneResetClearsTheOther()
        Dim f = Open()
        Tick(Grid(f), 2, "ResetThang")
        ' PX starts with ResetThang 1 and PN with ResetNam 1, so ticking PN's ResetThang must
        ' clear its ResetNam, and ticking PX's ResetNam must clear its ResetThang.
        Tick(Grid(f), 1, "ResetNam")
        Assert.Equal({True, False, False, True}, {f.dtItem.Rows(1)("ResetThang"), f.dtItem.Rows(1)("ResetNam"), f.dtItem.Rows(0)("ResetThang"), f.dtItem.Rows(0)("ResetNam")})
        ' A second tick turns PX's ResetNam off and leaves both of its resets False.
        Tick(Grid(f), 1, "ResetNam")
        Assert.Equal({False, False}, {f.dtItem.Rows(0)("ResetThang"), f.dtItem.Rows(0)("ResetNam")})
    End Sub

    <Fact> Public Sub CtrlAltGKeepsTheWidthsForTheNextOpen()
        Dim f = Open()
        ' Setting Width records 150 through the stub's width tracking; Ctrl+Alt+G must store it
        ' under fCounter.g for a new form to read back.
        Grid(f).Columns("DoiTuong").Width = 150
        Press(f, Keys.Control Or Keys.Alt Or Keys.G)
        Assert.Equal(150, Grid(Open()).Cols("DoiTuong").Width)
    End Sub

    <Fact> Public Sub AStoredWidthBelow3HidesItsColumn()
        o.ExecNonQuery("insert into sys_FormatGrid values ('fCounter.g', 'MaCongTo', 2), ('fCounter.g', 'DoiTuong', -1), ('fCounter.g', 'KyHieuThang', 3)")
        Dim g = Grid(Open())
        ' Stored 2 gives 0 and hides the column, -1 stays the default width, and 3, the lowest
        ' kept, is applied as is.
        Assert.Equal({0, -1, 3}, {g.Cols("MaCongTo").Width, g.Cols("DoiTuong").Width, g.Cols("KyHieuThang").Width})
        Assert.False(g.Columns("MaCongTo").Visible)
    End Sub

    <Fact> Public Sub AStoredCaptionForVHeadsItsColumn()
        o.ExecNonQuery("insert into sys_Language values ('fCounter.g', 'DoiTuong', 'v', 'Đối tượng'), ('fCounter.g', 'KyHieuNam', 'e', 'Year')")
        Dim g = Grid(Open())
        ' Only the caption for language v is applied; the 'e' row leaves KyHieuNam headed by its
        ' column name.
        Assert.Equal({"Đối tượng", "KyHieuNam"}, {g.Columns("DoiTuong").HeaderText, g.Columns("KyHieuNam").HeaderText})
    End Sub

    <Fact> Public Sub CtrlAltFStoresTheCaptionsAndKeepsEditedOnes()
        Dim f = Open()
        Press(f, Keys.Control Or Keys.Alt Or Keys.F)
        o.ExecNonQuery("update sys_Language set Caption = 'Ghi' where ControlName = 'btnF4'")
        Press(f, Keys.Control Or Keys.Alt Or Keys.F)
        ' The second press must keep the edited Ghi; the form and each of its direct controls are
        ' stored with their current captions, empty ones included.
        Assert.Equal("btnESC=Ðóng,btnF11=,btnF1=,btnF4=Ghi,fCounter=THIET LAP BO DEM TU TANG,g=", Query("select group_concat(x) from (select ControlName || '=' || Caption as x from sys_Language where FormName = 'fCounter' and Lang = 'v' order by 1)"))
    End Sub

    <Fact> Public Sub AStoredCaptionShowsOnTheNextOpen()
        o.ExecNonQuery("insert into sys_Language values ('fCounter', 'fCounter', 'v', 'Bộ đếm'), ('fCounter', 'btnF4', 'v', 'Ghi'), ('fCounter', 'btnESC', 'e', 'Close')")
        Dim f = Open()
        ' btnESC's caption is stored only for 'e', so it keeps its own text Ðóng.
        Assert.Equal({"Bộ đếm", "Ghi", "Ðóng"}, {f.Text, f.btnF4.Text, f.btnESC.Text})
    End Sub

    <Fact> Public Sub AUserDeniedSaveFindsItDisabled()
        o.ExecNonQuery("insert into sys_Permission values ('u1', 'fCounter', 'btnF4', 0)")
        Assert.False(Open().btnF4.Enabled)
        ' u2 has no sys_Permission row, so its btnF4 keeps its enabled state.
        Assert.True(Open(New fCounter(o, "u2")).btnF4.Enabled)
    End Sub

    <Fact> Public Sub F11EditsTheCaptionsOfTheForm()
        o.ExecNonQuery("insert into sys_Language values ('fCounter', 'btnF4', 'v', 'Lưu'), ('fCounter.g', 'DoiTuong', 'v', 'Đối tượng')")
        Press(Open(), Keys.F11)
        Dim l = Application.OpenForms.OfType(Of sg_Sercurity.frmLanguage).Single()
        Dim dg = l.Controls.OfType(Of DataGridView).Single()
        ' Only the btnF4 row has FormName fCounter; row 1 is the grid's empty new row, so the
        ' fCounter.g caption is absent.
        Assert.Equal({"btnF4", Nothing}, {dg(0, 0).Value, dg(0, 1).Value})
        dg(2, 0).Value = "Ghi"
        ' The form's one button must write the edited caption back to sys_Language.
        l.Controls.OfType(Of Button).Single().PerformClick()
        Assert.Equal("Ghi", Query("select Caption from sys_Language where ControlName = 'btnF4'"))
    End Sub
End Class
