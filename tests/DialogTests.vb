' Each job of the dialog, run as the example runs it: a real Dia_受注検索 shown on the display, talking to the SQL
' Server stand-in that run.sh starts with the sample data, with keys pressed through the X server.
Public Class DialogTests

    Private Shared ReadOnly Connection As String = Environment.GetEnvironmentVariable("PELNOTRA_CONNECTION")
    Private ReadOnly boxes As New List(Of String)       'the titles of the message boxes that the dialog showed
    Private closedByUser As Boolean

    ' Shows the dialog as a caller does and, while it is active, takes the steps of the user one at a time; then
    ' closes it if it is still open. Message boxes are closed as they come, their titles kept in boxes.
    Private Function Open(ByVal company As Integer, ByVal sort As Integer, ByVal ParamArray steps As Action(Of Dia_受注検索)()) As Dia_受注検索
        Dim dlg As New Dia_受注検索
        dlg.ConnectionString = Connection
        dlg.会社CD = company
        dlg.Sort = sort
        dlg.AppTitle = "テスト"
        Dim done = -1                                   'steps taken; -1 until the dialog is shown
        AddHandler dlg.Shown, Sub() done = 0
        Dim timer As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler dlg.FormClosing, Sub() closedByUser = timer.Enabled
        AddHandler timer.Tick, Sub()
                                   Dim box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f IsNot dlg)
                                   If box IsNot Nothing Then
                                       boxes.Add(box.Text)
                                       box.Close()
                                   ElseIf Form.ActiveForm Is dlg AndAlso done >= 0 Then
                                       If done < steps.Length Then
                                           done += 1
                                           steps(done - 1)(dlg)
                                       Else
                                           timer.Stop()
                                           dlg.Close()
                                       End If
                                   End If
                               End Sub
        dlg.ShowDialog()
        timer.Dispose()
        Return dlg
    End Function

    ' Presses keys as a user does, through the X server; the dialog handles them once the step is over.
    Private Sub Press(ByVal keys As String)
        Process.Start("xdotool", "key --delay 30 " & keys).WaitForExit()
    End Sub

    Private Function Find(ByVal dlg As Form, ByVal name As String) As Object
        Return dlg.Controls.Find(name, True)(0)
    End Function

    Private Function Column(ByVal dlg As Form, ByVal index As Integer) As String()
        Return CType(Find(dlg, "dgv_一覧"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(index).Value)).ToArray()
    End Function

    ' Adds an order of a company through the stand-in.
    Private Sub AddOrder(ByVal company As Integer, ByVal no As Integer, ByVal amount As Double)
        Using con As New SqlClient.SqlConnection(Connection), cmd As New SqlClient.SqlCommand("INSERT INTO D_09_受注 (会社CD, 受注年度, 受注NO, 受注日付, 得意先名, 受注税込合計) VALUES (@会社CD, 2026, @受注NO, 20260101, 'テスト', @受注税込合計)", con)
            cmd.Parameters.AddWithValue("@会社CD", company)
            cmd.Parameters.AddWithValue("@受注NO", no)
            cmd.Parameters.AddWithValue("@受注税込合計", amount)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub Open_ListsTheCompanysUndeletedOrders()
        Dim selected = False
        Dim dlg = Open(1, 0, Sub(d) selected = CType(Find(d, "dgv_一覧"), DataGridView).Rows(0).Selected)
        Assert.Equal("受注を選択して、【選択(F1)】ボタンをクリックしてください", Find(dlg, "lbl_Message").Text)
        Assert.NotNull(Find(dlg, "lbl_Message").Region)
        Assert.Equal("", Find(dlg, "txt_条件").Text)
        ' 105 is deleted and 102's flag is NULL; 104's staff has no record and 103's is not valid.
        Assert.Equal({"2026", "2026/05/10", "104", "木村建設", "", ""}, Enumerable.Range(0, 6).Select(Function(i) Column(dlg, i)(0)))
        Assert.Equal({"104", "103", "102", "101"}, Column(dlg, 2))
        Assert.Equal({"", "88,000", "5,500", "120,000"}, Column(dlg, 4))
        Assert.Equal({"", "", "佐藤 一郎", "鈴木 花子"}, Column(dlg, 5))
        Assert.Equal("登録件数　  4　件", Find(dlg, "lbl_登録件数").Text)
        Assert.True(selected)
    End Sub

    <Theory>
    <InlineData(1, "102,104,101,103")>
    <InlineData(2, "102,101,103,104")>
    Public Sub Sort_OrdersTheList(ByVal sort As Integer, ByVal expected As String)
        Assert.Equal(expected.Split(","c), Column(Open(1, sort), 2))
    End Sub

    <Theory>
    <InlineData("102", "Tab", "102")>
    <InlineData("山", "Return", "103,101")>
    <InlineData("コウギョウ", "Tab", "102")>
    Public Sub Search_QueriesAgainWhenTheChangedConditionIsLeft(ByVal text As String, ByVal leave As String, ByVal expected As String)
        Dim dlg = Open(1, 0, Sub(d)
                                 Find(d, "txt_条件").Text = text
                                 Press(leave)
                             End Sub)
        Assert.Equal(expected.Split(","c), Column(dlg, 2))
    End Sub

    <Fact>
    Public Sub Search_LeavingAnUnchangedConditionDoesNotQueryAgain()
        AddOrder(3, 301, 100)
        Dim counts As New List(Of Integer)
        Open(3, 0, Sub(d)
                       AddOrder(3, 302, 100)
                       Press("Tab")
                   End Sub,
                   Sub(d)
                       counts.Add(Column(d, 2).Length)
                       CType(Find(d, "txt_条件"), TextBox).Focus()
                       Press("x BackSpace Tab")
                   End Sub,
                   Sub(d) counts.Add(Column(d, 2).Length))
        Assert.Equal({1, 2}, counts)
    End Sub

    <Theory>
    <InlineData("F1")>
    <InlineData("double-click")>
    <InlineData("Return on the grid")>
    Public Sub Choose_ReturnsTheCurrentRowAndCloses(ByVal way As String)
        Dim dlg = Open(1, 0, Sub(d)
                                 Dim grid As DataGridView = Find(d, "dgv_一覧")
                                 grid.CurrentCell = grid(0, 2)
                                 If way = "double-click" Then
                                     GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(1, 2)})
                                 Else
                                     grid.Focus()
                                     Press(way.Split(" "c)(0))
                                 End If
                             End Sub)
        Assert.True(dlg.確定)
        Assert.Equal({2026, 102, 20260415}, {dlg.受注年度, dlg.受注NO, dlg.受注日付})
    End Sub

    <Fact>
    Public Sub Choose_DoesNothingWithoutRows_AndWarnsWithoutASelectedRow()
        Dim empty = Open(7, 0, Sub(d) Press("F1"))
        Assert.Empty(boxes)
        Dim unselected = Open(1, 0, Sub(d)
                                        CType(Find(d, "dgv_一覧"), DataGridView).ClearSelection()
                                        Press("F1")
                                    End Sub)
        Assert.Equal({"確認 - テスト"}, boxes)
        Assert.False(empty.確定 Or unselected.確定)
    End Sub

    <Theory>
    <InlineData("F12")>
    <InlineData("Escape")>
    Public Sub Close_ChoosesNothing(ByVal way As String)
        Dim dlg = Open(1, 0, Sub(d) Press(way))
        Assert.True(closedByUser)
        Assert.False(dlg.確定)
        Assert.Equal({0, 0, 0}, {dlg.受注年度, dlg.受注NO, dlg.受注日付})
    End Sub

    <Fact>
    Public Sub ValEx_GivesTheNumberOrZero()
        Dim dlg As New Dia_受注検索
        Assert.Equal(1234.5, dlg.ValEx("1234.5"))
        Assert.Equal(0, dlg.ValEx("山田"))
    End Sub

    <Fact>
    Public Sub Error_WhileReadingShowsAMessageAndKeepsTheRowsRead()
        AddOrder(9, 902, 100)
        AddOrder(9, 901, 1.0E+30)                       'beyond the range of money: the server fails on this row
        Dim dlg = Open(9, 0)
        Assert.Equal({"テスト"}, boxes)
        Assert.Equal({"902"}, Column(dlg, 2))
    End Sub

End Class
