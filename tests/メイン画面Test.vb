''' <summary>ジョブ 7-9 と 10 の前半 : メイン画面の店舗と部門の設定、F1 戻る、F12 の確認と対象なし。</summary>
Public Class メイン画面Test
    Inherits clsTestBase

    Private Sub subメイン画面()
        subDB作成()
        fnc起動()
        sub範囲("1", "3", "2026/11/20")
    End Sub

    <Fact>
    Public Sub 店舗は対象と対象外のクリックで切り替える()
        subメイン画面()
        ' Row 0 starts as a target and row 2 as not-target; clicking column 5 on row 0 and column
        ' 4 on row 2 swaps both, and each row keeps exactly one of the two marks.
        subクリック(frm.dgvTenpo, 5, 0)
        subクリック(frm.dgvTenpo, 4, 2)
        Assert.Equal({"", "対象", "対象"}, fncセル(frm.dgvTenpo, "TENPOOK"))
        Assert.Equal({"対象外", "", ""}, fncセル(frm.dgvTenpo, "TENPONG"))
    End Sub

    <Fact>
    Public Sub 部門はクリックとF7からF10で区分を一つにし_F6とF3で読み直す()
        subメイン画面()
        ' Rows load as 棚卸, 帳簿, 0, 対象外, 棚卸; clicking column 3 on row 0 moves it to 帳簿 and column 5
        ' on row 1 moves it to 対象外, clearing the other three columns of each clicked row.
        subクリック(frm.dgvBumon, 3, 0)
        subクリック(frm.dgvBumon, 5, 1)
        Assert.Equal({"", "", "", "", "棚卸"}, fncセル(frm.dgvBumon, "BUMONTANA"))
        Assert.Equal({"帳簿", "", "", "", ""}, fncセル(frm.dgvBumon, "BUMONTYOU"))
        Assert.Equal({"", "", "0", "", ""}, fncセル(frm.dgvBumon, "BUMONZERO"))
        Assert.Equal({"", "対象外", "", "対象外", ""}, fncセル(frm.dgvBumon, "BUMONNG"))

        ' Each of F7 to F10 sets one class on every department row and clears the other three
        ' columns; F9 writes the full-width ０ while the first load shows a half-width 0.
        For Each udtKey In {(Keys.F7, "BUMONTANA", "棚卸"), (Keys.F8, "BUMONTYOU", "帳簿"), (Keys.F9, "BUMONZERO", "０"), (Keys.F10, "BUMONNG", "対象外")}
            subキー(frm, udtKey.Item1)
            For Each strCol As String In {"BUMONTANA", "BUMONTYOU", "BUMONZERO", "BUMONNG"}
                Assert.All(fncセル(frm.dgvBumon, strCol), Sub(v) Assert.Equal(If(strCol = udtKey.Item2, udtKey.Item3, ""), v))
            Next
        Next

        ' After F10 left every row 対象外, F6 restores the classes as first loaded, so the earlier
        ' clicks and keys are not kept.
        subキー(frm, Keys.F6)
        Assert.Equal({"棚卸", "", "", "", "棚卸"}, fncセル(frm.dgvBumon, "BUMONTANA"))
        Assert.Equal({"", "", "", "対象外", ""}, fncセル(frm.dgvBumon, "BUMONNG"))

        ' F3 reloads both grids, discarding the store click on row 0 and the all-not-target
        ' departments set by F10.
        subキー(frm, Keys.F10)
        subクリック(frm.dgvTenpo, 5, 0)
        subキー(frm, Keys.F3)
        Assert.Equal({"棚卸", "", "", "", "棚卸"}, fncセル(frm.dgvBumon, "BUMONTANA"))
        Assert.Equal({"対象", "対象", ""}, fncセル(frm.dgvTenpo, "TENPOOK"))
    End Sub

    <Fact>
    Public Sub F1で範囲画面に戻り_別の範囲でF12すると読み直す()
        subメイン画面()
        ' F1 hides the main screen and shows the range screen again, so a new range can be
        ' submitted.
        subキー(frm, Keys.F1)
        Assert.False(frm.Visible)
        Assert.True(gFrmプリント範囲.Visible)
        ' Range 2 to 3 with a later date reloads the grid with only stores 2 and 3, the target
        ' marks follow the new date, and the date box shows the new entry.
        sub範囲("2", "3", "2026/12/20")
        Assert.True(frm.Visible)
        Assert.Equal({"駅前店", "郊外店"}, fncセル(frm.dgvTenpo, "TENPONM"))
        Assert.Equal({"", "対象"}, fncセル(frm.dgvTenpo, "TENPOOK"))
        Assert.Equal("2026/12/20", frm.txtDate.Text)
    End Sub

    <Fact>
    Public Sub F12は確認のいいえで何もせず_対象の店舗か部門がなければ止める()
        subメイン画面()
        Const C_確認 As String = "棚卸更新処理を実行してもよいですか。？"
        ' With the No reply the confirmation is the only message and nothing is written to
        ' TANAKAN.
        Assert.Equal({C_確認}, fnc応答(Sub() subキー(frm, Keys.F12), "MSG:No"))
        Assert.Empty(fnc行("SELECT TTENPO FROM TANAKAN"))

        ' Clearing both remaining target stores leaves none, so Yes on the confirmation leads to
        ' the no-store message instead of the update.
        subクリック(frm.dgvTenpo, 5, 0)
        subクリック(frm.dgvTenpo, 5, 1)
        Assert.Equal({C_確認, "棚卸対象の店舗が設定されていません。"}, fnc応答(Sub() subキー(frm, Keys.F12), "MSG:Yes", "MSG:OK"))

        ' Store row 0 is a target again but F10 marks every department not-target, so the check
        ' now stops at departments; TANAKAN stays empty because neither stop reaches the update.
        subクリック(frm.dgvTenpo, 4, 0)
        subキー(frm, Keys.F10)
        Assert.Equal({C_確認, "棚卸対象の部門が設定されていません。"}, fnc応答(Sub() subキー(frm, Keys.F12), "MSG:Yes", "MSG:OK"))
        Assert.Empty(fnc行("SELECT TTENPO FROM TANAKAN"))
    End Sub

End Class
