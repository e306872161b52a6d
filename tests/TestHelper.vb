'==============================================================================
' テストの共通処理 : データベースと設定ファイルの用意、プログラムの起動と終了、
' キーとクリック、モーダルダイアログへの応答
'==============================================================================
Imports System.Reflection
Imports clsCommDB
Imports Oracle.DataAccess.Client

''' <summary>
''' Base class for the form tests. A test builds the database with subDB作成 and opens the main form
''' with fnc起動. It drives the form with subキー, subクリック and sub範囲, wrapping any step that opens modal
''' dialogs in fnc応答, and checks results with fnc行 and fncセル.
''' </summary>
Public MustInherit Class clsTestBase
    Implements IDisposable

    ''' <summary>
    ''' Folder where the shipped 初期設定.xml is read and the INI copy is written.
    ''' </summary>
    Protected ReadOnly mstrDir As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' Main form from the latest fnc起動; Dispose acts only while it exists and is not disposed.
    ''' </summary>
    Protected frm As mFrmH0711HT

#Region "データベース"
    ''' <summary>新しいデータベースに、会社 1 のシステム (締日 20)、店舗 1-3、部門 10-50 を入れる。</summary>
    Protected Sub subDB作成()
        ' Deleting first gives every call an empty start; File.Delete does nothing when the file
        ' is absent.
        IO.File.Delete(IO.Path.Combine(mstrDir, "H0711HT.db"))
        ' Values are bound by position with no column list, so each call must give every column of
        ' the table in the table's own order.
        subIns("SYSTM", 1, 4, 20)
        subIns("TENPO", 1, 1, "本店", 20260520, 20261120, 0)
        subIns("TENPO", 1, 2, "駅前店", 20260520, 20261120, 0)
        subIns("TENPO", 1, 3, "郊外店", 20260520, 20261220, 0)
        subIns("BUMON", 1, 10, "食品", 0, 0)
        subIns("BUMON", 1, 20, "日用品", 1, 0)
        subIns("BUMON", 1, 30, "衣料", 2, 0)
        subIns("BUMON", 1, 40, "家電", 3, 0)
        subIns("BUMON", 1, 50, "催事", 0, 1)
    End Sub

    Protected Sub subIns(ByVal strTable As String, ParamArray objValues() As Object)
        ' One placeholder per value, e.g. three values build "INSERT INTO SYSTM VALUES (:P0, :P1,
        ' :P2)", and subSQL binds objValues(i) to ":P" & i so names and values line up.
        Dim strParams As String = String.Join(", ", Enumerable.Range(0, objValues.Length).Select(Function(i) ":P" & i))
        subSQL("INSERT INTO " & strTable & " VALUES (" & strParams & ")", objValues)
    End Sub

    Protected Sub subSQL(ByVal strSQL As String, ParamArray objValues() As Object)
        Dim cnn As New OracleConnection("Data Source=H0711HT.db")
        cnn.Open()
        Dim cmd As New OracleCommand(strSQL, cnn)
        For i As Integer = 0 To objValues.Length - 1
            cmd.Parameters.Add(":P" & i, objValues(i))
        Next
        cmd.ExecuteNonQuery()
        cnn.Close()
    End Sub

    ''' <summary>結果の各行を "|" でつないで返す。</summary>
    Protected Function fnc行(ByVal strSQL As String) As List(Of String)
        Dim cnn As New OracleConnection("Data Source=H0711HT.db")
        cnn.Open()
        Dim rdr As OracleDataReader = New OracleCommand(strSQL, cnn).ExecuteReader()
        Dim lst As New List(Of String)
        ' Column names come from the SQL text: after the 7 characters of "SELECT " up to the first
        ' " FROM ", split on commas and trimmed, so "SELECT TENPOCD, TANA_DATE FROM TENPO" gives
        ' rows like "1|20260520"; the query must start with "SELECT " and list plain column names.
        Dim strCols() As String = strSQL.Substring(7, strSQL.IndexOf(" FROM ") - 7).Split(","c)
        While rdr.Read()
            lst.Add(String.Join("|", strCols.Select(Function(c) CStr(rdr(c.Trim())))))
        End While
        rdr.Close()
        cnn.Close()
        Return lst
    End Function
#End Region

#Region "起動と終了"
    ''' <summary>出荷時の設定ファイル (変更は act設定) で、プログラムの起動と同じくメインフォームを表示する。</summary>
    Protected Function fnc起動(Optional ByVal act設定 As Action(Of XmlIniData) = Nothing) As mFrmH0711HT
        Dim ser As New Xml.Serialization.XmlSerializer(GetType(XmlIniData))
        Dim udtIni As XmlIniData
        Using rdr As New IO.StreamReader(IO.Path.Combine(mstrDir, "初期設定.xml"))
            udtIni = CType(ser.Deserialize(rdr), XmlIniData)
        End Using
        If act設定 IsNot Nothing Then act設定(udtIni)
        ' The INI copy is rewritten from the shipped file on each start, so settings saved by an
        ' earlier run do not carry over; the INI folder must already exist.
        Using wtr As New IO.StreamWriter(fnc設定File())
            ser.Serialize(wtr, udtIni)
        End Using
        ' 前のメインフォームの FormClosed が Nothing にした共有オブジェクトを作り直す
        gobjCommDB = New mclsCommDB
        gobjTenpo = New clsTENPO.mclsTENPO
        gobjBumon = New clsBUMON.mclsBUMON
        gobjTanto = New clsTANTO.mclsTANTO
        gobjOTnatz = New clsOTNATZ.ClsOTNATZ
        gobjTNAT = New clsTNAT.ClsTNAT
        gobjSystm = New clsSYSTM.mclsSYSTM
        gobjTanakan = New clsTANAKAN.mclsTANAKAN
        gobjZaitz = New clsZAITZ.mclsZAITZ
        gFrm集計明細 = New mFrm集計明細
        gFrmプリント範囲 = New mFrmプリント範囲
        gobjSyohn = New clsSYOHN.mclsSYOHN
        gobjSname = New clsSNAME.mclsSNAME
        ' The form is created only after the shared objects are renewed, so it uses the fresh
        ' ones; Show is not modal, and sub待つ lets queued messages from opening it run before the
        ' test goes on.
        frm = New mFrmH0711HT
        frm.Show()
        sub待つ()
        Return frm
    End Function

    Protected Function fnc設定File() As String
        Return IO.Path.Combine(mstrDir, "INI", "初期設定.xml")
    End Function

    Protected Function fnc設定() As XmlIniData
        Using rdr As New IO.StreamReader(fnc設定File())
            Return CType(New Xml.Serialization.XmlSerializer(GetType(XmlIniData)).Deserialize(rdr), XmlIniData)
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' cntFkey_Down_Chk raises the key event only if key 1 is shown on that panel.
        If frm IsNot Nothing AndAlso Not frm.IsDisposed AndAlso gFrmプリント範囲 IsNot Nothing Then
            gFrmプリント範囲.CntFP.cntFkey_Down_Chk(1)
            sub待つ()
        End If
    End Sub

    Protected Sub sub待つ()
        ' Handles only messages already queued, in five rounds, without waiting for time to pass.
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub
#End Region

#Region "キー、クリック、範囲画面"
    Protected Sub subキー(ByVal frmKey As Form, ByVal keyData As Keys)
        ' Invoke dispatches virtually, so the form's own OnKeyDown override and KeyDown handlers
        ' run without focus or real input; modifiers can be combined, as Keys.Shift Or Keys.F1.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmKey, {New KeyEventArgs(keyData)})
        sub待つ()
    End Sub

    Protected Sub subクリック(ByVal dgv As DataGridView, ByVal intCol As Integer, ByVal intRow As Integer)
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dgv, {New DataGridViewCellEventArgs(intCol, intRow)})
        sub待つ()
    End Sub

    ''' <summary>範囲画面に店舗 From-To と日付を入れて F12。</summary>
    Protected Sub sub範囲(ByVal strFrom As String, ByVal strTo As String, ByVal strDate As String)
        ' Text is set directly, so focus never moves and no Leave or Validating handler of these
        ' boxes runs before F12.
        With gFrmプリント範囲
            .txt店舗From.Text = strFrom
            .txt店舗To.Text = strTo
            .txt日付From.Text = strDate
        End With
        subキー(gFrmプリント範囲, Keys.F12)
    End Sub

    Protected Function fncセル(ByVal dgv As DataGridView, ByVal strCol As String) As List(Of String)
        Return dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(strCol).Value) & "").ToList()
    End Function
#End Region

#Region "ダイアログへの応答"
    ''' <summary>
    ''' act の中で開くモーダルダイアログに順に答え、メッセージボックスの文を返す。答えは
    ''' "MSG:Yes" (メッセージボックス), "集計:F12", "設定:F1" (キー), "PW:1234" (パスワード), "IN:42" (InputBox)。
    ''' 答えのないダイアログは 5 秒で閉じ、"未応答:" として返す。
    ''' </summary>
    Protected Function fnc応答(ByVal act As Action, ParamArray strAnswers() As String) As List(Of String)
        Dim lstText As New List(Of String)
        Dim quAnswer As New Queue(Of String)(strAnswers)
        Dim intWait As Integer = 0
        ' A Windows Forms timer ticks on the UI thread, also inside the message loop of
        ' ShowDialog, which is how answers reach dialogs that block act.
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick,
            Sub()
                ' Takes the last-opened visible modal form; while answers remain, it must match
                ' the kind before the colon of the next answer, so a dialog of another kind is
                ' neither answered nor timed out.
                Dim frmDlg As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(
                    Function(f) f.Visible AndAlso f.Modal AndAlso (quAnswer.Count = 0 OrElse fnc種類(f) = quAnswer.Peek().Split(":"c)(0)))
                If frmDlg Is Nothing Then Exit Sub
                If quAnswer.Count = 0 Then
                    intWait += 1
                    ' 100 ticks of 50 ms is about 5 seconds; intWait is never reset, so after one
                    ' timeout each later unanswered dialog closes on the next tick.
                    If intWait < 100 Then Exit Sub
                    lstText.Add("未応答:" & fnc文(frmDlg))
                    frmDlg.DialogResult = DialogResult.Cancel
                    Exit Sub
                End If
                ' Only the part after the first colon is kept, so a value cannot itself contain a
                ' colon.
                Dim strValue As String = quAnswer.Dequeue().Split(":"c)(1)
                Select Case fnc種類(frmDlg)
                    Case "MSG"
                        lstText.Add(fnc文(frmDlg))
                        ' Setting DialogResult closes a modal form; the value is parsed by name,
                        ' so "Yes" gives DialogResult.Yes.
                        frmDlg.DialogResult = CType([Enum].Parse(GetType(DialogResult), strValue), DialogResult)
                    Case "集計", "設定"
                        subキー(frmDlg, CType([Enum].Parse(GetType(Keys), strValue), Keys))
                    Case "PW"
                        frmDlg.Controls.OfType(Of TextBox).First().Text = strValue
                        subキー(frmDlg, Keys.Enter)
                    Case "IN"
                        frmDlg.Controls.OfType(Of TextBox).First().Text = strValue
                        frmDlg.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                End Select
            End Sub
        tmr.Start()
        act()
        sub待つ()
        tmr.Stop()
        ' Fails the test if an expected dialog never appeared; lstText holds only message box
        ' texts and 未応答 entries.
        Assert.Empty(quAnswer)
        Return lstText
    End Function

    Private Function fnc種類(ByVal frmDlg As Form) As String
        If TypeOf frmDlg Is mFrm集計明細 Then Return "集計"
        If TypeOf frmDlg Is FrmH0711HT_設定 Then Return "設定"
        If TypeOf frmDlg Is mFrmPassWord Then Return "PW"
        ' Message boxes are recognised only by this type name; every other modal form falls
        ' through to "IN".
        If frmDlg.GetType().Name = "MessageBoxForm" Then Return "MSG"
        Return "IN"
    End Function

    Private Function fnc文(ByVal frmDlg As Form) As String
        Dim fld As FieldInfo = frmDlg.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' The field is looked up on the form's own type; without it the caption is returned.
        Return If(fld Is Nothing, frmDlg.Text, CStr(fld.GetValue(frmDlg)))
    End Function
#End Region

End Class
