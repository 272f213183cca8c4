' 受注検索ダイアログを呼び出す側の例
' 引数: 接続文字列 会社CD [Sort]。閉じた後に 確定, 受注年度, 受注NO, 受注日付 を1行に出力する。
Module Example

    Sub Main(ByVal args As String())
        Dim dlg As New Dia_受注検索
        dlg.ConnectionString = args(0)
        dlg.会社CD = CInt(args(1))
        If args.Length > 2 Then dlg.Sort = CInt(args(2))
        dlg.AppTitle = "受注検索の例"
        dlg.ShowDialog()
        Console.WriteLine("確定={0} 受注年度={1} 受注NO={2} 受注日付={3}", dlg.確定, dlg.受注年度, dlg.受注NO, dlg.受注日付)
        dlg.Dispose()
    End Sub

End Module
