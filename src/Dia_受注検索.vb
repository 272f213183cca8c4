' Searches one company's orders and lists them in a grid, and hands the chosen order's year,
' number and date back to the caller. The caller sets the connection string, title, sort and
' company code through write-only properties before showing the form. Load clears the search box
' and fills the list through Set_List. Editing the search box sets a change flag, and the list is
' queried again when focus leaves the box. F1, double-click or Enter on the grid copies the row
' into m_Local, sets 確定 and closes.
Imports System.Data.SqlClient

Public Class Dia_受注検索

#Region "定数定義部"
    ''列挙体宣言
    Private Enum enum列 As Integer
        ''' <summary>
        ''' These values are the grid's column indexes in Set_List and btnFunction_Click, and they
        ''' size the row array, so they must follow the grid's column order.
        ''' </summary>
        e年度 = 0
        e受注日付 = 1
        e受注No = 2
        e得意先名 = 3
        e受注金額 = 4
        e担当者 = 5
    End Enum
#End Region

#Region "構造体定義部"

    ''' <summary>
    ''' Holds the caller's inputs and the results read back after closing; isChangeFlg records edits
    ''' to the search box since the last list refresh.
    ''' </summary>
    Private Structure STRUCT_LOCA                   'ローカル構造体
        Dim isChangeFlg As Boolean                  '   変更フラグ
        Dim strConnectionString As String           '   DB接続文字列
        Dim strAppTitle As String                   '   プログラムタイトル
        Dim intSort As Integer                      '   ソート情報
        Dim int会社CD As Integer                    '   会社CD
        Dim int受注NO As Integer                    '   受注NO
        Dim int受注年度 As Integer                  '   受注年度
        Dim int受注日付 As Integer                  '   受注日付
        Dim bln確定 As Boolean                      '   確定ボタン押下フラグ
    End Structure

    Private m_Local As STRUCT_LOCA                  'ローカル構造体

    ''' <summary>
    ''' Set_List reads these inputs during Load, so they must be set before the form is shown.
    ''' </summary>
    Public WriteOnly Property ConnectionString() As String
        Set(ByVal strConnectionString As String)
            m_Local.strConnectionString = strConnectionString
        End Set
    End Property
    Public WriteOnly Property AppTitle() As String
        Set(ByVal strAppTitle As String)
            m_Local.strAppTitle = strAppTitle
        End Set
    End Property
    Public WriteOnly Property Sort() As Integer
        Set(ByVal intSort As Integer)
            m_Local.intSort = intSort
        End Set
    End Property
    Public WriteOnly Property 会社CD() As Integer
        Set(ByVal int会社CD As Integer)
            m_Local.int会社CD = int会社CD
        End Set
    End Property
    ''' <summary>
    ''' Stays at the constructor's 0 until a row is chosen; check 確定 first.
    ''' </summary>
    Public ReadOnly Property 受注NO() As Integer
        Get
            Return m_Local.int受注NO
        End Get
    End Property
    Public ReadOnly Property 受注年度() As Integer
        Get
            Return m_Local.int受注年度
        End Get
    End Property
    Public ReadOnly Property 受注日付() As Integer
        Get
            Return m_Local.int受注日付
        End Get
    End Property
    Public ReadOnly Property 確定() As Boolean
        Get
            Return m_Local.bln確定
        End Get
    End Property
#End Region

#Region "Functionブロック"

    Private m_clsICF As New cls_PelnotraCommonFunction 'ICTIA事務処理共通クラスインスタンス生成

    ''' <summary>
    ''' フォームの初期化
    ''' </summary>
    ''' <remarks>フォームを初期化する</remarks>
    Private Sub Init_Form()
        'メッセージ表示
        m_clsICF.SetRegionToLabel(lbl_Message)
        lbl_Message.Text = "受注を選択して、【選択(F1)】ボタンをクリックしてください"

        'データグリッドビュー初期設定
        dgv_一覧.Rows.Clear()                       '行クリア
        dgv_一覧.ClearSelection()
    End Sub

    ''' <summary>
    ''' 一覧の設定
    ''' </summary>
    ''' <remarks>一覧の設定を行う</remarks>
    Private Sub Set_List()
        dgv_一覧.Rows.Clear()                       'グリッドの行をクリア

        Dim dbl数値 As Double = 0
        Dim strSQL As String = String.Empty
        Dim dbCon As SqlConnection
        Dim dbCom As SqlCommand
        Dim dr As SqlDataReader
        Dim paramKAI As SqlParameter
        Dim paramTnm As SqlParameter
        Dim paramTKana As SqlParameter
        Dim paramNo As SqlParameter

        strSQL = "SELECT 受注.受注年度, 受注.受注NO, 受注.受注日付, 受注.得意先名, 受注.受注税込合計, 担当者.担当者名"
        strSQL &= " FROM"
        strSQL &= " (SELECT 会社CD, 受注年度, 受注NO, 受注日付, 得意先名, 得意先KANA, 担当者CD1, 受注税込合計"
        strSQL &= " FROM D_09_受注"
        strSQL &= " WHERE 会社CD = @会社CD"
        strSQL &= " AND ISNULL(削除済FLG, 0) = 0"
        ' Empty text adds no condition, so every undeleted order of the company is listed. Numeric
        ' text such as "123" matches 受注NO exactly. Any other text is matched as a substring of
        ' 得意先名 or 得意先KANA.
        If 0 < txt_条件.TextLength Then
            If IsNumericEx(txt_条件.Text, dbl数値) = False Then
                strSQL &= " AND (得意先名 LIKE @得意先名"
                strSQL &= " OR 得意先KANA LIKE @得意先KANA)"
            Else
                strSQL &= " AND 受注NO = @受注NO"
            End If
        End If
        strSQL &= ") AS 受注"
        ' LEFT JOIN keeps orders with no matching staff row; their 担当者名 is DBNull and shows as an
        ' empty string.
        strSQL &= " LEFT JOIN"
        strSQL &= " (SELECT 会社CD, 担当者CD, 担当者名"
        strSQL &= " FROM M_09_担当者"
        ' ISNULL counts a NULL flag as 0, so rows with NULL flags pass both filters.
        strSQL &= " WHERE ISNULL(有効FLG, 0) = 0"
        strSQL &= " AND ISNULL(削除済FLG, 0) = 0) AS 担当者"
        strSQL &= " ON 受注.会社CD = 担当者.会社CD"
        strSQL &= " AND 受注.担当者CD1 = 担当者.担当者CD"

        '自動ソート条件追加
        Select Case m_Local.intSort
            ' A sort value other than 0, 1 or 2 adds no ORDER BY, so the row order is left to the
            ' server.
            Case 0 '   受注No降順
                strSQL &= " ORDER BY 受注.受注NO DESC"
            Case 1 '   得意先名順
                strSQL &= " ORDER BY 受注.得意先KANA"
            Case 2 '   担当者順
                strSQL &= " ORDER BY 受注.担当者CD1"
        End Select

        'SQLコマンド作成
        dbCon = New SqlConnection(m_Local.strConnectionString)
        dbCom = New SqlCommand(strSQL, dbCon)
        'パラメータの設定
        paramKAI = New SqlParameter("@会社CD", m_Local.int会社CD)
        ' Repeats the numeric test so the parameters match the branch taken when the SQL was
        ' built.
        If Not IsNumericEx(txt_条件.Text, dbl数値) Then
            paramTnm = New SqlParameter("@得意先名", "%" & txt_条件.Text & "%")
            paramTKana = New SqlParameter("@得意先KANA", "%" & txt_条件.Text & "%")
            dbCom.Parameters.Add(paramTnm)
            dbCom.Parameters.Add(paramTKana)
        Else
            paramNo = New SqlParameter("@受注NO", ValEx(txt_条件.Text))
            dbCom.Parameters.Add(paramNo)
        End If
        dbCom.Parameters.Add(paramKAI)

        '一覧設定
        Dim strSerchFile(enum列.e担当者) As String   '   検索ファイル格納用配列
        Try
            'データリーダー取得
            dbCon.Open()
            dr = dbCom.ExecuteReader()

            Do While dr.Read = True
                strSerchFile(enum列.e年度) = dr.Item("受注年度").ToString
                ' 受注日付 is read as an eight-digit number and shown with slashes after the fourth
                ' and sixth digits; btnFunction_Click parses this text back.
                strSerchFile(enum列.e受注日付) = Format(Val(dr.Item("受注日付").ToString), "0000/00/00")
                strSerchFile(enum列.e受注No) = dr.Item("受注NO").ToString
                strSerchFile(enum列.e得意先名) = dr.Item("得意先名").ToString
                ' Val gives 0 for non-numeric text, and "#,###" shows 0 as an empty string;
                ' 1234567 becomes "1,234,567".
                strSerchFile(enum列.e受注金額) = Val(dr.Item("受注税込合計").ToString).ToString("#,###")
                strSerchFile(enum列.e担当者) = dr.Item("担当者名").ToString
                dgv_一覧.Rows.Add(strSerchFile) '一覧追加
            Loop
        Catch exp As Exception
            ' A connect or read error is shown and swallowed, so the grid keeps the rows added
            ' before it.
            MessageBox.Show(exp.Message, m_Local.strAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dbCom.Dispose()
            ' dr is still Nothing when Open or ExecuteReader throws.
            If dr IsNot Nothing Then dr.Close()

            '明示的に開放が必要なものはこの中で行う
            '   SqlParameter
            paramKAI = Nothing
            If Not IsNumericEx(txt_条件.Text, dbl数値) Then
                paramTnm = Nothing
                paramTKana = Nothing
            Else
                paramNo = Nothing
            End If
            dbCom = Nothing

            dbCon.Close()
            dbCon.Dispose()
        End Try

        dgv_一覧.ClearSelection()
        ' {0,3:##0} right-aligns the count in three characters, so 7 rows show as "  7".
        lbl_登録件数.Text = String.Format("登録件数　{0,3:##0}　件", dgv_一覧.RowCount)

        '変更フラグをOFF
        m_Local.isChangeFlg = False

        ' Selecting the first row gives btn_選択 a selected row without a click first.
        If (dgv_一覧.RowCount > 0) Then
            dgv_一覧.Rows(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' 文字列から数値を取得
    ''' </summary>
    ''' <param name="Value">文字列</param>
    ''' <returns>変換不能な場合は0</returns>
    Public Function ValEx(ByVal Value As String) As Double
        ' Stays 0 when Double.Parse throws, so text that cannot be parsed yields 0.
        Dim retVal As Double = 0
        Try
            retVal = Double.Parse(Value)
        Catch ex As Exception
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' 数値チェック
    ''' </summary>
    ''' <param name="Value">文字列</param>
    ''' <param name="ret">数値にできた場合は格納し、できなければ0</param>
    ''' <returns>True:数字　False:数字ではない</returns>
    Private Function IsNumericEx(ByVal Value As String, ByRef ret As Double) As Boolean
        ' Invariant culture with NumberStyles.Any accepts signs, thousands separators, decimals
        ' and exponents, so "1,000" counts as numeric; empty text returns False.
        Return Double.TryParse(Value, Globalization.NumberStyles.Any, Globalization.NumberFormatInfo.InvariantInfo, ret)
    End Function

#End Region

#Region "フォームイベント"

    Public Sub New()
        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        m_Local.strConnectionString = String.Empty
        ' 確定 False tells the caller that nothing was chosen when the dialog is closed any other
        ' way.
        m_Local.strAppTitle = String.Empty
        m_Local.intSort = 0
        m_Local.int会社CD = 0
        m_Local.int受注NO = 0
        m_Local.int受注年度 = 0
        m_Local.int受注日付 = 0
        m_Local.bln確定 = False
    End Sub

    Private Sub Dia2200_受注検索_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim isForward As Boolean = False

        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter moves focus forward and Shift+Enter moves it backward, wrapping at the
                ' ends.
                isForward = (e.Modifiers <> Keys.Shift)   ' Enter または Shift + Enter の検出
                Me.SelectNextControl(Me.ActiveControl, isForward, True, True, True)
            ' F1 selects; F12 and Escape close without setting 確定.
            Case Keys.F1
                btn_選択.PerformClick()
            Case Keys.F12
                btn_閉じる.PerformClick()
            Case Keys.Escape
                btn_閉じる.PerformClick()
        End Select
    End Sub

    Private Sub Dia2200_受注検索_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Select Case e.KeyChar
            Case Chr(Keys.Return)                   ' Enter で入力の確定
                ' KeyDown has already moved focus, so marking the Enter character handled keeps
                ' the focused control from also acting on it.
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Init_Form prepares the message and grid, Clear_Form empties the search text, and then
    ''' Set_List loads the unfiltered list.
    ''' </summary>
    Private Sub Dia2200_受注検索_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init_Form()
        Clear_Form()
        Set_List()
    End Sub

    Private Sub Clear_Form()
        txt_条件.Clear()
        ' Clearing the text fires TextChanged, which sets the flag, so the flag is reset here.
        m_Local.isChangeFlg = False
    End Sub
#End Region

#Region "コントロールイベント"

    Private Sub btnFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_閉じる.Click, btn_選択.Click
        Dim row As Integer = 0
        ' The two buttons are told apart by their control name, read late-bound from sender.
        Select Case sender.name
            Case "btn_選択"
                If 0 = dgv_一覧.RowCount Then Exit Sub
                If dgv_一覧.CurrentCell.Selected Then
                    row = dgv_一覧.CurrentCell.RowIndex
                    m_Local.int受注年度 = CType(dgv_一覧.Item(enum列.e年度, row).Value, Integer)
                    m_Local.int受注NO = CType(dgv_一覧.Item(enum列.e受注No, row).Value, Integer)
                    ' The date text is parsed to a Date and reformatted as yyyyMMdd, giving back
                    ' the eight-digit integer form.
                    m_Local.int受注日付 = CType(CType(dgv_一覧.Item(enum列.e受注日付, row).Value, Date).ToString("yyyyMMdd"), Integer)
                    ' 確定 is set before Close so the caller can tell a selection from a plain
                    ' close.
                    m_Local.bln確定 = True
                    Me.Close()
                Else
                    MessageBox.Show("有効な行が選択されていません。", "確認 - " & m_Local.strAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Case "btn_閉じる"
                Me.Close()
        End Select
    End Sub
    Private Sub dgv_一覧_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_一覧.CellDoubleClick
        ' Double-click and grid Enter go through btn_選択, so they share its empty-list and
        ' selection checks.
        btn_選択.PerformClick()
    End Sub
    Private Sub dgv_一覧_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgv_一覧.KeyDown
        If e.KeyCode = Keys.Return Then
            btn_選択.PerformClick()
        End If
    End Sub

    Private Sub 入力欄_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_条件.Leave
        ' Queries again only when the text changed since the last refresh.
        If Not m_Local.isChangeFlg Then Exit Sub                    '変更がない場合は終了
        Set_List()
    End Sub
    Private Sub 入力欄_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_条件.Enter
        If TypeOf sender Is TextBox Then
            ' Selecting all the text lets a new term replace the old one.
            sender.SelectAll()
        End If
        Select Case sender.name
            Case "txt_条件"
                ' Switches input to Hiragana for typing names or kana.
                txt_条件.ImeMode = ImeMode.Hiragana
        End Select
    End Sub
    Private Sub 入力欄_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_条件.TextChanged
        m_Local.isChangeFlg = True        '変更フラグON
    End Sub
#End Region

End Class
