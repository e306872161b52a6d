' Handles the store and department grids of the inventory update form, where each department row
' carries at most one of four marks: 棚卸 (green), 帳簿 (blue), ０ (yellow) or 対象外 (coral). sub部門設定
' first rebuilds the shared gdtbBumon table and fills it through gobjBumon. It then copies that
' table into dgvBumon, taking each row's starting mark from BUMONZKUBN. After that, a click on a
' mark column or one of the Sub全…_Set routines moves the mark and clears the other three cells to
' white. XmlData groups string fields named after report settings.
Imports clsCommDB
Imports Frmプリント範囲.mFrmプリント範囲
Imports Oracle.DataAccess.Client
Imports Frmプリント範囲

Partial Public Class mFrmH0711HT
    Inherits System.Windows.Forms.Form

#Region "Xml情報格納用構造体"
    ''' <summary>
    ''' Twenty-six string fields, one per setting; as a value type, assigning it copies every field.
    ''' </summary>
    Public Structure XmlData
        Public Xml名称 As String
        Public Xmlタイトル As String
        Public Xml店舗 As String
        Public Xml年月 As String
        Public Xml日付 As String
        Public Xml大分類 As String
        Public Xml分類 As String
        Public Xml部門 As String
        Public Xml仕入先 As String
        Public Xmlメーカー As String
        Public Xml商品 As String
        Public Xml得意先 As String
        Public Xml担当者 As String
        Public Xmlクラス As String
        Public Xml委託 As String
        Public Xmlレポート As String
        Public Xmlレジ As String
        Public Xmlチェック1 As String
        Public Xmlチェック2 As String
        Public Xmlラジオ1 As String
        Public Xmlラジオ2 As String
        Public Xml帳票ヘッダーA As String
        Public Xml帳票ヘッダーB As String
        Public Xml帳票ヘッダーC As String
        Public Xml帳票ヘッダーD As String
        Public Xmlプリンター As String
    End Structure
#End Region

#Region "グリッド処理"
    ''' <summary>
    ''' Marks store row intRow as excluded: TENPOOK is cleared to white and TENPONG shows 対象外 on
    ''' coral. Focus then moves to txtA and back to dgvTenpo.
    ''' </summary>
    Private Sub subTENPO_NG(ByVal intRow As Integer)
        dgvTenpo.Rows(intRow).Cells("TENPOOK").Value = ""
        dgvTenpo.Rows(intRow).Cells("TENPOOK").Style.BackColor = Color.White

        dgvTenpo.Rows(intRow).Cells("TENPONG").Value = "対象外"
        dgvTenpo.Rows(intRow).Cells("TENPONG").Style.BackColor = Color.LightCoral

        txtA.Focus()
        dgvTenpo.Focus()

    End Sub

    ''' <summary>
    ''' Reloads departments for company gintIni会社. mintKaisya must be set before Fnc部門棚卸更新用 runs,
    ''' and that call fills the gdtbBumon that subdtbBumon_New has just replaced with an empty table
    ''' of the expected columns.
    ''' </summary>
    Private Sub sub部門設定()
        Dim i As Integer
        Dim intCount As Integer
        Dim drwselect As DataRow
        Dim intBKUBN As Integer

        '部門TABLE
        subdtbBumon_New()

        gobjBumon.mintKaisya = gintIni会社
        gobjBumon.Fnc部門棚卸更新用(gdtbBumon)

        intCount = gdtbBumon.Rows.Count
        ' With zero rows loaded, the grid is not cleared, so rows from an earlier call stay
        ' visible.
        If intCount > 0 Then
            '部門GRID
            dgvBumon.Rows.Clear()

            For i = 0 To intCount - 1
                drwselect = gdtbBumon.Rows(i)

                ' The grid was cleared above and Rows.Add adds each row in order, so grid row i
                ' lines up with table row i.
                dgvBumon.Rows.Add()

                dgvBumon.Rows(i).Cells("BUMONCD").Value = CInt(drwselect.Item("BUMONCD"))
                dgvBumon.Rows(i).Cells("BUMONNM").Value = CStr(drwselect.Item("BUMONNM"))
                ' BUMONZKUBN is a String column, so CInt parses it; the value must be numeric
                ' text, since CInt throws on the blank default.
                intBKUBN = CInt(drwselect.Item("BUMONZKUBN"))
                ' Only codes 0 to 3 set a mark; any other code leaves all four mark cells empty.
                ' Code 2 writes a half-width "0", while clicks and Sub全０_Set write a full-width
                ' "０", so code that reads this cell must accept both.
                Select Case intBKUBN
                    Case 0
                        dgvBumon.Rows(i).Cells("BUMONTANA").Value = "棚卸"
                        dgvBumon.Rows(i).Cells("BUMONTANA").Style.BackColor = Color.LightGreen
                    Case 1
                        dgvBumon.Rows(i).Cells("BUMONTYOU").Value = "帳簿"
                        dgvBumon.Rows(i).Cells("BUMONTYOU").Style.BackColor = Color.LightBlue
                    Case 2
                        dgvBumon.Rows(i).Cells("BUMONZERO").Value = "0"
                        dgvBumon.Rows(i).Cells("BUMONZERO").Style.BackColor = Color.Yellow
                    Case 3
                        dgvBumon.Rows(i).Cells("BUMONNG").Value = "対象外"
                        dgvBumon.Rows(i).Cells("BUMONNG").Style.BackColor = Color.LightCoral
                End Select
            Next
        End If
        ' Selects the first department row once the grid holds data.
        If intCount > 0 Then
            dgvBumon.Rows(0).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Both shared tables are disposed and replaced rather than cleared, so callers must read
    ''' gdtbBumon and gdtbSub_Bumon again after this runs instead of keeping old references.
    ''' </summary>
    Private Sub subdtbBumon_New()
        Dim objColumn(0) As DataColumn
        Dim objColumn1(1) As DataColumn

        '部門TABLEの作成
        gdtbBumon.Dispose()

        gdtbBumon = New DataTable
        With gdtbBumon
            .Clear()

            ' Columns.Add returns the new column, which becomes the only primary key column, so
            ' two rows with the same BUMONCD cannot be in the table at once.
            objColumn(0) = .Columns.Add("BUMONCD", System.Type.GetType("System.Int32"))
            .Columns("BUMONCD").DefaultValue = 0
            .PrimaryKey = objColumn

            .Columns.Add("BUMONNM", System.Type.GetType("System.String"))
            .Columns("BUMONNM").DefaultValue = ""
            .Columns.Add("BUMONZKUBN", System.Type.GetType("System.String"))
            .Columns("BUMONZKUBN").DefaultValue = ""

            .Columns.Add("TA_FLAG", System.Type.GetType("System.Int32"))
            .Columns("TA_FLAG").DefaultValue = 0
            .Columns.Add("TY_FLAG", System.Type.GetType("System.Int32"))
            .Columns("TY_FLAG").DefaultValue = 0
            .Columns.Add("BKUBN2", System.Type.GetType("System.Int32"))
            .Columns("BKUBN2").DefaultValue = 0
        End With

        '部門TABLEの作成
        gdtbSub_Bumon.Dispose()

        gdtbSub_Bumon = New DataTable
        With gdtbSub_Bumon
            .Clear()

            ' TENPO and BUMON together form the key, so each store and department pair appears at
            ' most once; the amounts UKEI, DKEI and GENKA_RITU default to 0.
            objColumn1(0) = .Columns.Add("TENPO", System.Type.GetType("System.Int32"))
            .Columns("TENPO").DefaultValue = 0
            objColumn1(1) = .Columns.Add("BUMON", System.Type.GetType("System.Int32"))
            .Columns("BUMON").DefaultValue = 0
            .PrimaryKey = objColumn1

            .Columns.Add("UKEI", System.Type.GetType("System.Decimal"))
            .Columns("UKEI").DefaultValue = 0
            .Columns.Add("DKEI", System.Type.GetType("System.Decimal"))
            .Columns("DKEI").DefaultValue = 0
            .Columns.Add("GENKA_RITU", System.Type.GetType("System.Decimal"))
            .Columns("GENKA_RITU").DefaultValue = 0

        End With
    End Sub

    ''' <summary>
    ''' The column index picks the mark: 2 is 棚卸, 3 is 帳簿, 4 is ０ and 5 is 対象外. The chosen cell is
    ''' set and the other three are cleared to white, so a row never keeps two marks. For example,
    ''' clicking column 3 on row 4 shows 帳簿 in blue on that row only. Clicks on other columns change
    ''' no cells.
    ''' </summary>
    Private Sub dgvBumon_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBumon.CellClick

        Dim intROW As Integer
        Dim intCOL As Integer

        intROW = e.RowIndex
        intCOL = e.ColumnIndex

        ' A click on the header row gives RowIndex -1, which must not be used to index Rows.
        If intROW >= 0 Then
            Select Case intCOL
                Case 2
                    '　棚卸　（白ー＞緑）
                    dgvBumon.Rows(intROW).Cells("BUMONTANA").Value = "棚卸"
                    dgvBumon.Rows(intROW).Cells("BUMONTANA").Style.BackColor = Color.LightGreen
                    '　帳簿（青ー＞白）
                    'ボタンのクリアー
                    dgvBumon.Rows(intROW).Cells("BUMONTYOU").Value = ""
                    dgvBumon.Rows(intROW).Cells("BUMONTYOU").Style.BackColor = Color.White
                    '　ゼロ（黄色ー＞白）
                    'ボタンのクリアー
                    dgvBumon.Rows(intROW).Cells("BUMONZERO").Value = ""
                    dgvBumon.Rows(intROW).Cells("BUMONZERO").Style.BackColor = Color.White
                    '　対象外（赤ー＞白）
                    'ボタンのクリアー
                    dgvBumon.Rows(intROW).Cells("BUMONNG").Value = ""
                    dgvBumon.Rows(intROW).Cells("BUMONNG").Style.BackColor = Color.White
                Case 3
                    '　帳簿（白ー＞青）
                    dgvBumon.Rows(intROW).Cells("BUMONTYOU").Value = "帳簿"
                    dgvBumon.Rows(intROW).Cells("BUMONTYOU").Style.BackColor = Color.LightBlue
                    '　棚卸　（緑ー＞白）
                    'ボタンのクリアー
                    dgvBumon.Rows(intROW).Cells("BUMONTANA").Value = ""
                    dgvBumon.Rows(intROW).Cells("BUMONTANA").Style.BackColor = Color.White
                    '　ゼロ（黄色ー＞白）
                    'ボタンのクリアー
                    dgvBumon.Rows(intROW).Cells("BUMONZERO").Value = ""
                    dgvBumon.Rows(intROW).Cells("BUMONZERO").Style.BackColor = Color.White
                    '　対象外（赤ー＞白）
                    'ボタンのクリアー
                    dgvBumon.Rows(intROW).Cells("BUMONNG").Value = ""
                    dgvBumon.Rows(intROW).Cells("BUMONNG").Style.BackColor = Color.White
                Case 4
                    '　ゼロ（白ー＞黄色）
                    dgvBumon.Rows(intROW).Cells("BUMONZERO").Value = "０"
                    dgvBumon.Rows(intROW).Cells("BUMONZERO").Style.BackColor = Color.Yellow
                    '　棚卸　（緑ー＞白）
                    'ボタンのクリアー
                    dgvBumon.Rows(intROW).Cells("BUMONTANA").Value = ""
                    dgvBumon.Rows(intROW).Cells("BUMONTANA").Style.BackColor = Color.White
                    '　帳簿（青ー＞白）
                    'ボタンのクリアー
                    dgvBumon.Rows(intROW).Cells("BUMONTYOU").Value = ""
                    dgvBumon.Rows(intROW).Cells("BUMONTYOU").Style.BackColor = Color.White
                    '　対象外（赤ー＞白）
                    'ボタンのクリアー
                    dgvBumon.Rows(intROW).Cells("BUMONNG").Value = ""
                    dgvBumon.Rows(intROW).Cells("BUMONNG").Style.BackColor = Color.White
                Case 5
                    '　対象外（白ー＞赤）
                    dgvBumon.Rows(intROW).Cells("BUMONNG").Value = "対象外"
                    dgvBumon.Rows(intROW).Cells("BUMONNG").Style.BackColor = Color.LightCoral
                    '　棚卸　（緑ー＞白）
                    'ボタンのクリアー
                    dgvBumon.Rows(intROW).Cells("BUMONTANA").Value = ""
                    dgvBumon.Rows(intROW).Cells("BUMONTANA").Style.BackColor = Color.White
                    '　帳簿（青ー＞白）
                    'ボタンのクリアー
                    dgvBumon.Rows(intROW).Cells("BUMONTYOU").Value = ""
                    dgvBumon.Rows(intROW).Cells("BUMONTYOU").Style.BackColor = Color.White
                    '　ゼロ（黄色ー＞白）
                    'ボタンのクリアー
                    dgvBumon.Rows(intROW).Cells("BUMONZERO").Value = ""
                    dgvBumon.Rows(intROW).Cells("BUMONZERO").Style.BackColor = Color.White
            End Select
        End If
        ' Runs on every click, header clicks included, moving focus to txtA and back to the grid.
        txtA.Focus()
        dgvBumon.Focus()

    End Sub
    ''' <summary>
    ''' Does for every row what a column-2 click does: each row becomes 棚卸 and the other marks are
    ''' cleared; with no rows the loop does nothing.
    ''' </summary>
    Private Sub Sub全棚卸_Set()
        Dim intRow As Integer

        intRow = dgvBumon.Rows.Count
        For i As Integer = 0 To intRow - 1
            dgvBumon.Rows(i).Cells("BUMONTANA").Value = "棚卸"
            dgvBumon.Rows(i).Cells("BUMONTANA").Style.BackColor = Color.LightGreen
            dgvBumon.Rows(i).Cells("BUMONTYOU").Value = ""
            dgvBumon.Rows(i).Cells("BUMONTYOU").Style.BackColor = Color.White
            dgvBumon.Rows(i).Cells("BUMONZERO").Value = ""
            dgvBumon.Rows(i).Cells("BUMONZERO").Style.BackColor = Color.White
            dgvBumon.Rows(i).Cells("BUMONNG").Value = ""
            dgvBumon.Rows(i).Cells("BUMONNG").Style.BackColor = Color.White
        Next
    End Sub

    ''' <summary>
    ''' Does for every row what a column-3 click does: each row becomes 帳簿 in blue, and the other
    ''' three marks turn white.
    ''' </summary>
    Private Sub Sub全帳簿_Set()
        Dim intRow As Integer

        intRow = dgvBumon.Rows.Count
        For i As Integer = 0 To intRow - 1
            dgvBumon.Rows(i).Cells("BUMONTYOU").Value = "帳簿"
            dgvBumon.Rows(i).Cells("BUMONTYOU").Style.BackColor = Color.LightBlue
            dgvBumon.Rows(i).Cells("BUMONTANA").Value = ""
            dgvBumon.Rows(i).Cells("BUMONTANA").Style.BackColor = Color.White
            dgvBumon.Rows(i).Cells("BUMONZERO").Value = ""
            dgvBumon.Rows(i).Cells("BUMONZERO").Style.BackColor = Color.White
            dgvBumon.Rows(i).Cells("BUMONNG").Value = ""
            dgvBumon.Rows(i).Cells("BUMONNG").Style.BackColor = Color.White
        Next
    End Sub

    ''' <summary>
    ''' Does for every row what a column-4 click does, writing the full-width "０" rather than the
    ''' half-width "0" set when loading BUMONZKUBN code 2.
    ''' </summary>
    Private Sub Sub全０_Set()
        Dim intRow As Integer

        intRow = dgvBumon.Rows.Count
        For i As Integer = 0 To intRow - 1
            dgvBumon.Rows(i).Cells("BUMONZERO").Value = "０"
            dgvBumon.Rows(i).Cells("BUMONZERO").Style.BackColor = Color.Yellow
            dgvBumon.Rows(i).Cells("BUMONTANA").Value = ""
            dgvBumon.Rows(i).Cells("BUMONTANA").Style.BackColor = Color.White
            dgvBumon.Rows(i).Cells("BUMONTYOU").Value = ""
            dgvBumon.Rows(i).Cells("BUMONTYOU").Style.BackColor = Color.White
            dgvBumon.Rows(i).Cells("BUMONNG").Value = ""
            dgvBumon.Rows(i).Cells("BUMONNG").Style.BackColor = Color.White
        Next
    End Sub
    ''' <summary>
    ''' Does for every row what a column-5 click does: each row becomes 対象外 on coral and the other
    ''' marks are cleared.
    ''' </summary>
    Private Sub Sub全対象外_Set()
        Dim intRow As Integer

        intRow = dgvBumon.Rows.Count
        For i As Integer = 0 To intRow - 1
            dgvBumon.Rows(i).Cells("BUMONNG").Value = "対象外"
            dgvBumon.Rows(i).Cells("BUMONNG").Style.BackColor = Color.LightCoral
            dgvBumon.Rows(i).Cells("BUMONTANA").Value = ""
            dgvBumon.Rows(i).Cells("BUMONTANA").Style.BackColor = Color.White
            dgvBumon.Rows(i).Cells("BUMONTYOU").Value = ""
            dgvBumon.Rows(i).Cells("BUMONTYOU").Style.BackColor = Color.White
            dgvBumon.Rows(i).Cells("BUMONZERO").Value = ""
            dgvBumon.Rows(i).Cells("BUMONZERO").Style.BackColor = Color.White
        Next
    End Sub
#End Region

End Class
