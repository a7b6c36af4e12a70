Namespace Global.sg_Sercurity
    ' The program's security: captions of a form's controls per language (sys_Language), and what
    ' a user may use on a form (sys_Permission).
    Public Class sg_Sercurity
        Private o As sys_ConData.sys_ConData
        Private user, lang As String

        ''' <summary>
        ''' user picks the sys_Permission rows, lang is the language aaSave_Control writes under;
        ''' aaSet_Control takes its language as an argument instead.
        ''' </summary>
        Public Sub New(ByVal o_ As sys_ConData.sys_ConData, ByVal user_ As String, ByVal lang_ As String)
            o = o_
            user = user_
            lang = lang_
        End Sub

        Public Sub aaSave_Control(ByVal f As Form)
            ' Puts the form itself ahead of its direct controls, so the form's caption is stored
            ' with its own name as ControlName; controls nested inside panels or other containers
            ' are not visited.
            For Each c As Control In New Control() {f}.Concat(f.Controls.Cast(Of Control))
                ' insert or ignore skips a row that clashes with one already stored, so a caption
                ' edited in the table survives a second save, as
                ' CtrlAltFStoresTheCaptionsAndKeepsEditedOnes relies on.
                o.ExecNonQuery("insert or ignore into sys_Language values (@p0, @p1, @p2, @p3)", f.Name, c.Name, lang, c.Text)
            Next
        End Sub

        Public Sub aaSet_Control(ByVal f As Form, ByVal lg As String)
            For Each r As DataRow In o.ExecQuery_ReturnTable("select ControlName, Caption from sys_Language where FormName = @p0 and Lang = @p1", f.Name, lg).Rows
                ' A row whose ControlName equals the form's name sets the form's own caption; any
                ' other name is looked up among the direct controls, and a name with no match
                ' gives Nothing and is skipped.
                Dim c As Control = If(r(0) = f.Name, f, f.Controls(r(0)))
                If c IsNot Nothing Then c.Text = r(1)
            Next
        End Sub

        Public Sub aaSetPermission(ByVal f As Form)
            For Each r As DataRow In o.ExecQuery_ReturnTable("select ControlName, Allow from sys_Permission where UserName = @p0 and FormName = @p1", user, f.Name).Rows
                Dim c As Control = f.Controls(r(0))
                ' Allow converts to Boolean, so 0 disables and any nonzero value enables; controls
                ' with no row for this user keep their state.
                If c IsNot Nothing Then c.Enabled = r(1)
            Next
        End Sub
    End Class

    ' Lists the stored captions of a form for editing, and saves the edits.
    Public Class frmLanguage
        Inherits Form
        Private o As sys_ConData.sys_ConData
        Private t As DataTable

        Public Sub New(ByVal o_ As sys_ConData.sys_ConData, ByVal f As Form)
            o = o_
            ' FormName must equal the form's name exactly, so captions kept under a grid key such
            ' as fCounter.g are not listed, as F11EditsTheCaptionsOfTheForm shows; rows of every
            ' language come back.
            t = o.ExecQuery_ReturnTable("select ControlName, Lang, Caption, FormName from sys_Language where FormName = @p0", f.Name)
            Dim btnSave As New Button With {.Text = "Lưu", .Dock = DockStyle.Bottom}
            AddHandler btnSave.Click, AddressOf btnSave_Click
            Controls.Add(New DataGridView With {.DataSource = t, .Dock = DockStyle.Fill})
            Controls.Add(btnSave)
            Text = f.Text
        End Sub

        Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs)
            Try
                ' Commits the cell still being edited into t, otherwise the last typed value would
                ' be left out of the update.
                BindingContext(t).EndCurrentEdit()
                ' The command builder in UpdateTable derives the insert, update and delete
                ' commands from this select over sys_Language.
                o.Add_NewCommand("select * from sys_Language", 0)
                o.UpdateTable(o.Get_NewCommand, t)
                Close()
            Catch ex As Exception
                ' On failure the form stays open, with the edits still in t.
                MessageBox.Show("Lỗi:" & ex.Message)
            End Try
        End Sub
    End Class
End Namespace
