'==============================================================================
' スタンドイン : 共通画面 Frmプリント範囲 (範囲指定画面)
' 画面定義 (gudt項目Data) の使用フラグ 1 の項目を mintPosX/mintPosY に置く :
' 店舗 (キー 1 : From/To と店舗名) と日付 (キー 3 : From)。
' F1-F12 と Shift+F1-F12 (13-24) は Fkey(n) が有効なとき Frmプリント範囲_Out(n) を起こす。
' 13 (担当者) はこの画面で処理し、3 (中止) の後は項目を初期値に戻す。
' ShowDialog は Show して戻る : Mono は Form.Shown をハンドラーの終了後に済みとするため、
' 呼び出し側の Shown の中でモーダル表示すると、呼び出し側を再表示したときに Shown が
' もう一度起き、二重のモーダル表示で例外になる。プログラムは表示/非表示を自分で切り替える。
'==============================================================================
Imports Oracle.DataAccess.Client

Namespace Frmプリント範囲

    Public Class mFrmプリント範囲
        Inherits Form

#Region "構造体"
        Public Structure Command項目
            Public mstrConnand As String
        End Structure

        Public Structure チェックボックス項目
            Public mintFlag As Integer
            Public mstrGbxNm As String
            Public mintLocationX As Integer
            Public mintLocationY As Integer
            Public mintSizeWidth As Integer
            Public mintSizeHeight As Integer
            Public mblnchkNm1Flag As Boolean
            Public mintchkNm1_X As Integer
            Public mintchkNm1_Y As Integer
            Public mstrchkNm1 As String
            Public mblnchkNm1_Chk As Boolean
            Public mblnchkNm2Flag As Boolean
            Public mintchkNm2_X As Integer
            Public mintchkNm2_Y As Integer
            Public mstrchkNm2 As String
            Public mblnchkNm2_Chk As Boolean
            Public mblnchkNm3Flag As Boolean
            Public mintchkNm3_X As Integer
            Public mintchkNm3_Y As Integer
            Public mstrchkNm3 As String
            Public mblnchkNm3_Chk As Boolean
            Public mblnchkNm4Flag As Boolean
            Public mintchkNm4_X As Integer
            Public mintchkNm4_Y As Integer
            Public mstrchkNm4 As String
            Public mblnchkNm4_Chk As Boolean
            Public mblnchkNm5Flag As Boolean
            Public mintchkNm5_X As Integer
            Public mintchkNm5_Y As Integer
            Public mstrchkNm5 As String
            Public mblnchkNm5_Chk As Boolean
            Public mblnchkNm6Flag As Boolean
            Public mintchkNm6_X As Integer
            Public mintchkNm6_Y As Integer
            Public mstrchkNm6 As String
            Public mblnchkNm6_Chk As Boolean
        End Structure

        Public Structure 項目
            Public mstrName As String
            Public mintFlag As Integer
            Public mintKey As Integer
            Public mintPosX As Integer
            Public mintPosY As Integer
            Public mintIndex As Integer
            Public mintTabStop As Integer
            Public mintHome As Integer
            Public mintOrder As Integer
            Public mintNoteFlag As Integer
            Public mstrNoteContents As String
            Public mintToTxtFlag As Integer
            Public mlngInitFrom As Long
            Public mlngInitTo As Long
            Public mintNnsMaxByte As Integer
            Public mintCopyFlag As Integer
            Public mstrMemo1 As String
            Public mstrMemo2 As String
        End Structure
#End Region

#Region "イベント"
        Public Event Frmプリント範囲_ShownGo()
        Public Event Frmプリント範囲_Disp_New_Go()
        Public Event Frmプリント範囲_Out(ByVal e As Integer)
        Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
        Public Event Frmプリント範囲_Lost(ByVal e As Integer)
        Public Event Frmプリント範囲_Got(ByVal e As Integer)
        Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk3chg(ByVal e As Integer)
#End Region

#Region "メンバー"
        Private Const C_店舗 As Integer = 1
        Private Const C_日付 As Integer = 3
        Private Const C_F中止 As Integer = 3
        Private Const C_F担当 As Integer = 13

        Public mcnnMate As OracleConnection
        Public gobjCommDB As clsCommDB.mclsCommDB
        Public mstr画面定義_File As String
        Public gudtCommandData() As Command項目
        Public gudtチェックボックス項目Data() As チェックボックス項目
        Public gudtラジオボックス項目Data() As チェックボックス項目
        Public gudt項目Data() As 項目
        Public Fkey(24) As Boolean
        Public glngIni担当者 As Long
        Public mblnChk_Cancel As Boolean
        Public mblnERR_On As Boolean

        Public CntHP As New cntHaedPanel.cntHeadPanel With {.Location = New Point(0, 0), .Size = New Size(1010, 104)}
        Public WithEvents CntFP As New cntFkeyPanel.cntFkeyPanel With {.Location = New Point(0, 606), .Size = New Size(1010, 104)}
        Public txt店舗From As New NnsTextBox.NnsTextBox
        Public txt店舗To As New NnsTextBox.NnsTextBox
        Public txt日付From As New NnsTextBox.NnsTextBox
        Public lbl店舗NmFrom As New Label With {.AutoSize = True}
        Public lbl店舗NmTo As New Label With {.AutoSize = True}
#End Region

        Public Sub New()
            ClientSize = New Size(1010, 710)
            ControlBox = False
            KeyPreview = True
            StartPosition = FormStartPosition.CenterScreen
            Controls.Add(CntHP)
            Controls.Add(CntFP)
            For Each txt As NnsTextBox.NnsTextBox In {txt店舗From, txt店舗To, txt日付From}
                AddHandler txt.TextChanged, AddressOf txt_TextChanged
                AddHandler txt.Enter, Sub(sender, e) RaiseEvent Frmプリント範囲_Got(CInt(CType(sender, Control).Tag))
                AddHandler txt.Leave, Sub(sender, e) RaiseEvent Frmプリント範囲_Lost(CInt(CType(sender, Control).Tag))
            Next
        End Sub

        ''' <summary>表示して戻る (先頭のコメントを参照)。</summary>
        Public Shadows Function ShowDialog() As DialogResult
            ' Show is modeless, so this returns as soon as the form appears, and the fixed
            ' DialogResult.None says nothing about how the form was closed. WinForms
            ' Form.ShowDialog, by contrast, blocks until the form closes and returns its result.
            ' Because this method uses Shadows rather than Overrides, a call made through a
            ' variable typed as Form still reaches the blocking Form.ShowDialog.
            Show()
            Return DialogResult.None
        End Function

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            glngIni担当者 = CLng(gobjCommDB.Xml初期設定.Xml担当者)
            sub項目配置(gudt項目Data(C_店舗), txt店舗From, lbl店舗NmFrom, txt店舗To, lbl店舗NmTo)
            sub項目配置(gudt項目Data(C_日付), txt日付From, Nothing, Nothing, Nothing)
            sub初期値()
            MyBase.OnLoad(e)
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            RaiseEvent Frmプリント範囲_ShownGo()
        End Sub

        ''' <summary>項目の名称、From (と ToTxtFlag 1 なら To) の入力欄と名称を置く。</summary>
        Private Sub sub項目配置(ByVal udt項目 As 項目, ByVal txtFrom As TextBox, ByVal lblNmFrom As Label,
                               ByVal txtTo As TextBox, ByVal lblNmTo As Label)
            If udt項目.mintFlag <> 1 Then Exit Sub
            Controls.Add(New Label With {.Text = udt項目.mstrName, .Location = New Point(udt項目.mintPosX - 200, udt項目.mintPosY + 3),
                                         .Size = New Size(196, 20), .TextAlign = ContentAlignment.MiddleRight})
            Dim intX As Integer = fnc入力欄配置(udt項目, udt項目.mintPosX, txtFrom, lblNmFrom)
            If udt項目.mintToTxtFlag <> 1 Then Exit Sub
            Controls.Add(New Label With {.Text = "～", .Location = New Point(intX, udt項目.mintPosY + 3), .AutoSize = True})
            fnc入力欄配置(udt項目, intX + 24, txtTo, lblNmTo)
        End Sub

        ''' <summary>入力欄 (と名称) を intX に置き、その右端を返す。</summary>
        Private Function fnc入力欄配置(ByVal udt項目 As 項目, ByVal intX As Integer, ByVal txt As TextBox, ByVal lblNm As Label) As Integer
            txt.Location = New Point(intX, udt項目.mintPosY)
            txt.Width = udt項目.mintNnsMaxByte * 12 + 12
            txt.MaxLength = udt項目.mintNnsMaxByte
            txt.Tag = udt項目.mintKey
            Controls.Add(txt)
            If lblNm Is Nothing Then Return txt.Right + 8
            lblNm.Location = New Point(txt.Right + 8, udt項目.mintPosY + 3)
            Controls.Add(lblNm)
            Return lblNm.Left + 200
        End Function

        ''' <summary>項目を初期値に戻す。処理店舗が設定されていれば店舗を固定する。</summary>
        Private Sub sub初期値()
            Dim int処理店舗 As Integer = CInt(gobjCommDB.Xml初期設定.Xml処理店舗)
            With gudt項目Data(C_店舗)
                txt店舗From.Text = CStr(.mlngInitFrom)
                txt店舗To.Text = CStr(.mlngInitTo)
            End With
            If int処理店舗 <> 0 Then
                txt店舗From.Text = CStr(int処理店舗)
                txt店舗To.Text = CStr(int処理店舗)
                txt店舗From.Enabled = False
                txt店舗To.Enabled = False
            End If
            txt日付From.Text = Format(gudt項目Data(C_日付).mlngInitFrom, "0000/00/00")
            sub入力チェック()
        End Sub

        Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
            sub入力チェック()
            RaiseEvent Frmプリント範囲_Txtchg(CInt(CType(sender, Control).Tag))
        End Sub

        ''' <summary>店舗 (店舗マスタにあるか、範囲の両端か) と From &lt;= To、日付を調べて mblnERR_On を立てる。</summary>
        Private Sub sub入力チェック()
            Dim blnErr As Boolean = False
            lbl店舗NmFrom.Text = fnc店舗名(txt店舗From.Text, blnErr)
            lbl店舗NmTo.Text = fnc店舗名(txt店舗To.Text, blnErr)
            If Not blnErr AndAlso CLng(txt店舗From.Text) > CLng(txt店舗To.Text) Then blnErr = True
            Dim dte日付 As Date
            If Not Date.TryParseExact(Replace(txt日付From.Text, "/", ""), "yyyyMMdd", Nothing,
                                      Globalization.DateTimeStyles.None, dte日付) Then blnErr = True
            mblnERR_On = blnErr
        End Sub

        Private Function fnc店舗名(ByVal strCD As String, ByRef blnErr As Boolean) As String
            Dim lngCD As Long
            If Not Long.TryParse(strCD, lngCD) Then
                blnErr = True
                Return ""
            End If
            Dim cmd As New OracleCommand("SELECT TENPONM FROM TENPO WHERE KAISYA = :KAISYA AND TENPOCD = :CD", mcnnMate)
            cmd.Parameters.Add(":KAISYA", CInt(gobjCommDB.Xml初期設定.Xml会社))
            cmd.Parameters.Add(":CD", lngCD)
            Dim objName As Object = cmd.ExecuteScalar()
            If objName IsNot Nothing Then Return CStr(objName)
            ' 範囲の両端 (初期値の From と To) は店舗マスタになくてもよい
            With gudt項目Data(C_店舗)
                If lngCD <> .mlngInitFrom AndAlso lngCD <> .mlngInitTo Then blnErr = True
            End With
            Return ""
        End Function

        Public Sub subFkey_Function()
            For intI As Integer = 1 To 24
                CntFP.mcntFPintF_FUNC(intI) = Fkey(intI)
            Next
            CntFP.cntsubFP_Disp(1)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyCode >= Keys.F1 AndAlso e.KeyCode <= Keys.F12 Then
                CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1 + If(e.Shift, 12, 0))
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
            If e = C_F担当 Then
                sub担当者変更()
                Exit Sub
            End If
            RaiseEvent Frmプリント範囲_Out(e)
            If e = C_F中止 Then sub初期値()
        End Sub

        ''' <summary>新しい担当者コードを聞き、ヘッダーの 8 番と glngIni担当者 に入れる。</summary>
        Private Sub sub担当者変更()
            Dim lng担当者 As Long
            If Not Long.TryParse(InputBox("担当者コードを入力してください。", "担当者", CStr(glngIni担当者)), lng担当者) Then Exit Sub
            glngIni担当者 = lng担当者
            CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")
            CntHP.mcntHP_Disp()
        End Sub

    End Class

End Namespace
