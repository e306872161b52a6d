'==============================================================================
' スタンドイン : 共通画面 Frm集計明細 (集計明細ダイアログ)
' gPara取得(i).blnGetFlag の項目 i (41 は合計そのもの) の明細 (MEISAI.KOMOKU = i) に intTotal41 を掛けて、
' 店舗・部門・JAN (gPara基本 3, 6, 10) ごとに集計し gudtOutTable_1 に返す。
' 日付は gintTanaDate が 0 なら gPara基本(1).lngTo まで、それ以外は gintTanaDate まで (項目 32 はその前日まで)。
' gblnTanaFlag のときは、この端末の棚卸管理 (TANAKAN) にある店舗・部門だけを集計する。
' 結果を一覧し、F12/Enter で続行、F1/Esc で gblnCancel を立てて閉じる。
'==============================================================================
Imports Oracle.DataAccess.Client

Namespace Frm集計明細

    Public Class mFrm集計明細
        Inherits Form

        Public Structure Paraヒント
            Public strHinto As String
        End Structure

        Public Structure Para基本
            Public blnWhereFlag As Boolean
            Public lngFrom As Long
            Public lngTo As Long
            Public intGroup As Integer
        End Structure

        Public Structure Para取得
            Public blnGetFlag As Boolean
            Public intTotal41 As Integer
        End Structure

        Public Structure Para明細
            Public blnGetFlag As Boolean
        End Structure

        Private Const C_合計 As Integer = 41
        Private Const C_前日まで As Integer = 32
        Private Shared ReadOnly mstr集計列() As String = {"KOSU", "DKEI", "DKEI_S", "UKEI", "UKEI_S", "URKEI", "UNEBIK"}

        Public gcnnMate As OracleConnection
        Public gobjCommDB As clsCommDB.mclsCommDB
        Public gParaヒント(10) As Paraヒント
        Public gPara基本(20) As Para基本
        Public gPara取得(50) As Para取得
        Public gPara明細(20) As Para明細
        Public gintDataTableNo As Integer
        Public gintBaraType As Integer
        Public gintTanaDate As Integer
        Public gblnTanaFlag As Boolean
        Public gblnCancel As Boolean
        Public gudtOutTable_1 As New DataTable

        Public WithEvents CntFP As New cntFkeyPanel.cntFkeyPanel With {.Dock = DockStyle.Bottom, .Height = 100}
        Private ReadOnly dgvOut As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}

        Public Sub New()
            Text = "集計明細"
            ClientSize = New Size(900, 500)
            ControlBox = False
            KeyPreview = True
            StartPosition = FormStartPosition.CenterScreen
            Controls.Add(dgvOut)
            Controls.Add(CntFP)
            CntFP.mcntFPintF_FUNC(1) = True
            CntFP.mcntFPstrL_NAME(1) = "F1"
            CntFP.mcntFPstrB_NAME(1) = "中止"
            CntFP.mcntFPintF_FUNC(12) = True
            CntFP.mcntFPstrL_NAME(12) = "F12"
            CntFP.mcntFPstrB_NAME(12) = "実行"
            CntFP.cntsubFP_Disp(1)
        End Sub

        Public Sub subPara_new()
            ReDim gParaヒント(10)
            ReDim gPara基本(20)
            ReDim gPara取得(50)
            ReDim gPara明細(20)
            gintDataTableNo = 0
            gintBaraType = 0
            gintTanaDate = 0
            gblnTanaFlag = False
        End Sub

        ''' <summary>集計して一覧を表示する。</summary>
        Public Shadows Function ShowDialog() As DialogResult
            sub集計()
            dgvOut.DataSource = gudtOutTable_1
            CntFP.mcntFPstrMsg = gudtOutTable_1.Rows.Count & " 件"
            CntFP.cntsubFP_Disp(5)
            gblnCancel = True
            Return MyBase.ShowDialog()
        End Function

        Private Sub sub集計()
            Dim strCase As String = ""
            Dim strIn As String = ""
            Dim cmd As New OracleCommand("", gcnnMate)
            For intI As Integer = 1 To gPara取得.Length - 1
                If intI = C_合計 OrElse Not gPara取得(intI).blnGetFlag Then Continue For
                strCase &= " WHEN :K" & intI & " THEN :W" & intI
                strIn &= If(strIn = "", ":K", ", :K") & intI
                cmd.Parameters.Add(":K" & intI, intI)
                cmd.Parameters.Add(":W" & intI, gPara取得(intI).intTotal41)
            Next
            Dim strSum As String = ""
            For Each strCol As String In mstr集計列
                strSum &= ", SUM(M." & strCol & " * CASE M.KOMOKU" & strCase & " END) AS TOT1_" & strCol
            Next
            cmd.CommandText = "SELECT M.TENPO AS GTENPO, M.BUMON AS GBUMON, M.JAN AS GSYOHN" & strSum &
                " FROM MEISAI M WHERE M.KAISYA = :KAISYA AND M.KOMOKU IN (" & strIn & ")" &
                " AND M.MDATE <= :HIDUKE AND (M.KOMOKU <> :ZENJITU OR M.MDATE < :HIDUKE)" &
                If(gblnTanaFlag, " AND EXISTS (SELECT 1 FROM TANAKAN T WHERE T.KAISYA = M.KAISYA AND T.TENPO = :TENPO" &
                                 " AND T.TNMTNO = :TNMTNO AND T.TTENPO = M.TENPO AND T.TBUMON = M.BUMON)", "") &
                " GROUP BY M.TENPO, M.BUMON, M.JAN ORDER BY M.TENPO, M.BUMON, M.JAN"
            With gobjCommDB.Xml初期設定
                cmd.Parameters.Add(":KAISYA", CInt(.Xml会社))
                cmd.Parameters.Add(":TENPO", CInt(.Xml店舗))
                cmd.Parameters.Add(":TNMTNO", CInt(.Xml端末))
            End With
            cmd.Parameters.Add(":ZENJITU", C_前日まで)
            cmd.Parameters.Add(":HIDUKE", If(gintTanaDate = 0, gPara基本(1).lngTo, gintTanaDate))

            gudtOutTable_1 = New DataTable
            gudtOutTable_1.Columns.Add("GTENPO", GetType(Integer))
            gudtOutTable_1.Columns.Add("GBUMON", GetType(Integer))
            gudtOutTable_1.Columns.Add("GSYOHN", GetType(Long))
            For Each strCol As String In mstr集計列
                gudtOutTable_1.Columns.Add("TOT1_" & strCol, GetType(Decimal))
            Next
            If strIn = "" Then Exit Sub
            Dim rdr As OracleDataReader = cmd.ExecuteReader()
            While rdr.Read()
                Dim drw As DataRow = gudtOutTable_1.NewRow()
                For Each col As DataColumn In gudtOutTable_1.Columns
                    drw(col) = rdr(col.ColumnName)
                Next
                gudtOutTable_1.Rows.Add(drw)
            End While
            rdr.Close()
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.F1, Keys.Escape
                    CntFP.cntFkey_Down_Chk(1)
                Case Keys.F12, Keys.Enter
                    CntFP.cntFkey_Down_Chk(12)
            End Select
            MyBase.OnKeyDown(e)
        End Sub

        Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
            gblnCancel = (e = 1)
            Close()
        End Sub

    End Class

End Namespace
