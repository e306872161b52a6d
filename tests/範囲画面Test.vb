''' <summary>ジョブ 2-6 : 範囲画面の F12、F1 終了、担当者、設定、F3 中止。</summary>
Public Class 範囲画面Test
    Inherits clsTestBase

    <Fact>
    Public Sub F12は誤りならメッセージ17で留まり_正しければメイン画面に店舗と部門を出す()
        subDB作成()
        fnc起動()
        ' Bad entries: store range 1 to 5, the reversed range 3 to 1, and the nonexistent date
        ' 2026/11/31; each sets the error flag and keeps the range screen up.
        For Each strEntry() As String In {({"1", "5", "2026/11/20"}), ({"3", "1", "2026/11/20"}), ({"1", "3", "2026/11/31"})}
            sub範囲(strEntry(0), strEntry(1), strEntry(2))
            Assert.True(gFrmプリント範囲.mblnERR_On)
            Assert.Equal("入力内容に誤りがあります。確認してください。", gFrmプリント範囲.CntFP.mcntFPstrMsg)
            Assert.True(gFrmプリント範囲.Visible)
            Assert.False(frm.Visible)
        Next

        ' A valid entry hides the range screen and fills the main screen's header boxes with the
        ' names looked up for stores 1 and 3.
        sub範囲("1", "3", "2026/11/20")
        Assert.False(gFrmプリント範囲.Visible)
        Assert.True(frm.Visible)
        Assert.Equal({"1", "本店", "3", "郊外店", "2026/11/20"},
                     {frm.txtTenpoFrom.Text, frm.lblTenpoFrom.Text, frm.txtTenpoTo.Text, frm.lblTenpoTo.Text, frm.txtDate.Text})
        ' Stores 1 and 2 have next date 2026/11/20, the entered date, and come up as targets;
        ' store 3, next 2026/12/20, comes up not-target.
        Assert.Equal({"本店", "駅前店", "郊外店"}, fncセル(frm.dgvTenpo, "TENPONM"))
        Assert.Equal({"2026/05/20", "2026/05/20", "2026/05/20"}, fncセル(frm.dgvTenpo, "TENPODATE"))
        Assert.Equal({"2026/11/20", "2026/11/20", "2026/12/20"}, fncセル(frm.dgvTenpo, "TENPODATENEXT"))
        Assert.Equal({"対象", "対象", ""}, fncセル(frm.dgvTenpo, "TENPOOK"))
        Assert.Equal({"", "", "対象外"}, fncセル(frm.dgvTenpo, "TENPONG"))
        ' On load each department row carries exactly one of the four classes.
        Assert.Equal({"10", "20", "30", "40", "50"}, fncセル(frm.dgvBumon, "BUMONCD"))
        Assert.Equal({"棚卸", "", "", "", "棚卸"}, fncセル(frm.dgvBumon, "BUMONTANA"))
        Assert.Equal({"", "帳簿", "", "", ""}, fncセル(frm.dgvBumon, "BUMONTYOU"))
        Assert.Equal({"", "", "0", "", ""}, fncセル(frm.dgvBumon, "BUMONZERO"))
        Assert.Equal({"", "", "", "対象外", ""}, fncセル(frm.dgvBumon, "BUMONNG"))
    End Sub

    <Fact>
    Public Sub 処理店舗があれば店舗を固定しメイン画面はToを隠す()
        subDB作成()
        ' With 処理店舗 set to 2 the from-store box is filled and disabled, so F12 works without
        ' typing, and the main screen lists only store 2 with the to-store controls hidden.
        fnc起動(Sub(ini) ini.Xml処理店舗 = "2")
        With gFrmプリント範囲
            Assert.Equal({"2", "駅前店"}, {.txt店舗From.Text, .lbl店舗NmFrom.Text})
            Assert.False(.txt店舗From.Enabled)
            subキー(gFrmプリント範囲, Keys.F12)
        End With
        Assert.True(frm.Visible)
        Assert.False(frm.txtTenpoTo.Visible)
        Assert.False(frm.lblTenpoTo.Visible)
        Assert.Equal({"駅前店"}, fncセル(frm.dgvTenpo, "TENPONM"))
    End Sub

    <Fact>
    Public Sub F1終了で両画面を閉じ設定を書き戻しDBを閉じる()
        subDB作成()
        fnc起動(Sub(ini)
                  ini.Xml担当者 = "7"
                  ini.Xml担当Level = "09"
              End Sub)
        ' Connection and range form are captured before F1 so their state can be checked after
        ' both forms are disposed.
        Dim cnn As Oracle.DataAccess.Client.OracleConnection = mcnnMate
        Dim frmRange As mFrmプリント範囲 = gFrmプリント範囲
        subキー(frmRange, Keys.F1)
        Assert.True(frm.IsDisposed)
        Assert.True(frmRange.IsDisposed)
        Assert.Equal(ConnectionState.Closed, cnn.State)
        ' Settings are written back reformatted: 担当者 7 becomes "00007" and level "09" becomes "9".
        Assert.Equal({"00007", "9"}, {fnc設定().Xml担当者, fnc設定().Xml担当Level})
    End Sub

    <Fact>
    Public Sub 担当者変更はヘッダーに出て終了で書き戻す()
        subDB作成()
        fnc起動()
        ' Shift+F1 opens the staff entry; replying 42 shows no message, puts 42 in header slot 8
        ' and the staff field, and F1 then saves it as "00042".
        Assert.Empty(fnc応答(Sub() subキー(gFrmプリント範囲, Keys.F1 Or Keys.Shift), "IN:42"))
        Assert.Equal("42", gFrmプリント範囲.CntHP.mcntHP_NAME(8))
        Assert.Equal(42, gFrmプリント範囲.glngIni担当者)
        subキー(gFrmプリント範囲, Keys.F1)
        Assert.Equal("00042", fnc設定().Xml担当者)
    End Sub

    <Fact>
    Public Sub 設定はパスワードが違えば閉じ_正しければF1まで開く()
        subDB作成()
        fnc起動()
        ' Shift+F5 asks for a password; a wrong one shows this message and leaves no settings form
        ' visible, while the second password opens it with no message until its F1 reply.
        Assert.Equal({"パスワードが違います。処理を終了します。"},
                     fnc応答(Sub() subキー(gFrmプリント範囲, Keys.F5 Or Keys.Shift), "PW:999", "MSG:OK"))
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is FrmH0711HT_設定 AndAlso f.Visible)
        Assert.Empty(fnc応答(Sub() subキー(gFrmプリント範囲, Keys.F5 Or Keys.Shift), "PW:1234", "設定:F1"))
    End Sub

    <Fact>
    Public Sub F3中止で項目を初期値に戻す()
        subDB作成()
        fnc起動()
        ' The startup date is kept to check that F3 restores it along with the default store range
        ' 0 to 99999.
        Dim strDate As String = gFrmプリント範囲.txt日付From.Text
        With gFrmプリント範囲
            .txt店舗From.Text = "2"
            .txt店舗To.Text = "2"
            .txt日付From.Text = "2026/10/10"
            subキー(gFrmプリント範囲, Keys.F3)
            Assert.Equal({"0", "99999", strDate}, {.txt店舗From.Text, .txt店舗To.Text, .txt日付From.Text})
        End With
    End Sub

End Class
