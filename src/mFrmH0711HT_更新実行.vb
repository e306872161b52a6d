' Runs the stocktake update: after the user confirms, it builds book stock in gdtbMain per store,
' department, JAN and MKUBN from purchase and sales totals fetched through the gFrm集計明細 dialog. It
' then turns every gdtbMain row into a stock record. Purchases are added and sales subtracted on
' the same keyed rows, and after each pass gdtbMain is replaced by a sorted copy. sub更新実行処理 runs
' each stage only when the previous one returned True, and it commits the Oracle transaction only
' when every stage succeeds. Department flags from gdtbBumon decide which stocktake figures a
' stock record carries, or whether the record is skipped.
Partial Public Class mFrmH0711HT
    Inherits System.Windows.Forms.Form

#Region "変数定義"
    'データレコード
    '
#End Region

    ''' <summary>
    ''' Builds one clsZAITZ.Zaitz per gdtbMain row and passes the whole list to
    ''' gobjZaitz.Fnc在庫ＴＲ_Data_SetFromSyohn in a single call, whose result becomes this function's
    ''' result. gobjZaitz is cleared and refilled for each row, so its values must be copied into a
    ''' new Zaitz before the next row is read.
    ''' </summary>
    Private Function Fnc在庫ＴＲ作成処理() As Boolean
        '***************************************************
        ' 処理概要 : 在庫ＴＲ作成処理
        ' 返  値  : True=正常終了,False=異常終了
        '***************************************************
        Dim i As Integer

        Dim RecCnt As Integer = gdtbMain.Rows.Count
        Dim intDate As Integer
        Dim lstZaiZ As List(Of clsZAITZ.Zaitz)
        Dim rowMain As DataRow
        Dim tblZaitz As clsZAITZ.Zaitz

        '処理日付セット
        intDate = Replace(txtDate.Text, "/", "")
        lstZaiZ = New List(Of clsZAITZ.Zaitz)


        ' The record object must use the transaction that sub更新実行処理 began, so it is set before the
        ' write at the end.
        gobjZaitz.mtrnOracle = mtrnOracle


        For i = 0 To RecCnt - 1
            rowMain = gdtbMain.Rows(i)

            ' Clearing first matters because Fnc棚卸判定設定 leaves the TA fields untouched for an
            ' unknown department or a flag outside 1 to 3. Those rows then carry the cleared
            ' values.
            Call gobjZaitz.sub在庫ＴＲ_clear()

            gobjZaitz.mintZKAISYA = gintIni会社
            gobjZaitz.mintZSDATE = intDate
            gobjZaitz.mintZTENPO = rowMain.Item("TENPO")
            gobjZaitz.mintZBUMON = rowMain.Item("BUMON")
            gobjZaitz.mlngZJAN = rowMain.Item("JAN")
            gobjZaitz.mintZMKUBN = rowMain.Item("MKUBN")

            ' A department flag of 4 skips the row, so no stock record is produced for it. The
            ' call also fills the TA fields of gobjZaitz, which is why it must come before the
            ' copy below.
            If Fnc棚卸判定設定(rowMain, gobjZaitz.mintZBUMON) = 4 Then
                GoTo Jump_Next
            End If

            gobjZaitz.mdecZTYKosu = rowMain.Item("TYKOSU")
            ' Int rounds toward negative infinity, not toward zero: 12.7 becomes 12 but -12.7
            ' becomes -13. The quantity TYKOSU keeps its fraction.
            gobjZaitz.mdecZTYDkei = Int(rowMain.Item("TYDKEI"))
            gobjZaitz.mdecZTYDkeis = Int(rowMain.Item("TYDKEIS"))
            gobjZaitz.mdecZTYUkei = Int(rowMain.Item("TYUKEI"))
            gobjZaitz.mdecZTYUkeis = Int(rowMain.Item("TYUKEIS"))

            gobjZaitz.mstrHINBAN = rowMain.Item("HINBAN")
            gobjZaitz.mintCOLONO = rowMain.Item("COLONO")
            gobjZaitz.mintSIZENO = rowMain.Item("SIZENO")
            gobjZaitz.mintKISETU = rowMain.Item("KISETU")
            gobjZaitz.mstrCOLOR = rowMain.Item("COLOR")
            gobjZaitz.mstrSSIZE = rowMain.Item("SSIZE")
            '端末設定
            gobjZaitz.mintTTNMTNO = gintIni端末
            gobjZaitz.mstrTPGMID = gstrPGMID

            '
            tblZaitz = New clsZAITZ.Zaitz
            tblZaitz.mintZKAISYA = gobjZaitz.mintZKAISYA
            tblZaitz.mintZSDATE = gobjZaitz.mintZSDATE
            tblZaitz.mintZTENPO = gobjZaitz.mintZTENPO
            tblZaitz.mintZBUMON = gobjZaitz.mintZBUMON
            tblZaitz.mlngZJAN = gobjZaitz.mlngZJAN
            tblZaitz.mintZMKUBN = gobjZaitz.mintZMKUBN

            tblZaitz.mdecZTAKosu = gobjZaitz.mdecZTAKosu
            tblZaitz.mdecZTADkei = gobjZaitz.mdecZTADkei
            tblZaitz.mdecZTADkeis = gobjZaitz.mdecZTADkeis
            tblZaitz.mdecZTAUkei = gobjZaitz.mdecZTAUkei
            tblZaitz.mdecZTAUkeis = gobjZaitz.mdecZTAUkeis

            tblZaitz.mdecZTYKosu = gobjZaitz.mdecZTYKosu
            tblZaitz.mdecZTYDkei = gobjZaitz.mdecZTYDkei
            tblZaitz.mdecZTYDkeis = gobjZaitz.mdecZTYDkeis
            tblZaitz.mdecZTYUkei = gobjZaitz.mdecZTYUkei
            tblZaitz.mdecZTYUkeis = gobjZaitz.mdecZTYUkeis

            lstZaiZ.Add(tblZaitz)

            '
Jump_Next:
        Next
        ' Called even when every row was skipped; the list is then empty.
        Return gobjZaitz.Fnc在庫ＴＲ_Data_SetFromSyohn(lstZaiZ, gintIni端末, gstrPGMID)

    End Function

    ''' <summary>
    ''' Finds the department in gdtbBumon and returns its TA_FLAG, filling the TA fields of
    ''' gobjZaitz to match. Flag 1 copies the row's TA columns, flag 2 copies the book-stock TY
    ''' columns instead, and flag 3 zeroes the fields. An unknown department returns 1 but, unlike a
    ''' found flag 1, sets no TA field. Any other value sets nothing and is returned as it is, so
    ''' only 4 makes the caller skip the row.
    ''' </summary>
    Private Function Fnc棚卸判定設定(mRow As DataRow, intBumon As Integer) As Integer
        Dim intFlag As Integer

        '部門マスター
        Dim rowBumon As DataRow

        Dim Key(0) As Object
        Key(0) = intBumon
        ' Rows.Find needs gdtbBumon to have a one-column primary key, and it throws if the table
        ' has none.
        rowBumon = gdtbBumon.Rows.Find(Key)
        If rowBumon Is Nothing Then
            intFlag = 1
        Else
            intFlag = rowBumon.Item("TA_FLAG")

            Select Case intFlag
                Case 1
                    ' ロジ有り時のロジ数をセット
                    gobjZaitz.mdecZTAKosu = mRow.Item("TAKOSU")
                    gobjZaitz.mdecZTADkei = Int(mRow.Item("TADKEI"))
                    gobjZaitz.mdecZTADkeis = Int(mRow.Item("TADKEIS"))
                    gobjZaitz.mdecZTAUkei = Int(mRow.Item("TAUKEI"))
                    gobjZaitz.mdecZTAUkeis = Int(mRow.Item("TAUKEIS"))
                Case 2
                    ' ロジ無し時の帳簿在庫をセット
                    gobjZaitz.mdecZTAKosu = mRow.Item("TYKOSU")
                    gobjZaitz.mdecZTADkei = Int(mRow.Item("TYDKEI"))
                    gobjZaitz.mdecZTADkeis = Int(mRow.Item("TYDKEIS"))
                    gobjZaitz.mdecZTAUkei = Int(mRow.Item("TYUKEI"))
                    gobjZaitz.mdecZTAUkeis = Int(mRow.Item("TYUKEIS"))
                Case 3
                    gobjZaitz.mdecZTAKosu = 0
                    gobjZaitz.mdecZTADkei = 0
                    gobjZaitz.mdecZTADkeis = 0
                    gobjZaitz.mdecZTAUkei = 0
                    gobjZaitz.mdecZTAUkeis = 0

            End Select
        End If

        '
        Return intFlag

    End Function
#Region "帳簿在庫取得"
    ''' <summary>
    ''' Book stock is built in two passes over the same gdtbMain: purchases first, then sales. Sales
    ''' run only if the purchase pass returned True, because the sales pass finds and subtracts from
    ''' rows that the purchase pass created.
    ''' </summary>
    Private Function Fnc帳簿在庫取得_Main() As Boolean
        Dim mblnFlag As Boolean
        mblnFlag = Fnc帳簿在庫取得_仕入()
        If mblnFlag Then
            mblnFlag = Fnc帳簿在庫取得_売上()
        End If
        '
        Return mblnFlag
    End Function
    ''' <summary>
    ''' Sets up the shared dialog gFrm集計明細 for the processing date, shows it modally and adds its
    ''' output to gdtbMain. On cancel the GoTo jumps past the Return, so the function returns the
    ''' default False and leaves gdtbMain unsorted.
    ''' </summary>
    Private Function Fnc帳簿在庫取得_仕入() As Boolean
        Dim mblnFlag As Boolean = True
        '
        Dim mintDate As Integer
        Dim mstrSortKey As String = " TENPO , BUMON , JAN , MKUBN "
        Dim mdtb仕入 As DataTable

        Dim mView As DataView
        Dim mRowView As DataRowView
        '処理日付セット
        mintDate = Replace(txtDate.Text, "/", "")

        '取得値ゲット
        With gFrm集計明細
            Call .subPara_new()
            .gintDataTableNo = 1
            .gintBaraType = 1
            .gintTanaDate = 0
            .gblnTanaFlag = True
            '
            .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_3) */ "
            .gParaヒント(6).strHinto = " /*+ INDEX(sitzm sitzm_idx_3) */ "
            .gParaヒント(8).strHinto = " /*+ INDEX(idotz idotz_idx_3) */ "
            ' 検索 日付
            .gPara基本(1).blnWhereFlag = False
            .gPara基本(1).lngFrom = mintDate
            .gPara基本(1).lngTo = mintDate

            ' 集計単位
            .gPara基本(3).intGroup = 0
            .gPara基本(6).intGroup = 1
            .gPara基本(10).intGroup = 2

            .gPara取得(41).blnGetFlag = True
            '
            .gPara取得(1).blnGetFlag = True
            .gPara取得(1).intTotal41 = 1
            .gPara取得(7).blnGetFlag = True
            .gPara取得(7).intTotal41 = 1
            .gPara取得(8).blnGetFlag = True
            .gPara取得(8).intTotal41 = 1
            .gPara取得(9).blnGetFlag = True
            .gPara取得(9).intTotal41 = 1
            .gPara取得(10).blnGetFlag = True
            .gPara取得(10).intTotal41 = 1

            ' 店舗/部門数
            .gPara明細(1).blnGetFlag = True
            .gPara明細(2).blnGetFlag = True
            .gPara明細(3).blnGetFlag = True
            .gPara明細(14).blnGetFlag = True
            .gPara明細(15).blnGetFlag = True

            .ShowDialog()

            ' フォームのボタンがキャンセルの場合
            If .gblnCancel = False Then
                ' mdecRec_Cnt grows in both passes, so after the sales pass it holds the sum of
                ' both output row counts.
                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count
                '処理は実行する
            Else
                '実行しない
                mblnFlag = False
                GoTo Jump_End
            End If
            Call sub仕入Data_To_dtbMain()

        End With
        ' gdtbMain is sorted by copying: Clone gives an empty table with the same columns and
        ' constraints, and the rows are imported in the view's sort order. The import must happen
        ' before Clear, since clearing first would leave nothing to copy.
        mView = gdtbMain.DefaultView
        '一時退避
        mdtb仕入 = gdtbMain.Clone
        'View-Sort
        mView.Sort = mstrSortKey
        'Sort後をバックアップへセット
        For Each mRowView In mView
            mdtb仕入.ImportRow(mRowView.Row)
        Next
        'gdtbMainへ
        '一旦クリア
        gdtbMain.Clear()
        ' Clone keeps the primary key, so Rows.Find still works on the new gdtbMain in the sales
        ' pass.
        gdtbMain = mdtb仕入
        '
        Return mblnFlag
Jump_End:

    End Function
    ''' <summary>
    ''' Merges each aggregated purchase row into gdtbMain under store, department, JAN and an MKUBN
    ''' of 0. Values pass through shared fields such as gintTenpo and gdecKosu, which subMain_Insert
    ''' and sub仕入Main_UpDate read, so these must be set before either call.
    ''' </summary>
    Private Sub sub仕入Data_To_dtbMain()
        Dim rowDataOut As DataRow
        'Recordカウント
        Dim mintRecCnt As Integer
        Dim i As Integer
        'キー
        Dim mObjKey(3) As Object
        'データセット
        Dim rowMain As DataRow

        mintRecCnt = gFrm集計明細.gudtOutTable_1.Rows.Count

        For i = 0 To mintRecCnt - 1
            rowDataOut = gFrm集計明細.gudtOutTable_1.Rows(i)

            gintTenpo = rowDataOut.Item("GTENPO")
            gintBumon = rowDataOut.Item("GBUMON")
            glngJan = rowDataOut.Item("GSYOHN")
            gintMkubn = 0

            gdecKosu = rowDataOut.Item("TOT1_KOSU")
            gdecDKEI = rowDataOut.Item("TOT1_DKEI")
            gdecDKEIS = rowDataOut.Item("TOT1_DKEI_S")
            gdecUKEI = rowDataOut.Item("TOT1_UKEI")
            gdecUKEIS = rowDataOut.Item("TOT1_UKEI_S")
            'キー設定
            mObjKey(0) = gintTenpo
            mObjKey(1) = gintBumon
            mObjKey(2) = glngJan
            mObjKey(3) = gintMkubn
            '
            rowMain = gdtbMain.Rows.Find(mObjKey)
            If rowMain Is Nothing Then
                ' An unknown key whose five totals are all zero adds no row. An existing row is
                ' updated even with zeros, which leaves it unchanged.
                If gdecKosu = 0 And gdecDKEI = 0 And gdecDKEIS = 0 And gdecUKEI = 0 And gdecUKEIS = 0 Then
                    GoTo Jump_Next
                End If
                Call subMain_Insert(1)

            Else
                Call sub仕入Main_UpDate(rowMain)
            End If
            '
Jump_Next:

            ' Runs for every output row, including skipped ones, because the label sits above this
            ' call. The purchase amounts are passed UKEI first, then DKEI.
            Call subdtbSub_Bumon_Set(gintTenpo, gintBumon, gdecUKEI, gdecDKEI)
        Next

    End Sub
    ''' <summary>
    ''' Creates a gdtbMain row for the current shared key fields, applies the movement chosen by
    ''' intType (1 adds purchases, 2 subtracts sales, 3 is the stocktake update) and only then adds
    ''' the row. The update routines use CDec on the TY columns, so a new row must already hold
    ''' numbers there, because DBNull would throw. Any other intType adds the row with its key and
    ''' default values only.
    ''' </summary>
    Private Sub subMain_Insert(intType As Integer)
        Dim rowMain As DataRow
        rowMain = gdtbMain.NewRow
        '
        rowMain.Item("TENPO") = gintTenpo
        rowMain.Item("BUMON") = gintBumon
        rowMain.Item("JAN") = glngJan
        rowMain.Item("MKUBN") = gintMkubn
        If gintIniMATE = 2 Then
            If glngJan <> 0 Then
                Call subSyohn_Get(gintTenpo, glngJan, rowMain)
            End If
        End If
        '
        Select Case intType
            Case 1 '仕入
                Call sub仕入Main_UpDate(rowMain)
            Case 2 '売上
                Call sub売上Main_UpDate(rowMain)
            Case 3 '棚卸
                Call sub棚卸Main_UpDate(rowMain)
        End Select
        ' A duplicate key would throw a ConstraintException here; both callers insert only after
        ' Find returned Nothing.
        gdtbMain.Rows.Add(rowMain)
    End Sub


    ''' <summary>
    ''' Adds the current purchase totals to the row's book-stock columns, and sub売上Main_UpDate later
    ''' subtracts sales from the same columns. With purchases of 10 and sales of 3 the row ends with
    ''' TYKOSU 7.
    ''' </summary>
    Private Sub sub仕入Main_UpDate(rowFind As DataRow)
        rowFind.Item("TYKOSU") = CDec(rowFind.Item("TYKOSU")) + gdecKosu
        rowFind.Item("TYDKEI") = CDec(rowFind.Item("TYDKEI")) + gdecDKEI
        rowFind.Item("TYDKEIS") = CDec(rowFind.Item("TYDKEIS")) + gdecDKEIS
        rowFind.Item("TYUKEI") = CDec(rowFind.Item("TYUKEI")) + gdecUKEI
        rowFind.Item("TYUKEIS") = CDec(rowFind.Item("TYUKEIS")) + gdecUKEIS

    End Sub
    ''' <summary>
    ''' Uses the same dialog setup, cancel handling and sorting as the purchase pass, but requests
    ''' fetch items 11 and 12 plus detail items 4 and 11, and subtracts the results from gdtbMain.
    ''' </summary>
    Private Function Fnc帳簿在庫取得_売上() As Boolean
        Dim mblnFlag As Boolean = True
        '
        Dim mintDate As Integer
        Dim mstrSortKey As String = " TENPO , BUMON , JAN , MKUBN "
        '売上データ取得
        Dim mdtb売上 As DataTable

        Dim mView As DataView
        Dim mRowView As DataRowView
        '処理日付セット
        mintDate = Replace(txtDate.Text, "/", "")

        '取得値ゲット
        With gFrm集計明細

            Call .subPara_new()
            .gintDataTableNo = 1
            .gintBaraType = 1
            .gintTanaDate = 0
            .gblnTanaFlag = True
            '
            .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_3) */ "
            .gParaヒント(6).strHinto = " /*+ INDEX(sitzm sitzm_idx_3) */ "
            .gParaヒント(8).strHinto = " /*+ INDEX(idotz idotz_idx_3) */ "
            ' 検索 日付
            .gPara基本(1).blnWhereFlag = False
            .gPara基本(1).lngFrom = mintDate
            .gPara基本(1).lngTo = mintDate
            ' 集計単位
            .gPara基本(3).intGroup = 0
            .gPara基本(6).intGroup = 1
            .gPara基本(10).intGroup = 2

            .gPara取得(41).blnGetFlag = True

            .gPara取得(11).blnGetFlag = True
            .gPara取得(11).intTotal41 = 1

            .gPara取得(12).blnGetFlag = True
            .gPara取得(12).intTotal41 = 1

            ' 店舗/部門数
            .gPara明細(1).blnGetFlag = True
            .gPara明細(2).blnGetFlag = True
            .gPara明細(3).blnGetFlag = True
            .gPara明細(14).blnGetFlag = True
            .gPara明細(15).blnGetFlag = True
            .gPara明細(4).blnGetFlag = True
            .gPara明細(11).blnGetFlag = True

            .ShowDialog()

            ' フォームのボタンがキャンセルの場合
            If .gblnCancel = False Then
                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count
                '処理は実行する
            Else
                '実行しない
                mblnFlag = False
                GoTo Jump_End
            End If
            Call sub売上Data_To_dtbMain()

        End With
        '売上データ取得をーSort
        mView = gdtbMain.DefaultView
        '一時退避
        mdtb売上 = gdtbMain.Clone
        'View-Sort
        mView.Sort = mstrSortKey
        'Sort後をバックアップへセット
        For Each mRowView In mView
            mdtb売上.ImportRow(mRowView.Row)
        Next
        'gdtbMainへ
        '一旦クリア
        gdtbMain.Clear()
        gdtbMain = mdtb売上
        '
        Return mblnFlag
Jump_End:

    End Function
    ''' <summary>
    ''' Unlike the purchase merge, this has no all-zero check, so every sales row with an unknown
    ''' key creates a row. That row starts at zero and goes negative after the subtraction.
    ''' </summary>
    Private Sub sub売上Data_To_dtbMain()
        Dim rowDataOut As DataRow
        'Recordカウント
        Dim mintRecCnt As Integer
        Dim i As Integer
        'キー
        Dim mObjKey(3) As Object
        'データセット
        Dim rowMain As DataRow

        mintRecCnt = gFrm集計明細.gudtOutTable_1.Rows.Count

        For i = 0 To mintRecCnt - 1
            rowDataOut = gFrm集計明細.gudtOutTable_1.Rows(i)

            gintTenpo = rowDataOut.Item("GTENPO")
            gintBumon = rowDataOut.Item("GBUMON")
            glngJan = rowDataOut.Item("GSYOHN")
            gintMkubn = 0

            gdecKosu = rowDataOut.Item("TOT1_KOSU")
            gdecDKEI = rowDataOut.Item("TOT1_DKEI")
            gdecDKEIS = rowDataOut.Item("TOT1_DKEI_S")
            ' Sales amount is URKEI minus twice UNEBIK. With URKEI 1000 and UNEBIK 50 it is 1000 +
            ' 50 × -2 = 900, and the 900 is then subtracted from TYUKEI.
            gdecUKEI = CDec(rowDataOut.Item("TOT1_URKEI")) + (CDec(rowDataOut.Item("TOT1_UNEBIK")) * -2)
            gdecUKEIS = rowDataOut.Item("TOT1_UKEI_S")
            'キー設定
            mObjKey(0) = gintTenpo
            mObjKey(1) = gintBumon
            mObjKey(2) = glngJan
            mObjKey(3) = gintMkubn
            '
            rowMain = gdtbMain.Rows.Find(mObjKey)
            If rowMain Is Nothing Then
                Call subMain_Insert(2)
            Else
                Call sub売上Main_UpDate(rowMain)
            End If
            ' Passes the raw UNEBIK value and zero, not the computed sales amount.
            Call subdtbSub_Bumon_Set(gintTenpo, gintBumon, rowDataOut.Item("TOT1_UNEBIK"), 0)
        Next

    End Sub
    ''' <summary>
    ''' A key first seen in sales, with 3 pieces, ends at TYKOSU -3.
    ''' </summary>
    Private Sub sub売上Main_UpDate(rowFind As DataRow)
        rowFind.Item("TYKOSU") = CDec(rowFind.Item("TYKOSU")) - gdecKosu
        rowFind.Item("TYDKEI") = CDec(rowFind.Item("TYDKEI")) - gdecDKEI
        rowFind.Item("TYDKEIS") = CDec(rowFind.Item("TYDKEIS")) - gdecDKEIS
        rowFind.Item("TYUKEI") = CDec(rowFind.Item("TYUKEI")) - gdecUKEI
        rowFind.Item("TYUKEIS") = CDec(rowFind.Item("TYUKEIS")) - gdecUKEIS
        '

    End Sub
    ''' <summary>
    ''' Takes the row ByRef but returns at once, leaving the row as it was.
    ''' </summary>
    Private Sub subSyohn_Get(intTenpo As Integer, lngJan As Long, ByRef dROW As DataRow)
        Return

    End Sub
#End Region

    '*************************************************
    '処理名 : 更新実行処理
    '内容   : 確認メッセージを表示します。
    '*************************************************
    Private Sub sub更新実行処理()
        Dim mstrMsg As String
        Dim blnRtn As Boolean

        Dim mRtn As DialogResult

#Region "確認メッセージの表示"
        mstrMsg = "棚卸更新処理を実行してもよいですか。？"
        ' Button2 makes No the default button, so pressing Enter cancels the run.
        mRtn = MessageBox.Show(mstrMsg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If mRtn = DialogResult.No Then
            '確認メッセージで「いいえ」の場合、処理を終了する。
            Exit Sub
        End If
        '
        Dim intRet As Integer
#End Region
        '
        intRet = Fnc実行前条件チェック() '店舗設定か？
        ' A return of 0 lets the run go ahead. A 1 means no store is set for stocktake, and any
        ' other value means no department is set, as the Else branch messages show.
        If intRet = 0 Then
            ' The form stays disabled through the whole chain and is enabled again before the
            ' result message, so no second run can start in the meantime.
            Me.Enabled = False
            ' Index 0 is set to 11, which matches the last step value later written to index 1.
            CntFP.mcntFPintPbar(0) = 11
            CntFP.mcntFPintPbar(1) = 1
            CntFP.cntsubFP_Disp(6)
            With gobjCommDB
                '*グラフエリアメッセージ
                If .FncGET_MSG(37, 37) = True Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            '
            CntFP.cntsubFP_Disp(5)
            '
            gobjCommDB.psbログ出力(gstrPGMID & ",棚卸更新処理開始")
#Region "Main処理..."
            Call subgdtbMain_New_Set()
            Call sub店舗設定_To_gdtbTenpo()
            CntFP.mcntFPintPbar(1) = 2
            CntFP.cntsubFP_Disp(6)
            Call sub部門設定_To_gdtbBumon()

            CntFP.mcntFPintPbar(1) = 3
            CntFP.cntsubFP_Disp(6)
            gobjCommDB.psbログ出力(gstrPGMID & ",棚卸更新管理書き出し中")
            ' The transaction begins only after this step succeeds. A False here skips every later
            ' stage and leads to the failure message.
            blnRtn = Fnc棚卸管理設定()

            'ロジ情報取得が終了した時点で不要なため消す
            gdtbSub_Bumon.Clear()
            '原価率用に部門マスタからDataTbleセット
            Call sub原価率用_BumonS_New_Set()
            CntFP.mcntFPintPbar(1) = 4
            CntFP.cntsubFP_Disp(6)
            If blnRtn = True Then
                ' The previous records are deleted under the same transaction as the stock records,
                ' count history and store update, so a run that stops does not lose them.
                ' Commit happens only when every step returned True; otherwise the transaction is
                ' disposed, which rolls it back.
                mtrnOracle = mcnnMate.BeginTransaction
                gobjCommDB.psbログ出力(gstrPGMID & ",在庫＆棚卸履歴　削除中")
                blnRtn = Fnc前回棚卸削除()
                CntFP.mcntFPintPbar(1) = 5
                CntFP.cntsubFP_Disp(6)
                If blnRtn = True Then
                    '帳簿残高
                    gobjCommDB.psbログ出力(gstrPGMID & ",帳簿在庫データの取得中")
                    ' Book stock must fill gdtbMain before Fnc在庫ＴＲ作成処理, which turns each of its
                    ' rows into a stock record.
                    blnRtn = Fnc帳簿在庫取得_Main()
                    CntFP.mcntFPintPbar(1) = 6
                    CntFP.cntsubFP_Disp(6)
                    If blnRtn = True Then
                        gobjCommDB.psbログ出力(gstrPGMID & ",棚卸データの取得中")
                        blnRtn = Fnc棚卸在庫取得_Main()
                        CntFP.mcntFPintPbar(1) = 7
                        CntFP.cntsubFP_Disp(6)
                        If blnRtn = True Then
                            gobjCommDB.psbログ出力(gstrPGMID & ",原価率データの処理得中")
                            blnRtn = Fnc原価率処理_Main()
                            CntFP.mcntFPintPbar(1) = 8
                            CntFP.cntsubFP_Disp(6)
                            If blnRtn = True Then
                                gobjCommDB.psbログ出力(gstrPGMID & ",在庫ＴＲ作成中")
                                blnRtn = Fnc在庫ＴＲ作成処理()
                                CntFP.mcntFPintPbar(1) = 9
                                CntFP.cntsubFP_Disp(6)
                                If blnRtn = True Then
                                    gobjCommDB.psbログ出力(gstrPGMID & ",棚卸履歴の書き出し中")
                                    blnRtn = Fnc棚卸履歴セット()
                                    CntFP.mcntFPintPbar(1) = 10
                                    CntFP.cntsubFP_Disp(6)
                                    If blnRtn = True Then
                                        gobjCommDB.psbログ出力(gstrPGMID & ",店舗マスターを更新後設定中")
                                        ' The store update must use the same transaction, so the
                                        ' transaction is attached just before the call.
                                        gobjTenpo.mtrnOracle = mtrnOracle
                                        blnRtn = FncTenpo_更新終了_set()
                                        CntFP.mcntFPintPbar(1) = 11
                                        CntFP.cntsubFP_Disp(6)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Progress and message are reset on success and on failure alike, before the commit or
            ' rollback.
            CntFP.mcntFPintPbar(1) = 0
            CntFP.cntsubFP_Disp(6)
            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)
            '
            Me.Enabled = True
            '
            If blnRtn = True Then
                mtrnOracle.Commit()
                mstrMsg = "棚卸更新処理は正常終了しました。"
                mRtn = MessageBox.Show(mstrMsg, "確認", MessageBoxButtons.OK)
                'ログ出力
                Call sub結果ログ書出()
                '店舗名、店舗所属エリアを表示
                Call sub店舗設定()

            Else
                mtrnOracle.Dispose()
                mstrMsg = "棚卸更新処理は異常終了しました。"
                mRtn = MessageBox.Show(mstrMsg, "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
#End Region
        Else
            If intRet = 1 Then
                MsgBox("棚卸対象の店舗が設定されていません。", MsgBoxStyle.OkOnly, "処理中止")
            Else
                MsgBox("棚卸対象の部門が設定されていません。", MsgBoxStyle.OkOnly, "処理中止")
            End If
        End If
    End Sub

End Class
