''' <summary>ジョブ 10 : F12 棚卸実行が在庫、棚卸管理、履歴、店舗の棚卸日、ログを書く。</summary>
Public Class 棚卸実行Test
    Inherits clsTestBase

    ''' <summary>
    ''' fnc行 returns each row as pipe-joined values in this column order, sorted by store then
    ''' department, which the expected arrays below follow.
    ''' </summary>
    Private Const C_在庫 As String = "SELECT ZTENPO, ZBUMON, ZJAN, ZTAKOSU, ZTADKEI, ZTAUKEI, ZTYKOSU, ZTYDKEI, ZTYDKEIS, ZTYUKEI, ZTYUKEIS FROM ZAITZ ORDER BY ZTENPO, ZBUMON"
    ''' <summary>
    ''' The log is shared across runs, so tests count its existing lines first and check only the
    ''' lines appended.
    ''' </summary>
    Private ReadOnly mstrLog As String = IO.Path.Combine(mstrDir, "LOG", "H0711HT.log")

    ''' <summary>
    ''' 店舗 1 (部門 10 棚卸, 20 帳簿, 30 ０, 40 対象外, 50 BKUBN2 1)、店舗 2 が対象、店舗 3 は対象外。
    ''' 明細は仕入 (1)、売上 (11)、棚卸 (31)、棚卸日の後の仕入。部門 40 には前回の在庫がある。
    ''' </summary>
    Private Sub subメイン画面()
        subDB作成()
        For Each intRow() As Integer In {
                ({20261101, 1, 10, 4901, 1, 100, 6000, 6000, 10000, 10000, 0, 0}),
                ({20261110, 1, 10, 4901, 11, 30, 1800, 1800, 3000, 3000, 3000, 50}),
                ({20261119, 1, 10, 4901, 31, 65, 0, 0, 6500, 6500, 0, 0}),
                ({20261121, 1, 10, 4901, 1, 99, 9900, 9900, 9900, 9900, 0, 0}),
                ({20261101, 1, 20, 4902, 1, 50, 2000, 2000, 5000, 5000, 0, 0}),
                ({20261101, 1, 30, 4903, 1, 10, 500, 500, 1000, 1000, 0, 0}),
                ({20261101, 1, 40, 4904, 1, 10, 500, 500, 1000, 1000, 0, 0}),
                ({20261101, 1, 50, 4905, 1, 10, 500, 500, 1000, 1000, 0, 0}),
                ({20261101, 2, 10, 4901, 1, 20, 1201, 1201, 2000, 2000, 0, 0}),
                ({20261105, 2, 10, 4901, 12, 10, 600, 600, 1000, 1000, 1000, 0}),
                ({20261101, 3, 10, 4901, 1, 20, 1200, 1200, 2000, 2000, 0, 0})}
            ' The constant 1 is placed before each row's twelve values to form the MEISAI row.
            subIns("MEISAI", New Object() {1}.Concat(intRow.Cast(Of Object)).ToArray())
        Next
        ' After a run this is the only department 40 row in ZAITZ, unchanged with 7 in both count
        ' columns, since department 40 is not-target.
        subIns("ZAITZ", 1, 20261120, 1, 40, 4904, 0, 7, 0, 0, 0, 0, 7, 0, 0, 0, 0, 1, "H0711HT")
        fnc起動()
        sub範囲("1", "3", "2026/11/20")
    End Sub

    Private Function fnc実行() As List(Of String)
        ' Replies in order: Yes to the confirmation, F12 on three successive aggregation screens,
        ' then OK on the result message; the messages shown come back as the list.
        Return fnc応答(Sub() subキー(frm, Keys.F12), "MSG:Yes", "集計:F12", "集計:F12", "集計:F12", "MSG:OK")
    End Function

    <Fact>
    Public Sub 棚卸実行で在庫と棚卸管理と履歴と店舗の棚卸日とログを書く()
        subメイン画面()
        ' A missing log counts as zero lines, so the Skip below starts at the first line of this
        ' run either way.
        Dim intLog As Integer = If(IO.File.Exists(mstrLog), IO.File.ReadAllLines(mstrLog).Length, 0)
        Assert.Equal({"棚卸更新処理を実行してもよいですか。？", "棚卸更新処理は正常終了しました。"}, fnc実行())

        ' Five rows: stores 1 and 2 in department 10, store 1 in departments 20, 30 and 40;
        ' department 50 and store 3 get none.
        Assert.Equal(5, fnc行(C_在庫).Count)
        ' Each target store gets departments 10, 20, 30 and 50 but not 40, even where store 2 has
        ' no MEISAI rows; the last two columns follow the class: 1|1 for 棚卸, 1|2 for 帳簿, 1|3 for
        ' ０.
        Assert.Equal({"1|10|1|1", "1|20|1|2", "1|30|1|3", "1|50|1|1", "2|10|1|1", "2|20|1|2", "2|30|1|3", "2|50|1|1"},
                     fnc行("SELECT TTENPO, TBUMON, TYOU, TANA FROM TANAKAN ORDER BY TTENPO, TBUMON"))
        Assert.Equal({"1|20261120|1|H0711HT", "2|20261120|1|H0711HT"}, fnc行("SELECT TCD, TTAN_DATE, TTNMTNO, TPGMID FROM TANA_RIREKI ORDER BY TCD"))
        ' Stores 1 and 2 take stocktake date 20261120 and move the old stocktake date 20260520
        ' into ZAI_DATE; store 3 is untouched.
        Assert.Equal({"1|20261120|20260520", "2|20261120|20260520", "3|20260520|0"}, fnc行("SELECT TENPOCD, TANA_DATE, ZAI_DATE FROM TENPO ORDER BY TENPOCD"))
        Assert.Equal({"2026/11/20", "2026/11/20", "2026/05/20"}, fncセル(frm.dgvTenpo, "TENPODATE"))
        Assert.Equal({"棚卸更新処理開始", "棚卸更新管理書き出し中", "在庫＆棚卸履歴　削除中", "帳簿在庫データの取得中", "棚卸データの取得中",
                      "原価率データの処理得中", "在庫ＴＲ作成中", "棚卸履歴の書き出し中", "店舗マスターを更新後設定中",
                      "棚卸更新店舗 : 00001,棚卸更新日付 : 2026/11/20,担当者 : 1", "棚卸更新店舗 : 00002,棚卸更新日付 : 2026/11/20,担当者 : 1"},
                     IO.File.ReadAllLines(mstrLog).Skip(intLog).Select(Function(l) l.Substring(l.IndexOf(",H0711HT,") + 9)))
    End Sub

    <Fact>
    Public Sub 在庫は部門の区分と原価率で書き_対象外とBKUBN2の部門は書かず_同じ日の再実行は置き換える()
        subメイン画面()
        fnc実行()
        ' 店舗 1 部門 10 : 原価率 6000 / (10000 + 値引 50)、帳簿 70 個 売価 10000 - (3000 - 50 * 2)、棚卸 65 個 6500
        ' 店舗 2 部門 10 : 原価率 1201 / 2000、帳簿売価 1000 * 0.6005 = 600.5 は 601 に四捨五入
        Dim lstExpected As String() = {
            "1|10|4901|65|3881|6500|70|4239|4179|7100|7000",
            "1|20|4902|50|2000|5000|50|2000|2000|5000|5000",
            "1|30|4903|0|0|0|10|500|500|1000|1000",
            "1|40|4904|7|0|0|7|0|0|0|0",
            "2|10|4901|0|0|0|10|601|601|1000|1000"}
        ' Cost columns are price times the ratio 6000/10050, rounded: 6500 gives 3881, 7100 gives
        ' 4239, 7000 gives 4179; department 20 (帳簿) copies its book figures into the stocktake
        ' columns and department 30 (０) writes zeros there.
        Assert.Equal(lstExpected, fnc行(C_在庫))
        ' A second run on the same date yields the same rows instead of doubling them, so the
        ' earlier rows for that date are replaced.
        fnc実行()
        Assert.Equal(lstExpected, fnc行(C_在庫))
    End Sub

    <Fact>
    Public Sub 集計明細の中止は異常終了で在庫を書かず_同じ日の前回の在庫を残す()
        subメイン画面()
        ' A same-day department 10 row that must survive the aborted run.
        subIns("ZAITZ", 1, 20261120, 1, 10, 4901, 0, 5, 0, 0, 0, 0, 5, 0, 0, 0, 0, 1, "H0711HT")
        Assert.Equal({"棚卸更新処理を実行してもよいですか。？", "棚卸更新処理は異常終了しました。"},
                     fnc応答(Sub() subキー(frm, Keys.F12), "MSG:Yes", "集計:F12", "集計:F1", "MSG:OK"))
        ' Only the two pre-existing rows remain, so the delete of same-day rows did not take
        ' effect either.
        Assert.Equal({"1|10|4901|5|0|0|5|0|0|0|0", "1|40|4904|7|0|0|7|0|0|0|0"}, fnc行(C_在庫))
        Assert.Equal({"20260520", "20260520"}, fnc行("SELECT TANA_DATE FROM TENPO WHERE TENPOCD < 3"))
    End Sub

    <Fact>
    Public Sub 店舗の更新に失敗した実行は書きかけを戻し_次の実行は書く()
        subメイン画面()
        ' 別の端末が店舗 2 を消したため、店舗の棚卸日の更新が失敗する
        subSQL("DELETE FROM TENPO WHERE TENPOCD = 2")
        ' The failed run leaves only the pre-existing department 40 row, so rows written earlier
        ' in that run are rolled back.
        Assert.Equal("棚卸更新処理は異常終了しました。", fnc実行().Last())
        Assert.Equal({"1|40|4904|7|0|0|7|0|0|0|0"}, fnc行(C_在庫))
        ' Re-inserting store 2 with stocktake date 20260520 lets the next run update both stores.
        subIns("TENPO", 1, 2, "駅前店", 20260520, 20261120, 0)
        Assert.Equal("棚卸更新処理は正常終了しました。", fnc実行().Last())
        Assert.Equal({"20261120", "20261120"}, fnc行("SELECT TANA_DATE FROM TENPO WHERE TENPOCD < 3"))
    End Sub

End Class
