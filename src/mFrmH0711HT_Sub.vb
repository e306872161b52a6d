' Prepares and runs a stocktake update for a range of stores. sub店舗設定 builds gdtbTenpo and the
' dgvTenpo grid for the date in txtDate, and the user's per-row marks in dgvTenpo and dgvBumon
' become flags on gdtbTenpo (TANA_FLAG) and gdtbBumon (TY_FLAG, TA_FLAG). The database steps then
' act only on stores whose TANA_FLAG is 1, pairing them with departments according to those flags.
' Fnc棚卸管理設定 opens the transaction held in the field mtrnOracle, which the other database methods
' hand to gobjTanakan and gobjZaitz. Fnc棚卸在庫取得_Main collects stock totals through the gFrm集計明細
' dialog into gdtbMain, whose keyed schema comes from subgdtbMain_New_Set.
Option Explicit On

Partial Public Class mFrmH0711HT
    Inherits System.Windows.Forms.Form

    '=========================================
    ' 結果ログ書出
    '=========================================
    Private Sub sub結果ログ書出()
        ' Writes one log line for each store whose TANA_FLAG is 1, so stores left at 0 produce
        ' nothing. The store code is padded to five digits (store 12 becomes 00012), and the
        ' entered date is shown again with slashes through the 0000/00/00 mask.
        Dim intX As Integer
        Dim intTENPO As Integer
        Dim intTANA_DATE As Integer
        Dim intColCount As Integer
        Dim rowData As DataRow

        intColCount = gdtbTenpo.Rows.Count

        ' Removing the slashes turns the entered date into an eight-digit integer. The same
        ' conversion is repeated in the other methods here, so non-numeric text makes CInt throw.
        intTANA_DATE = CInt(Replace(txtDate.Text, "/", ""))
        For intX = 0 To intColCount - 1
            rowData = gdtbTenpo.Rows(intX)
            If CInt(rowData("TANA_FLAG")) = 1 Then
                intTENPO = CInt(rowData("TENPOCD"))
                ' The operator value is element 8 of gFrmプリント範囲.CntHP.mcntHP_NAME, converted to
                ' Long and printed without padding.
                gobjCommDB.psbログ出力(gstrPGMID & ",棚卸更新店舗 : " &
                                       Format(intTENPO, "00000") &
                                       ",棚卸更新日付 : " & Format(intTANA_DATE, "0000/00/00") &
                                       ",担当者 : " & Format(CLng(gFrmプリント範囲.CntHP.mcntHP_NAME(8)), "#0"))
            End If
        Next
    End Sub

    '==================================================
    '   実行前条件チェック
    '==================================================
    Private Function Fnc実行前条件チェック() As Integer

        ' Returns 1 when no store row in dgvTenpo has a blank TENPONG cell. If the stores pass, it
        ' returns 2 when no department row in dgvBumon has a blank BUMONNG cell, and otherwise 0.
        ' A grid with no rows counts as having no open row, so an empty store list gives 1. Stores
        ' are checked first, so 1 is returned when both checks fail.
        Dim intX As Integer
        Dim intRowCount As Integer
        Dim blnNGFlag As Boolean
        Dim intReturn As Integer

        intReturn = 0

        '--------------------------------------------------------------
        '   店舗の対象チェック
        '--------------------------------------------------------------
        intRowCount = dgvTenpo.Rows.Count

        blnNGFlag = False
        For intX = 0 To intRowCount - 1
            ' A row counts as open as soon as its NG cell is blank. VB string comparison treats an
            ' unset cell the same as "", so rows that sub店舗設定 marked 対象, where TENPONG is never
            ' written, pass.
            If CStr(dgvTenpo.Rows(intX).Cells("TENPONG").Value) = "" Then
                blnNGFlag = True
                Exit For
            End If
        Next

        ' blnNGFlag is True when an open row was found, so Not blnNGFlag means every row is
        ' excluded.
        If Not blnNGFlag Then
            intReturn = 1
            Return intReturn    '　NG
        End If

        '--------------------------------------------------------------
        '   部門の対象チェック
        '--------------------------------------------------------------
        intRowCount = dgvBumon.Rows.Count

        blnNGFlag = False
        For intX = 0 To intRowCount - 1
            If CStr(dgvBumon.Rows(intX).Cells("BUMONNG").Value) = "" Then
                blnNGFlag = True
                Exit For
            End If
        Next

        If Not blnNGFlag Then
            intReturn = 2
            Return intReturn    '　NG
        End If

        Return intReturn

    End Function

    '============================================================
    '   gdtbTenpo : 処理フラグセット
    '============================================================
    Private Sub sub店舗設定_To_gdtbTenpo()

        ' Copies the grid's 対象 marks into gdtbTenpo.TANA_FLAG, looking each row up through the
        ' TENPOCD primary key set in subdtbTenpo_New. Grid rows whose store is missing from the
        ' table are skipped. This method only ever writes 1 and never writes 0, so clearing the
        ' flags depends on gdtbTenpo being rebuilt.
        Dim intColCount As Integer
        Dim intTENPO As Integer
        Dim intX As Integer
        Dim rowFind As DataRow
        Dim strFind(0) As Object

        intColCount = dgvTenpo.Rows.Count
        For intX = 0 To intColCount - 1
            intTENPO = CInt(dgvTenpo.Rows(intX).Cells("TENPOCD").Value)

            ' Rows.Find takes the key values in an Object array that matches the primary key's
            ' columns, here the single column TENPOCD.
            strFind(0) = intTENPO
            rowFind = gdtbTenpo.Rows.Find(strFind)
            If rowFind Is Nothing Then
                Continue For
            End If
            If CStr(dgvTenpo.Rows(intX).Cells("TENPOOK").Value) <> "" Then
                rowFind("TANA_FLAG") = 1
            End If
        Next
    End Sub


    '============================================================
    '   gdtbBumon : 処理フラグセット
    '============================================================
    Private Sub sub部門設定_To_gdtbBumon()

        ' Each dgvBumon row is found in gdtbBumon by BUMONCD. A blank BUMONNG sets TY_FLAG to 1
        ' and chooses TA_FLAG from the first non-blank of BUMONTANA (1), BUMONTYOU (2) and
        ' BUMONZERO (3); if all three are blank, TA_FLAG is left unchanged. A non-blank BUMONNG
        ' sets TA_FLAG to 4 and leaves TY_FLAG as it was. BKUBN2 is filled in from gobjBumon
        ' afterwards.
        Dim intBumon As Integer
        Dim intX As Integer
        Dim rowFind As DataRow
        Dim strFind(0) As Object
        Dim tblBKUBN2 As DataTable
        Dim intRows As Integer
        Dim intColCount As Integer
        Dim rowTEMP As DataRow

        intColCount = dgvBumon.Rows.Count

        tblBKUBN2 = New DataTable
        For intX = 0 To intColCount - 1
            intBumon = CInt(dgvBumon.Rows(intX).Cells("BUMONCD").Value)

            strFind(0) = intBumon
            rowFind = gdtbBumon.Rows.Find(strFind)

            If rowFind Is Nothing Then
                Continue For
            End If

            ' Example: a row with BUMONNG blank and both BUMONTYOU and BUMONZERO marked gets
            ' TY_FLAG 1 and TA_FLAG 2, because BUMONTYOU is tested before BUMONZERO.
            If CStr(dgvBumon.Rows(intX).Cells("BUMONNG").Value) = "" Then
                rowFind("TY_FLAG") = 1
                If CStr(dgvBumon.Rows(intX).Cells("BUMONTANA").Value) <> "" Then
                    rowFind("TA_FLAG") = 1
                ElseIf CStr(dgvBumon.Rows(intX).Cells("BUMONTYOU").Value) <> "" Then
                    rowFind("TA_FLAG") = 2
                ElseIf CStr(dgvBumon.Rows(intX).Cells("BUMONZERO").Value) <> "" Then
                    rowFind("TA_FLAG") = 3
                End If
            Else
                ' 4 is the TA_FLAG value that Fnc前回棚卸削除 tests to skip a department.
                rowFind("TA_FLAG") = 4
            End If
        Next

        With gobjBumon
            '---------------------------------------------------------------
            '   部門区分２の取得
            '---------------------------------------------------------------
            tblBKUBN2.Clear()

            ' BKUBN2 values are copied only when Fnc部門区分２_Get returns True; on False, gdtbBumon's
            ' BKUBN2 column stays as it was. Returned departments that are absent from gdtbBumon
            ' are ignored.
            If .Fnc部門区分２_Get(tblBKUBN2) Then
                '対象部門をセット
                For intRows = 0 To tblBKUBN2.Rows.Count - 1
                    rowTEMP = tblBKUBN2.Rows(intRows)
                    strFind(0) = CInt(rowTEMP("BUMON"))
                    rowFind = gdtbBumon.Rows.Find(strFind)
                    If rowFind Is Nothing Then
                        Continue For
                    End If

                    rowFind("BKUBN2") = CInt(rowTEMP("BKUBN2"))
                Next
            End If
        End With
    End Sub

    '============================================================
    '   店舗 : 棚卸更新終了設定
    '============================================================
    Private Function FncTenpo_更新終了_set() As Boolean

        ' For each store flagged 1, passes the entered date and an update flag to
        ' gobjTenpo.Fnc棚卸更新終了設定 under company gintIni会社. Comparing yyyymmdd integers orders them
        ' the same way as the calendar. The loop stops at the first store whose call returns False
        ' and returns False; stores handled before it are not undone here.
        Dim intX As Integer
        Dim intUPDATE_FLAG As Integer
        Dim intTANA_DATE1 As Integer
        Dim intZAI_DATE1 As Integer
        Dim intTANA_DATE As Integer
        Dim intColCount As Integer
        Dim rowTEMP As DataRow

        FncTenpo_更新終了_set = True

        intColCount = gdtbTenpo.Rows.Count

        intTANA_DATE = CInt(Replace(txtDate.Text, "/", ""))
        For intX = 0 To intColCount - 1
            rowTEMP = gdtbTenpo.Rows(intX)
            If CInt(rowTEMP("TANA_FLAG")) <> 1 Then
                Continue For
            End If

            ' TENPODATE is a String column in gdtbTenpo, so it is converted to Integer here for
            ' the comparison.
            intTANA_DATE1 = CInt(rowTEMP("TENPODATE"))

            ' Example: an entered date one day after TENPODATE gives flag 1 and passes TENPODATE
            ' as the third argument. An equal or earlier entered date gives flag 0.
            If intTANA_DATE > intTANA_DATE1 Then
                intUPDATE_FLAG = 1
                intZAI_DATE1 = intTANA_DATE1
            Else
                intUPDATE_FLAG = 0
            End If
            ' intTANA_DATE1 is reused here: after the comparison it holds the entered date, which
            ' becomes the second argument.
            intTANA_DATE1 = intTANA_DATE
            With gobjTenpo
                .mintKAISYA = gintIni会社
                .mintCD = CInt(rowTEMP("TENPOCD"))
                FncTenpo_更新終了_set = .Fnc棚卸更新終了設定(intUPDATE_FLAG, intTANA_DATE1, intZAI_DATE1)
                If Not FncTenpo_更新終了_set Then
                    Exit Function
                End If
            End With
        Next

        Return FncTenpo_更新終了_set

    End Function

    '===============================================================================
    'Ｆｕｎｃｔｉｏｎ名　：  Function Fnc棚卸管理設定() As Boolean
    'ＮＥＷ　ＳＰＥＣ ;
    '<概要>　棚卸管理の設定
    '<説明> 　　棚卸管理＝変換後＝為、店舗別の部門別管理を行う
    '            一度削除して作成を行う （店・部門・役
    '<備考>　　　　　　　　　　　　　　　　　　　               
    'Ｉｎｐｕｔ　　：　指定なし
    'Ｏｕｔｐｕｔ　：　指定なし
    '<履歴>　　　　　　１．新規作成　　　/6/9　　　　-
    '===============================================================================
    Private Function Fnc棚卸管理設定() As Boolean

        ' Rebuilds the stocktake management records inside one transaction. gobjTanakan first
        ' deletes the rows for company gintIni会社, store gintIni店舗 and terminal gintIni端末, then
        ' Fnc棚卸管理_内容設定 inserts the new ones. Commit is issued only when both steps return True, so
        ' after a failed insert the delete is not committed either.
        Fnc棚卸管理設定 = True

        ' The transaction is kept in the field mtrnOracle. Fnc棚卸管理_内容設定 uses it through
        ' gobjTanakan without assigning it again, and Fnc前回棚卸削除 and Fnc棚卸履歴セット hand it to
        ' gobjZaitz.
        mtrnOracle = mcnnMate.BeginTransaction()

        With gobjTanakan
            .mtrnOracle = mtrnOracle
            .mintKAISYA = gintIni会社
            .mintTENPO = gintIni店舗
            .mintTNMTNO = gintIni端末
            Fnc棚卸管理設定 = .FncTANAKAN_Delete
        End With

        If Fnc棚卸管理設定 Then
            Fnc棚卸管理設定 = Fnc棚卸管理_内容設定()
            If Fnc棚卸管理設定 Then
                '   コミット
                mtrnOracle.Commit()
            End If
        End If

    End Function

    '===============================================================================
    'Ｆｕｎｃｔｉｏｎ名　：  Function Fnc棚卸管理_内容設定() As Boolean
    'ＮＥＷ　ＳＰＥＣ ;
    '<概要>　棚卸管理の設定
    '<説明> 　　棚卸管理＝変換後＝為、店舗別の部門別管理を行う
    '            一度削除して作成を行う （店・部門・役
    '<備考>　　　　　　　　　　　　　　　　　　　               
    'Ｉｎｐｕｔ　　：　指定なし
    'Ｏｕｔｐｕｔ　：　指定なし
    '<履歴>　　　　　　１．新規作成　　　/6/9　　　　-
    '===============================================================================
    Private Function Fnc棚卸管理_内容設定() As Boolean

        ' Inserts one record for every pair of a store with TANA_FLAG 1 and a department with
        ' TY_FLAG 1. Example: 2 flagged stores and 3 departments with TY_FLAG 1 give 6 inserts.
        ' The first failed insert returns False at once, and Fnc棚卸管理設定 then skips the commit.
        Dim intTenpoColCount As Integer
        Dim intBumonColCount As Integer
        Dim intTenpoIndex As Integer
        Dim intBumonIndex As Integer

        Dim rowFindBumon As DataRow
        Dim rowFindTenpo As DataRow

        intTenpoColCount = gdtbTenpo.Rows.Count
        intBumonColCount = gdtbBumon.Rows.Count

        ' Company, store and terminal are set again here, with the same values that Fnc棚卸管理設定 set
        ' before the delete.
        With gobjTanakan
            .mintKAISYA = gintIni会社
            .mintTENPO = gintIni店舗
            .mintTNMTNO = gintIni端末

            For intTenpoIndex = 0 To intTenpoColCount - 1
                rowFindTenpo = gdtbTenpo.Rows(intTenpoIndex)
                If CInt(rowFindTenpo("TANA_FLAG")) <> 1 Then
                    Continue For
                End If
                .mintTTENPO = CInt(rowFindTenpo("TENPOCD"))

                For intBumonIndex = 0 To intBumonColCount - 1
                    rowFindBumon = gdtbBumon.Rows(intBumonIndex)
                    If CInt(rowFindBumon("TY_FLAG")) <> 1 Then
                        Continue For
                    End If

                    .mintTBUMON = CInt(rowFindBumon("BUMONCD"))
                    ' Because of the filter above, mintTYOU is always 1 here. mintTANA carries
                    ' TA_FLAG as sub部門設定_To_gdtbBumon set it.
                    .mintTYOU = CInt(rowFindBumon("TY_FLAG"))
                    .mintTANA = CInt(rowFindBumon("TA_FLAG"))

                    If .fncTANAKAN_Insert = False Then
                        Return False
                    End If
                Next
            Next
        End With

        Return True

    End Function

    '===============================================================================
    'Ｆｕｎｃｔｉｏｎ名　：  Function Fnc前回棚卸削除() As Boolean
    'ＮＥＷ　ＳＰＥＣ ;
    '<概要>　前回棚卸削除　処理
    '<説明> 　　
    '<備考>　　　　　　　　　　　　　　　　　　　               
    'Ｉｎｐｕｔ　　：　指定なし
    'Ｏｕｔｐｕｔ　：　指定なし
    '<履歴>　　　　　　１．新規作成　　　/6/9　　　　-
    '===============================================================================
    Private Function Fnc前回棚卸削除() As Boolean
        ' For each store flagged 1, calls gobjZaitz.Fnc在庫ＴＲ_Data_ClearB once per department and
        ' then Fnc棚卸履歴_Data_Clear once for the store, under mtrnOracle and with the entered date.
        ' Any False result returns False immediately; otherwise the function value stays True from
        ' its first assignment.
        Dim intDATE As Integer
        Dim intTENPO As Integer
        Dim intTENPOColCount As Integer
        Dim intBUMONColCount As Integer
        Dim intTENPOIndex As Integer
        Dim intBUMONIndex As Integer

        Dim rowFIND As DataRow
        Dim rowFindBumon As DataRow
        Dim strKey(0) As Object
        Dim rowFindTenpo As DataRow

        Fnc前回棚卸削除 = True

        intTENPOColCount = gdtbTenpo.Rows.Count

        intDATE = CInt(Replace(txtDate.Text, "/", ""))
        With gobjZaitz
            .mtrnOracle = mtrnOracle
            For intTENPOIndex = 0 To intTENPOColCount - 1
                rowFindTenpo = gdtbTenpo.Rows(intTENPOIndex)
                If CInt(rowFindTenpo("TANA_FLAG")) <> 1 Then
                    Continue For
                End If
                intTENPO = CInt(rowFindTenpo("TENPOCD"))
                ' The Z-prefixed and T-prefixed fields receive the same company, store and date
                ' values.
                .mintZKAISYA = gintIni会社
                .mintZTENPO = intTENPO
                .mintZSDATE = intDATE

                .mintTKAISYA = gintIni会社
                .mintTCD = intTENPO
                .mintTTAN_DATE = intDATE
                ' The bound is Count - 1 and the loop's To is inclusive, so every department row
                ' is visited. An empty gdtbBumon gives -1 and no iterations, but
                ' Fnc棚卸履歴_Data_Clear still runs for the store.
                intBUMONColCount = gdtbBumon.Rows.Count - 1
                For intBUMONIndex = 0 To intBUMONColCount
                    rowFIND = gdtbBumon.Rows(intBUMONIndex)

                    .mintZBUMON = CInt(rowFIND("BUMONCD"))
                    strKey(0) = .mintZBUMON
                    rowFindBumon = gdtbBumon.Rows.Find(strKey)
                    If rowFindBumon Is Nothing Then
                        Continue For
                    End If
                    ' Departments with TA_FLAG 4, which sub部門設定_To_gdtbBumon sets when BUMONNG is
                    ' marked, are skipped. No TY_FLAG test is made here, so every other department
                    ' row is passed on.
                    If CInt(rowFindBumon("TA_FLAG")) = 4 Then Continue For
                    If .Fnc在庫ＴＲ_Data_ClearB = False Then
                        Return False
                    End If
                Next
                If .Fnc棚卸履歴_Data_Clear = False Then
                    Return False
                End If
            Next
        End With

    End Function

    '===============================================================================
    'Ｆｕｎｃｔｉｏｎ名　：  Function Fnc棚卸履歴セット
    'ＮＥＷ　ＳＰＥＣ ;
    '<概要>　　棚卸履歴更新処理
    '<説明>
    '<備考>
    'Ｉｎｐｕｔ　　：　指定なし
    'Ｏｕｔｐｕｔ　：　指定なし
    '<履歴>　　　　　　１．新規作成　　　/5/30　　　　-
    '===============================================================================
    Private Function Fnc棚卸履歴セット() As Boolean

        ' For each store flagged 1, resets gobjZaitz's history fields with sub棚卸履歴_clear, fills in
        ' company, store, entered date, terminal and program ID, and calls Fnc棚卸履歴_Data_Set under
        ' mtrnOracle. The reset comes before the assignments so that it cannot overwrite them. The
        ' first False returns False; otherwise the initial True is returned.
        Dim intTenpoColCount As Integer
        Dim intTenpoIndex As Integer

        Dim intTANA_DATE As Integer
        Dim rowFindTenpo As DataRow

        Fnc棚卸履歴セット = True

        intTenpoColCount = gdtbTenpo.Rows.Count
        intTANA_DATE = CInt(Replace(txtDate.Text, "/", ""))
        With gobjZaitz
            .mtrnOracle = mtrnOracle
            For intTenpoIndex = 0 To intTenpoColCount - 1
                rowFindTenpo = gdtbTenpo.Rows(intTenpoIndex)
                If CInt(rowFindTenpo("TANA_FLAG")) <> 1 Then
                    Continue For
                End If

                .sub棚卸履歴_clear()
                .mintTKAISYA = gintIni会社
                .mintTCD = CInt(rowFindTenpo("TENPOCD"))
                .mintTTAN_DATE = intTANA_DATE
                .mintTTNMTNO = gintIni端末
                .mstrTPGMID = gstrPGMID

                If Not .Fnc棚卸履歴_Data_Set() Then
                    Return False
                End If
            Next
        End With

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : Function Fnc棚卸在庫取得_Main
    ' Date      : YYYY/MM/DD
    ' Vers..    : (CHG)YYYY/MM/DD
    ' Purpose   : 棚卸データの取得
    ' Parameter :
    ' Return    :
    ' Serial     nn    
    '---------------------------------------------------------------------------------------
    Private Function Fnc棚卸在庫取得_Main() As Boolean

        ' Collects stock totals for the entered date through the gFrm集計明細 dialog, merges them into
        ' gdtbMain, then rewrites gdtbMain in TENPO, BUMON, JAN, MKUBN order. gdtbMain must
        ' already have the keyed schema from subgdtbMain_New_Set, because the merge looks rows up
        ' by that four-column key. Returns False only when the dialog is cancelled, and then
        ' gdtbMain is neither merged nor sorted.
        Dim intTANA_DATE As Integer
        Dim strSORT As String
        Dim rowMAIN As DataRowView
        Dim viwMAIN As DataView
        Dim tblFIND As DataTable

        Fnc棚卸在庫取得_Main = True

        '------------------------------------------------------
        '   日付をセット　棚卸処理を実施している
        '------------------------------------------------------
        intTANA_DATE = CInt(Replace(txtDate.Text, "/", ""))
        strSORT = " TENPO , BUMON , JAN , MKUBN "
        '======================================================================
        '   集計明細　starrt
        '======================================================================

        With gFrm集計明細
            .subPara_new()
            .gintDataTableNo = 1
            .gintBaraType = 1
            .gintTanaDate = intTANA_DATE
            .gblnTanaFlag = True
            ' These strings are Oracle optimizer hints that ask for a specific index on each
            ' table. They affect how the query runs, not which rows it returns.
            .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_3) */ "
            .gParaヒント(6).strHinto = " /*+ INDEX(sitzm sitzm_idx_3) */ "
            .gParaヒント(8).strHinto = " /*+ INDEX(idotz idotz_idx_3) */ "

            .gPara基本(1).blnWhereFlag = False
            .gPara基本(3).intGroup = 0
            .gPara基本(6).intGroup = 1
            .gPara基本(10).intGroup = 2

            '取得項目
            .gPara取得(41).blnGetFlag = True
            ' Item 32 is the stock column when gintIni棚卸Type is 1, and item 31 otherwise; the
            ' correction items that follow are the same in both branches. With gintIni棚卸補正 1,
            ' items 33 to 35 get intTotal41 1 and items 36 and 37 get -1. With 2, only items 36
            ' and 37 are added, with -1. Any other value adds no correction item.
            If gintIni棚卸Type = 1 Then ' 指定日より前
                .gPara取得(32).blnGetFlag = True    '   在庫数
                .gPara取得(32).intTotal41 = 1

                If gintIni棚卸補正 = 1 Then '棚卸表より在庫数を−した時
                    .gPara取得(33).blnGetFlag = True    '   検品数
                    .gPara取得(33).intTotal41 = 1
                    .gPara取得(34).blnGetFlag = True    '   処分数
                    .gPara取得(34).intTotal41 = 1
                    .gPara取得(35).blnGetFlag = True    '   返品訂正数
                    .gPara取得(35).intTotal41 = 1

                    .gPara取得(36).blnGetFlag = True    '   入荷訂正数
                    .gPara取得(36).intTotal41 = -1

                    .gPara取得(37).blnGetFlag = True    '   移動訂正数
                    .gPara取得(37).intTotal41 = -1

                ElseIf gintIni棚卸補正 = 2 Then '棚卸表より入荷訂正数と移動訂正数を−した時
                    .gPara取得(36).blnGetFlag = True    '   入荷訂正数
                    .gPara取得(36).intTotal41 = -1

                    .gPara取得(37).blnGetFlag = True    '   移動訂正数
                    .gPara取得(37).intTotal41 = -1

                End If
            Else    '指定日までを積算
                .gPara取得(31).blnGetFlag = True    '在庫数
                .gPara取得(31).intTotal41 = 1

                If gintIni棚卸補正 = 1 Then '棚卸表より在庫数を−した時
                    .gPara取得(33).blnGetFlag = True    '   検品数
                    .gPara取得(33).intTotal41 = 1
                    .gPara取得(34).blnGetFlag = True    '   処分数
                    .gPara取得(34).intTotal41 = 1
                    .gPara取得(35).blnGetFlag = True    '   返品訂正数
                    .gPara取得(35).intTotal41 = 1

                    .gPara取得(36).blnGetFlag = True    '   入荷訂正数
                    .gPara取得(36).intTotal41 = -1

                    .gPara取得(37).blnGetFlag = True    '   移動訂正数
                    .gPara取得(37).intTotal41 = -1

                ElseIf gintIni棚卸補正 = 2 Then '棚卸表より入荷訂正数と移動訂正数を−した時
                    .gPara取得(36).blnGetFlag = True    '   入荷訂正数
                    .gPara取得(36).intTotal41 = -1

                    .gPara取得(37).blnGetFlag = True    '   移動訂正数
                    .gPara取得(37).intTotal41 = -1

                End If

            End If

            '取得項目　明細
            .gPara明細(1).blnGetFlag = True     '   店
            .gPara明細(2).blnGetFlag = True     '   部門
            .gPara明細(3).blnGetFlag = True     '   JＡＮコード
            .gPara明細(14).blnGetFlag = True '    過去レポートNO
            .gPara明細(15).blnGetFlag = True '    文字項目:レジNO
            ' ShowDialog blocks until the dialog closes, and gblnCancel and gudtOutTable_1 are
            ' read only after that.
            .ShowDialog()

            If Not .gblnCancel Then
                ' mdecRec_Cnt is added to rather than assigned.
                mdecRec_Cnt += .gudtOutTable_1.Rows.Count
            Else
                Return False
            End If
            ' The merge runs only after the cancel check, so a cancelled dialog never reaches
            ' gdtbMain.
            sub棚卸Data_To_dtbMain()
        End With
        '======================================================================
        '   集計明細　end
        '======================================================================
        viwMAIN = gdtbMain.DefaultView
        ' A DataView's Sort orders only the view, not gdtbMain.Rows. The rows are therefore
        ' imported one by one, in view order, into a Clone, which copies the columns and primary
        ' key but no rows. Example: rows for store 2 and then store 1 come out as store 1 first.
        tblFIND = gdtbMain.Clone()
        viwMAIN.Sort = strSORT
        For Each rowMAIN In viwMAIN
            tblFIND.ImportRow(rowMAIN.Row)
        Next

        ' gdtbMain then refers to the sorted copy.
        gdtbMain.Clear()
        gdtbMain = tblFIND

        Return Fnc棚卸在庫取得_Main

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : Sub棚卸Data_To_dtbMain
    ' Date      : YYYY/MM/DD
    ' Vers..    : (CHG)YYYY/MM/DD
    ' Purpose   : 在庫データをデータテーブルに更新
    ' Parameter :
    ' Return    :
    ' Serial     nn    
    '---------------------------------------------------------------------------------------
    Private Sub sub棚卸Data_To_dtbMain()

        ' Folds each row of gudtOutTable_1 into gdtbMain, keyed by store, department, JAN from
        ' GSYOHN, and MKUBN fixed at 0. The values go into form-level globals first because
        ' sub棚卸Main_UpDate reads the amounts from them. A missing key calls subMain_Insert(3); an
        ' existing key has its TA columns increased, so repeated keys in the output add up into
        ' one row.
        Dim intX As Integer
        Dim intColCount As Integer
        Dim strFIND(3) As Object
        Dim rowFIND As DataRow
        Dim rowWrite As DataRow

        With gFrm集計明細
            intColCount = .gudtOutTable_1.Rows.Count
            For intX = 0 To intColCount - 1
                rowWrite = .gudtOutTable_1.Rows(intX)
                gintTenpo = CInt(rowWrite("GTENPO"))
                gintBumon = CInt(rowWrite("GBUMON"))
                glngJan = CLng(rowWrite("GSYOHN"))
                gintMkubn = 0
                gdecKosu = CDec(rowWrite("TOT1_KOSU"))
                gdecDKEI = CDec(rowWrite("TOT1_DKEI"))
                gdecDKEIS = CDec(rowWrite("TOT1_DKEI_S"))
                gdecUKEI = CDec(rowWrite("TOT1_UKEI"))
                gdecUKEIS = CDec(rowWrite("TOT1_UKEI_S"))

                ' The order of strFIND must match the PrimaryKey order set in subgdtbMain_New_Set:
                ' TENPO, BUMON, JAN, MKUBN.
                strFIND(0) = gintTenpo
                strFIND(1) = gintBumon
                strFIND(2) = glngJan
                strFIND(3) = gintMkubn

                rowFIND = gdtbMain.Rows.Find(strFIND)

                If rowFIND Is Nothing Then
                    Call subMain_Insert(3)
                Else
                    Call sub棚卸Main_UpDate(rowFIND)
                End If
            Next
        End With
    End Sub

    '===============================================================================
    ' Ｆｕｎｃｔｉｏｎ名：  sub棚卸Main_UpDate
    ' ＮＥＷ　ＳＰＥＣ ;
    ' <概要>　棚卸MainTBL更新サブルーチン
    ' <説明>　棚卸ＭａｉｎTBLを更新する
    ' <備考>
    ' Ｉｎｐｕｔ　　：　ByVal rowFind As DataRow
    ' Ｏｕｔｐｕｔ　：　ByVal rowFind As DataRow
    ' <履歴>　　　　　　１．新規作成　　　/5/12　　　　-
    '===============================================================================
    Private Sub sub棚卸Main_UpDate(rowFind As DataRow)

        ' Adds the current globals to the TA totals and leaves the TY columns alone. Example:
        ' TAKOSU 5 with gdecKosu 3 gives 8. The Decimal defaults of 0 keep CDec from meeting an
        ' empty value on rows created with defaults.
        rowFind("TAKOSU") = CDec(rowFind("TAKOSU")) + gdecKosu
        rowFind("TADKEI") = CDec(rowFind("TADKEI")) + gdecDKEI
        rowFind("TADKEIS") = CDec(rowFind("TADKEIS")) + gdecDKEIS
        rowFind("TAUKEI") = CDec(rowFind("TAUKEI")) + gdecUKEI

        rowFind("TAUKEIS") = CDec(rowFind("TAUKEIS")) + gdecUKEIS

    End Sub

    '===============================================================================
    ' Ｆｕｎｃｔｉｏｎ名：  subgdtbMain_New_Set
    ' ＮＥＷ　ＳＰＥＣ ;
    ' <概要>　gdtbMainセットサブルーチン
    ' <説明>　データセット -- プライマリーキー指定
    ' <備考>
    ' Ｉｎｐｕｔ　　：　指定なし
    ' Ｏｕｔｐｕｔ　：　指定なし
    ' <履歴>　　　　　　１．新規作成　　　/5/12　　　　-
    '===============================================================================
    Private Sub subgdtbMain_New_Set()

        ' Replaces gdtbMain with a new empty table whose primary key is the four columns TENPO,
        ' BUMON, JAN and MKUBN. Rows.Find in sub棚卸Data_To_dtbMain relies on this key, and two rows
        ' with the same four values cannot coexist. Every numeric column defaults to 0 and every
        ' string column to "", so rows added without all values set still hold usable values.
        Dim arrKeys(3) As DataColumn

        gdtbMain.Dispose()          ' テーブルを破棄
        gdtbMain = New DataTable    ' 別の新しいインスタンスを作成

        With gdtbMain
            .Clear()

            arrKeys(0) = .Columns.Add("TENPO", GetType(Integer))
            .Columns("TENPO").DefaultValue = 0

            arrKeys(1) = .Columns.Add("BUMON", GetType(Integer))
            .Columns("BUMON").DefaultValue = 0

            ' JAN is a Long, matching glngJan, because Integer tops out at 2147483647 and cannot
            ' hold longer codes.
            arrKeys(2) = .Columns.Add("JAN", GetType(Long))
            .Columns("JAN").DefaultValue = 0

            arrKeys(3) = .Columns.Add("MKUBN", GetType(Integer))
            .Columns("MKUBN").DefaultValue = 0

            .PrimaryKey = arrKeys

            .Columns.Add("TAKOSU", GetType(Decimal))
            .Columns("TAKOSU").DefaultValue = 0

            .Columns.Add("TADKEI", GetType(Decimal))
            .Columns("TADKEI").DefaultValue = 0

            .Columns.Add("TADKEIS", GetType(Decimal))
            .Columns("TADKEIS").DefaultValue = 0

            .Columns.Add("TAUKEI", GetType(Decimal))
            .Columns("TAUKEI").DefaultValue = 0

            .Columns.Add("TAUKEIS", GetType(Decimal))
            .Columns("TAUKEIS").DefaultValue = 0

            .Columns.Add("TYKOSU", GetType(Decimal))
            .Columns("TYKOSU").DefaultValue = 0

            .Columns.Add("TYDKEI", GetType(Decimal))
            .Columns("TYDKEI").DefaultValue = 0

            .Columns.Add("TYDKEIS", GetType(Decimal))
            .Columns("TYDKEIS").DefaultValue = 0

            .Columns.Add("TYUKEI", GetType(Decimal))
            .Columns("TYUKEI").DefaultValue = 0

            .Columns.Add("TYUKEIS", GetType(Decimal))
            .Columns("TYUKEIS").DefaultValue = 0

            .Columns.Add("STIME", GetType(Integer))
            .Columns("STIME").DefaultValue = 0

            .Columns.Add("HINBAN", GetType(String))
            .Columns("HINBAN").DefaultValue = ""

            .Columns.Add("COLONO", GetType(Integer))
            .Columns("COLONO").DefaultValue = 0

            .Columns.Add("SIZENO", GetType(Integer))
            .Columns("SIZENO").DefaultValue = 0

            .Columns.Add("KISETU", GetType(Integer))
            .Columns("KISETU").DefaultValue = 0

            '項目の追加
            .Columns.Add("COLOR", GetType(String))
            .Columns("COLOR").DefaultValue = ""

            .Columns.Add("SSIZE", GetType(String))
            .Columns("SSIZE").DefaultValue = ""
        End With

    End Sub

    '===================================================================================================
    '   店舗セット設定 START
    '===================================================================================================
    Private Sub sub店舗設定()
        ' Rebuilds gdtbTenpo for the store range and the entered date, then refills dgvTenpo with
        ' one row per table row in the same order, so grid row i describes table row i. A store is
        ' preset to 対象 when its next stocktake date equals the entered date, and to 対象外 otherwise.
        ' Those cells are what Fnc実行前条件チェック and sub店舗設定_To_gdtbTenpo read later.
        Dim intTenpoColCount As Integer
        Dim intTenpoIndex As Integer

        Dim rowWrite As DataRow

        Dim intTanaDate As Integer
        Dim intToTenpo As Integer
        Dim intFromTenpo As Integer

        intTanaDate = CInt(Replace(txtDate.Text, "/", ""))
        intFromTenpo = CInt(txtTenpoFrom.Text)

        ' When txtTenpoTo is hidden, the range collapses to the single From store; for example,
        ' From 12 gives 12 to 12.
        If Not txtTenpoTo.Visible Then
            intToTenpo = intFromTenpo
        Else
            intToTenpo = CInt(txtTenpoTo.Text)
        End If

        '------------------------------------------------------------------
        '   店舗一覧用データテーブルの作成
        '------------------------------------------------------------------
        subdtbTenpo_New()
        gobjTenpo.mintKAISYA = gintIni会社
        ' Fnc店舗棚卸更新用 fills the freshly built gdtbTenpo in place, and its return value is not
        ' checked here.
        gobjTenpo.Fnc店舗棚卸更新用(gdtbTenpo, intFromTenpo, intToTenpo, intTanaDate)
        intTenpoColCount = gdtbTenpo.Rows.Count
        '------------------------------------------------------------------
        '   店舗一覧のセット
        '------------------------------------------------------------------
        With dgvTenpo
            .Rows.Clear()
        End With


        For intTenpoIndex = 0 To intTenpoColCount - 1
            rowWrite = gdtbTenpo.Rows(intTenpoIndex)

            With dgvTenpo

                ' The new row's index equals intTenpoIndex because the grid was cleared first. The
                ' text dates are converted with CInt and shown with slashes through the 0000/00/00
                ' mask.
                .Rows.Add()
                '   店番
                .Rows(intTenpoIndex).Cells("TENPOCD").Value = CInt(rowWrite("TENPOCD"))
                '   店名
                .Rows(intTenpoIndex).Cells("TENPONM").Value = CStr(rowWrite("TENPONM"))
                '   棚卸日(前回）
                .Rows(intTenpoIndex).Cells("TENPODATE").Value = Format(CInt(rowWrite("TENPODATE")), "0000/00/00")
                '   棚卸日(次回）
                .Rows(intTenpoIndex).Cells("TENPODATENEXT").Value = Format(CInt(rowWrite("TENPODATENEXT")), "0000/00/00")
                '   対象?
                If CInt(rowWrite("TENPODATENEXT")) = intTanaDate Then
                    ' Only TENPOOK is written for a target row and only TENPONG for the others.
                    ' The pre-check reads TENPONG and the flag copy reads TENPOOK.
                    .Rows(intTenpoIndex).Cells("TENPOOK").Value = "対象"
                    .Rows(intTenpoIndex).Cells("TENPOOK").Style.BackColor = System.Drawing.Color.LightGreen
                Else
                    .Rows(intTenpoIndex).Cells("TENPONG").Value = "対象外"
                    .Rows(intTenpoIndex).Cells("TENPONG").Style.BackColor = System.Drawing.Color.LightCoral
                End If
            End With

        Next
        '   最初の行の選択
        If intTenpoColCount > 0 Then
            ' Selecting row 0 is guarded because an empty result leaves no row to select.
            dgvTenpo.Rows(0).Selected = True
        End If
    End Sub

    Private Sub subdtbTenpo_New()
        ' Replaces gdtbTenpo with an empty table whose primary key is TENPOCD, which Rows.Find in
        ' sub店舗設定_To_gdtbTenpo needs. TANA_FLAG defaults to 0, the value every later loop treats
        ' as not selected. The two date columns are text and are converted with CInt where they
        ' are used.
        Dim arrKeys(0) As DataColumn

        gdtbTenpo.Dispose()          ' テーブルを破棄
        gdtbTenpo = New DataTable    ' 別の新しいインスタンスを作成

        With gdtbTenpo
            .Clear()

            arrKeys(0) = .Columns.Add("TENPOCD", GetType(Integer))
            .Columns("TENPOCD").DefaultValue = 0
            .PrimaryKey = arrKeys

            .Columns.Add("TENPONM", GetType(String))
            .Columns("TENPONM").DefaultValue = ""

            .Columns.Add("TENPODATE", GetType(String))
            .Columns("TENPODATE").DefaultValue = ""

            .Columns.Add("TENPODATENEXT", GetType(String))
            .Columns("TENPODATENEXT").DefaultValue = ""

            .Columns.Add("TANA_FLAG", GetType(Integer))
            .Columns("TANA_FLAG").DefaultValue = 0

        End With

    End Sub

#Region "dgvTENPO_CellClick"
    ''' <summary>
    ''' Clicks on the header row give RowIndex -1 and are ignored. Column 4 marks the row 対象 through
    ''' subTENPO_OK, and column 5 calls subTENPO_NG. The indices are positional, so reordering
    ''' dgvTenpo's columns changes what each click does.
    ''' </summary>
    Private Sub dgvTenpo_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTenpo.CellClick

        Dim intRow As Integer
        Dim intCOL As Integer

        intRow = e.RowIndex
        intCOL = e.ColumnIndex

        If intRow < 0 Then
            Exit Sub
        End If

        '   コード指定？
        If intCOL = 4 Then     '　対象
            Call subTENPO_OK(intRow)
        ElseIf intCOL = 5 Then
            Call subTENPO_NG(intRow)
        End If

    End Sub

    Private Sub subTENPO_OK(intRow As Integer)
        ' Writing 対象 and blanking TENPONG is what makes this row pass Fnc実行前条件チェック and get flagged
        ' by sub店舗設定_To_gdtbTenpo; the colours only mirror that state.
        dgvTenpo.Rows(intRow).Cells("TENPOOK").Value = "対象"          '　登録
        dgvTenpo.Rows(intRow).Cells("TENPOOK").Style.BackColor = System.Drawing.Color.LightGreen
        dgvTenpo.Rows(intRow).Cells("TENPONG").Value = ""
        dgvTenpo.Rows(intRow).Cells("TENPONG").Style.BackColor = System.Drawing.Color.White

        txtA.Focus()
        dgvTenpo.Focus()
    End Sub

#End Region '店...............................................................................
End Class
