Namespace Global.sys_ConData
    ' The program's data access, on the SQLite file that the connection string "sys_ConData" of the
    ' running program's config file names. Values go in as @p0, @p1, ...
    Public Class sys_ConData
        ''' <summary>
        ''' cn stays open for the object's lifetime; tr, while set, joins every command built
        ''' afterwards; cmd holds the one command that Add_NewCommand prepares for Get_NewCommand.
        ''' </summary>
        Private cn As SqliteConnection
        Private tr As SqliteTransaction
        Private cmd As SqliteCommand

        Public Sub New()
            cn = New SqliteConnection(ConfigurationManager.ConnectionStrings("sys_ConData").ConnectionString)
            cn.Open()
        End Sub

        Private Function NewCommand(ByVal sql As String, ByVal values() As Object) As SqliteCommand
            ' tr is Nothing outside a transaction; inside one, every statement between
            ' BeginTransaction and CommitTransaction or RollBackTransaction is committed or undone
            ' together.
            Dim c As New SqliteCommand(sql, cn, tr)
            For i As Integer = 0 To values.Length - 1
                ' Values are named by position, so the third becomes @p2; the SQL may use a name
                ' more than once, as SetFormatGrid's union does with @p0 and @p1.
                c.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return c
        End Function

        Public Function ExecQuery_ReturnTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim t As New DataTable
            Using a As New SqliteDataAdapter(NewCommand(sql, values))
                a.Fill(t)
            End Using
            Return t
        End Function

        Public Sub ExecNonQuery(ByVal sql As String, ByVal ParamArray values() As Object)
            NewCommand(sql, values).ExecuteNonQuery()
        End Sub

        Public Sub BeginTransaction()
            tr = cn.BeginTransaction()
        End Sub

        Public Sub CommitTransaction()
            tr.Commit()
            tr = Nothing
        End Sub

        Public Sub RollBackTransaction()
            ' With no transaction open it only clears tr, so it can run in a catch block whichever
            ' step failed.
            If tr IsNot Nothing Then tr.Rollback()
            tr = Nothing
        End Sub

        Public Sub Add_NewCommand(ByVal sql As String, ByVal n As Integer)
            cmd = NewCommand(sql, {})
            cmd.CommandTimeout = n
        End Sub

        Public Function Get_NewCommand() As SqliteCommand
            Return cmd
        End Function

        Public Sub UpdateTable(ByVal c As SqliteCommand, ByVal t As DataTable)
            Using a As New SqliteDataAdapter(c), b As New SqliteCommandBuilder(a)
                ' The builder derives insert, update and delete commands from the select in c;
                ' Update then writes each added, changed or deleted row of t.
                a.Update(t)
            End Using
        End Sub
    End Class
End Namespace
