''' <summary>ジョブ 1 : 起動して範囲画面を出す。</summary>
Public Class 起動Test
    Inherits clsTestBase

    ''' <summary>
    ''' Screen definition file, read and rewritten here as Shift_JIS.
    ''' </summary>
    Private ReadOnly mstr画面定義 As String = IO.Path.Combine(mstrDir, "INI", "H0711HT_棚卸更新処理.xml")

    <Fact>
    Public Sub 範囲画面にヘッダーとキーと前月の締日を出す()
        subDB作成()
        ' Deleting it first makes startup create it, which the Exists check below confirms.
        IO.File.Delete(mstr画面定義)
        fnc起動()

        ' DB の日付の前月の日を含む締め期間 (締日 20) の締日
        Dim dte前月 As Date = Date.ParseExact(CStr(gobjCommDB.mintSYSDATE), "yyyyMMdd", Nothing).AddMonths(-1)
        Dim dte締日 As New Date(dte前月.Year, dte前月.Month, 20)
        If dte前月.Day > 20 Then dte締日 = dte締日.AddMonths(1)

        Assert.True(IO.File.Exists(mstr画面定義))
        Assert.False(frm.Visible)
        With gFrmプリント範囲
            Assert.True(.Visible)
            Assert.Equal({"棚卸更新処理", "H0711HT"}, .CntHP.mcntHP_NAME.Take(2))
            Assert.Equal({"店舗番号:", "1", "端末番号:", "1", "担当者:", "1"}, .CntHP.mcntHP_NAME.Skip(3).Take(6))
            ' Only function keys 1, 3, 12, 13 and 17 of the 24 are enabled.
            Assert.Equal({1, 3, 12, 13, 17}, Enumerable.Range(1, 24).Where(Function(i) .CntFP.mcntFPintF_FUNC(i)))
            Assert.Equal({"終了", "中止", "詳細設定", "担当者", "設定"}, {1, 3, 12, 13, 17}.Select(Function(i) .CntFP.mcntFPstrB_NAME(i)))
            Assert.Equal("0", .txt店舗From.Text)
            Assert.Equal("99999", .txt店舗To.Text)
            Assert.Equal(Format(dte締日, "yyyy/MM/dd"), .txt日付From.Text)
        End With
    End Sub

    <Fact>
    Public Sub 画面定義ファイルは次の起動で読み_読めなければメッセージ90で閉じる()
        subDB作成()
        IO.File.Delete(mstr画面定義)
        fnc起動()
        Dispose()
        Dim encSJIS As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        ' Editing the title in the file and starting again shows the edited title, so an existing
        ' file is read rather than rebuilt.
        IO.File.WriteAllText(mstr画面定義, IO.File.ReadAllText(mstr画面定義, encSJIS).Replace("棚卸更新処理 ", "棚卸点検処理 "), encSJIS)
        fnc起動()
        Assert.Equal("棚卸点検処理", gFrmプリント範囲.CntHP.mcntHP_NAME(0))
        Dispose()

        ' Broken XML makes startup show the read-error message and dispose the main form.
        IO.File.WriteAllText(mstr画面定義, "<XmlData>壊れた", encSJIS)
        Assert.Equal({"画面定義ファイルが読み込めません。処理を終了します。"}, fnc応答(Sub() fnc起動(), "MSG:OK"))
        Assert.True(frm.IsDisposed)
    End Sub

End Class
