Imports System.Data.SqlClient

''' <summary>
''' The area and city master of the customer forms: CustSearch "CUSTOMERAREA" adds an area,
''' "CUSTOMERCITY" a city, to Params, where the customer forms look them up.
''' </summary>
Public Class frmarea
    Inherits Form
    Friend WithEvents Label1 As New Label, TxtName As New TextBox, CmdSave As New Button, CmdExit As New Button

    ''' <summary>
    ''' The layout is built in code; TxtName upper-cases typed text, and AcceptButton makes Enter
    ''' run CmdSave_Click.
    ''' </summary>
    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog : StartPosition = FormStartPosition.CenterScreen : ClientSize = New Size(330, 100)
        Label1.SetBounds(12, 15, 60, 20) : TxtName.SetBounds(80, 12, 235, 22) : TxtName.CharacterCasing = CharacterCasing.Upper
        CmdSave.SetBounds(140, 55, 85, 28) : CmdSave.Text = "&SAVE" : CmdExit.SetBounds(230, 55, 85, 28) : CmdExit.Text = "&EXIT"
        Controls.AddRange({Label1, TxtName, CmdSave, CmdExit}) : AcceptButton = CmdSave
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSave.Click
        If Trim(TxtName.Text) = "" Then MsgBox("Invalid " & Label1.Text) : TxtName.Focus() : Exit Sub
        ' CustSearch "CUSTOMERCITY" writes the City column; any other value, "CUSTOMERAREA"
        ' included, writes Area, and only these two literals reach the SQL text.
        Dim Col As String = IIf(CustSearch = "CUSTOMERCITY", "City", "Area")
        ' A name already on a row whose Active is null or not 'N' is skipped, yet still reports
        ' "Saved"; a name found only on 'N' rows is inserted as a new active row.
        Dim Cmd As New SqlCommand("if not exists(select * from Params where " & Col & "=@Name and isnull(Active,'')<>'N') insert into Params(" & Col & ",Active) values(@Name,'Y')", MainCon)
        Cmd.Parameters.AddWithValue("@Name", Trim(TxtName.Text))
        Reopen(MainCon) : Cmd.ExecuteNonQuery()
        ' The form stays open with an empty box, ready for the next name.
        MsgBox("Saved") : TxtName.Text = "" : TxtName.Focus()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        Close()
    End Sub
End Class
