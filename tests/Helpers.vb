<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Answers the program's message boxes and save dialog as a user would, and sets up rows on the stand-in server.
Module Helpers
    Public ReadOnly Messages As New List(Of String)
    Private Replies As Queue(Of String)
    Private Handled As Form
    Private WithEvents Ticker As Timer

    ' The buttons to press where a box asks, in order; a save dialog takes a file name or "Cancel".
    ' A box with an OK button gets OK.
    Sub Answer(ParamArray Buttons() As String)
        Messages.Clear()
        Replies = New Queue(Of String)(Buttons)
        If Ticker IsNot Nothing Then Ticker.Dispose()
        Ticker = New Timer With {.Interval = 50}
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each Dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not Dialog.Modal OrElse Dialog Is Handled Then Continue For
            Handled = Dialog
            Dim Buttons = Dialog.Controls.OfType(Of Button)()
            Dim Text = Dialog.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim Reply As String
            If Text Is Nothing Then
                Reply = Replies.Dequeue()
                If Reply <> "Cancel" Then
                    Dialog.Controls.OfType(Of ComboBox).First(Function(Box) Box.Text <> "").Text = Reply
                    Reply = "Save"
                End If
            Else
                Messages.Add(CStr(Text.GetValue(Dialog)))
                Reply = If(Buttons.Any(Function(B) B.Text = "OK"), "OK", Replies.Dequeue())
            End If
            Buttons.First(Function(B) B.Text = Reply).PerformClick()
        Next
    End Sub

    ' FrmMain shown with an option, the stand-in server and a database chosen.
    Function OpenMain(ByVal Opt As String, ByVal Database As String) As FrmMain
        Dim Main As New FrmMain
        Main.Show()
        Main.TxtIP.Text = "127.0.0.1"
        If Opt = "POS" Then Main.OptPOS.Checked = True Else Main.OptMaster.Checked = True
        Main.CboDataBase.SelectedItem = Database
        Return Main
    End Function

    ' Runs a statement as sa, with its values as parameters; returns the first column of its rows.
    Function Sql(ByVal Database As String, ByVal Statement As String, ParamArray Values() As Object) As List(Of Object)
        Sql = New List(Of Object)
        Using Cn As New NpgsqlConnection("Host=127.0.0.1;Username=sa;Password=YOUR_SA_PASSWORD;Database=" & Database),
              Command As New NpgsqlCommand(Statement, Cn)
            For Each Value As Object In Values
                Command.Parameters.Add(New NpgsqlParameter With {.Value = Value})
            Next
            Cn.Open()
            Using Reader As NpgsqlDataReader = Command.ExecuteReader()
                While Reader.Read()
                    Sql.Add(Reader(0))
                End While
            End Using
        End Using
    End Function
End Module
