' Loads the sys_Counter rows into dtItem, binds them to g for editing, and writes the edited table
' back to the database. Each constructor stores a sys_ConData in the shared sys_mCounter.o and
' then builds sys_mCounter.sec from it, so o must be set before sec. On load, GetData fills and
' formats g, and then sec applies permissions and control settings. btnF4_Click saves dtItem
' inside a transaction, and the KeyDown handler maps F1, F4, F11 and Esc to the button handlers.
Imports sys_Utility.sys_Utility
Public Class fCounter
    Public dtItem As DataTable
    ''' <summary>
    ''' Stays empty unless the three-argument constructor supplies it, so the other constructors
    ''' pass an empty user to sg_Sercurity.
    ''' </summary>
    Dim strUser As String = ""
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        sys_mCounter.o = New sys_ConData.sys_ConData
        dtItem = New DataTable

        sys_mCounter.sec = New sg_Sercurity.sg_Sercurity(sys_mCounter.o, strUser, "v")
    End Sub

    Public Sub New(ByVal obj_ As sys_ConData.sys_ConData)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        sys_mCounter.o = obj_
        dtItem = New DataTable

        sys_mCounter.sec = New sg_Sercurity.sg_Sercurity(sys_mCounter.o, strUser, "v")
    End Sub

    Public Sub New(ByVal obj_ As sys_ConData.sys_ConData, ByVal strUser_ As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        sys_mCounter.o = obj_
        dtItem = New DataTable
        strUser = strUser_
        sys_mCounter.sec = New sg_Sercurity.sg_Sercurity(sys_mCounter.o, strUser, "v")
    End Sub

    Public Sub GetData()
        Try
            ' The old table is cleared and then replaced by the query result. Errors are rethrown,
            ' so fCounter_Load shows them.
            dtItem.Rows.Clear()

            dtItem = sys_mCounter.o.ExecQuery_ReturnTable("select * from sys_Counter")

            g.DataSource = dtItem
            FormatGrid()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub FormatGrid()
        Dim i As Integer
        Try
            SetFormatGrid(g, "fCounter.g", sys_mCounter.o, sys_mCounter.lg)
            ' The loop starts at 1, so column 0 is skipped. A width from 0 to 2 after the saved
            ' layout is applied becomes 0, so a column of width 2 is hidden and one of width 3 is
            ' kept.
            For i = 1 To g.Cols.Count - 1
                If g.Cols(i).Width >= 0 And g.Cols(i).Width < 3 Then
                    g.Cols(i).Width = 0
                End If
            Next
            ' These column names must be in the query result. If one is not, the exception is
            ' caught below and the format message is shown.
            g.Cols("MaCongTo").AllowEditing = False
            g.Cols("DoiTuong").AllowEditing = False
            g.Cols("KyHieuThang").AllowEditing = False
            g.Cols("KyHieuNam").AllowEditing = False

        Catch ex As Exception
            MsgBox("Không lấy được định dạng lưới:" & ex.Message)
        End Try
    End Sub

    Private Sub btnF4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF4.Click
        Try
            ' The select command is registered before UpdateTable so that dtItem's changes can be
            ' written against sys_Counter. Any failure rolls back, so no partial save is
            ' committed.
            sys_mCounter.o.BeginTransaction()
            sys_mCounter.o.Add_NewCommand("select * from sys_Counter", 0)
            sys_mCounter.o.UpdateTable(sys_mCounter.o.Get_NewCommand, dtItem)
            sys_mCounter.o.CommitTransaction()
            MsgBox("Lưu thành công!", MsgBoxStyle.Information, "Thong Bao")
        Catch ex As Exception
            sys_mCounter.o.RollBackTransaction()
            MessageBox.Show("Lỗi:" & ex.Message)
        End Try
    End Sub

    Private Sub btnESC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnESC.Click
        Me.Close()
    End Sub

    Private Sub btnF1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF1.Click
        Try
            ' The help path is relative to the current working directory and is named after the
            ' form's Name. If the file cannot be started, a "not yet updated" message is shown.
            System.Diagnostics.Process.Start("Help\" & Me.Name & ".pdf")
        Catch ex As Exception
            MessageBox.Show("Hướng dẫn sử dụng cho " & Me.Text & " chưa cập nhật!", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btnF11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnF11.Click

        Dim frmNN As New sg_Sercurity.frmLanguage(sys_mCounter.o, Me)
        frmNN.Show()

    End Sub

    Private Sub fCounter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+Alt+G saves g's layout under the same "fCounter.g" key that FormatGrid reads
            ' back. The plain keys call the button handlers with Nothing, which those handlers
            ' never read.
            If e.Alt And e.Control And e.KeyCode = Keys.F Then
                sys_mCounter.sec.aaSave_Control(Me)
            ElseIf e.Alt And e.Control And e.KeyCode = Keys.G Then
                SaveFormatGrid(g, "fCounter.g", sys_mCounter.o)

            ElseIf e.KeyCode = Keys.F1 Then
                btnF1_Click(Nothing, Nothing)
            ElseIf e.KeyCode = Keys.F4 Then
                btnF4_Click(Nothing, Nothing)
            ElseIf e.KeyCode = Keys.F11 Then
                btnF11_Click(Nothing, Nothing)
            ElseIf e.KeyCode = Keys.Escape Then
                btnESC_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & ex.Message)
        End Try

    End Sub

    Private Sub fCounter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            GetData()
            ' This shares the Try with GetData, so a load failure also skips the permission and
            ' control setup.
            sys_mCounter.sec.aaSetPermission(Me)
            sys_mCounter.sec.aaSet_Control(Me, "v")
        Catch ex As Exception
            MsgBox("Không lấy được dữ liệu:" & ex.Message)
        End Try
    End Sub

    Private Sub g_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles g.Click
        Try
            ' ResetThang and ResetNam are kept exclusive per row. For example, ticking ResetThang
            ' while ResetNam is True sets ResetNam to False. Unticking one leaves the other
            ' unchanged.
            If g.Cols(g.Col).Name.ToLower() = "ResetThang".ToLower() Then
                If g.Item(g.Row, "ResetThang") = True Then
                    g.Item(g.Row, "ResetNam") = False
                End If

            ElseIf g.Cols(g.Col).Name.ToLower() = "ResetNam".ToLower() Then
                If g.Item(g.Row, "ResetNam") = True Then
                    g.Item(g.Row, "ResetThang") = False
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("Lỗi:" & ex.Message)
        End Try
    End Sub

End Class
