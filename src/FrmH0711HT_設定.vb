' Shows the settings screen for the inventory update (棚卸更新処理), but only to a user who enters the
' super password. When the form is shown, it sets up the header and function-key panels, then
' opens the shared password dialog and closes itself on a mismatch. F1 to F12 presses are turned
' into key numbers and passed to the key panel, which raises cntFkey_Down back into
' CntFP_cntFkey_Down, where F1 closes the form.
Option Strict On
Option Explicit On

Imports clsCommDB.clsCommDB

Public Class FrmH0711HT_設定
    '定数定義
    Dim Fkey(24) As Boolean '押されたＦキーを判定します。

    ''' <summary>
    ''' These indexes point into the key panel's arrays, and each one equals the key number that
    ''' KeyDown produces, so F3 is index 3.
    ''' </summary>
    Private Const F終了 As Integer = 1
    Private Const F中止 As Integer = 3
    Private Const F実行 As Integer = 12

    Private Sub FrmH0711HT_設定_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim intFn As Integer

        'ヘッドパネルの初期化
        CntHP.mcntHP_Init()
        'Ｆキーパネルの初期化
        CntFP.mcntFP_Init()

        'ヘッドパネルの設定と表示
        CntHP.mcntHP_NAME(0) = "棚卸更新処理 設定"
        CntHP.mcntHP_Disp()

        'Ｆキーの選択(表示 = True、非表示 = False)
        CntFP.mcntFPintF_FUNC(0) = True

        'F1=終了
        CntFP.mcntFPintF_FUNC(F終了) = True
        CntFP.mcntFPstrL_NAME(F終了) = "F1"
        CntFP.mcntFPstrB_NAME(F終了) = "終了"
        CntFP.mcntFPcolBColor(F終了) = Color.LightCoral
        CntFP.mcntFPcolFColor(F終了) = Color.Black
        'F3=中止
        CntFP.mcntFPintF_FUNC(F中止) = True
        CntFP.mcntFPstrL_NAME(F中止) = "F3"
        CntFP.mcntFPstrB_NAME(F中止) = "中止"
        CntFP.mcntFPcolBColor(F中止) = Color.LightPink
        CntFP.mcntFPcolFColor(F中止) = Color.Red
        'F12=実行
        CntFP.mcntFPintF_FUNC(F実行) = True
        CntFP.mcntFPstrL_NAME(F実行) = "F12"
        CntFP.mcntFPstrB_NAME(F実行) = "実行"
        CntFP.mcntFPcolBColor(F実行) = Color.WhiteSmoke
        CntFP.mcntFPcolFColor(F実行) = Color.DarkGreen

        ' Copies the visibility flag of every key from 1 to 24 into Fkey after F1, F3 and F12 are
        ' enabled above; index 0 is not copied.
        For intFn = 1 To 24
            Fkey(intFn) = CntFP.mcntFPintF_FUNC(intFn)
        Next

        'Ｆキーパネルの表示
        CntFP.cntsubFP_Disp(1)
        ' Called only after both panels are drawn; if the password fails, the form closes from
        ' inside its own Shown handler.
        sub処理開始()
    End Sub

    Private Sub FrmH0711HT_設定_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Keys.F1 is 112 and Keys.F12 is 123, so subtracting 111 gives key numbers 1 to 12, e.g.
        ' F12 (123) becomes 12; any other key is ignored.
        If CInt(e.KeyCode) >= 112 And CInt(e.KeyCode) <= 123 Then
            CntFP.cntFkey_Down_Chk(CInt(e.KeyCode) - 111)
        End If
    End Sub

    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        Select Case e
            Case F終了
                Me.Close()
            Case F中止
            Case F実行

        End Select
    End Sub

    Private Sub sub処理開始()
        ' ShowDialog blocks until the password form closes; its mintPassWord is then compared with
        ' gintIniSuperPassWord.
        gobjPassWord.ShowDialog()
        If gobjPassWord.mintPassWord <> gintIniSuperPassWord Then
            MsgBox("パスワードが違います。処理を終了します。")
            Me.Close()
        End If
    End Sub

End Class
