'==============================================================================
' スタンドイン : 共通ライブラリ clsCommDB
' mclsCommDB  初期設定ファイル (INI\初期設定.xml)、DB 接続、DB 日付、メッセージ、ログ
' mFrmPassWord  パスワード入力ダイアログ
' mcls4Out5in  四捨五入
'==============================================================================
Imports Oracle.DataAccess.Client

Namespace clsCommDB

    ''' <summary>初期設定ファイルの内容 (XmlSerializer で読み書きする)。</summary>
    Public Class XmlIniData
        Public Xml会社 As String = "1"
        Public Xml店舗 As String = "0"
        Public Xml名称 As String = ""
        Public Xml端末 As String = "0"
        Public Xml端末名称 As String = ""
        Public Xml担当者 As String = "0"
        Public Xml複数起動 As String = "0"
        Public Xmlオラクル As String = ""
        Public XmlCSV_READ_PATH As String = ""
        Public XmlCSV_READ_PATHLast As String = ""
        Public XmlCSV_READ_Last As String = "0"
        Public XmlCSV_WRITE_PATH As String = ""
        Public XmlCSV_WRITE_PATHLast As String = ""
        Public XmlCSV_WRITE_Last As String = "0"
        Public XmlEXCEL_PATH As String = ""
        Public XmlPDF_PATH As String = ""
        Public XmlLOG_PATH As String = ""
        Public XmlLOG As String = ""
        Public Xml端末Level As String = "0"
        Public Xml担当Level As String = "0"
        Public XmlメンテMode As String = "0"
        Public Xml実行チェック As String = "0"
        Public XmlSuperPassWord As String = "0"
        Public XmlPrintNo As String = "0"
        Public Xml検索 As String = "0"
        Public Xml処理店舗 As String = "0"
        Public Xmlプリンター As String = ""
        Public Xml週開始曜日 As String = "0"
        Public XmlMATE As String = "0"
        Public XmlSYS_TYPE As String = "0"
        Public XmlSYSTEM_DIR As String = ""
    End Class

    Public Class mclsCommDB

        Private Const C_初期設定_File As String = "\INI\初期設定.xml"

        Private ReadOnly mserializer As New Xml.Serialization.XmlSerializer(GetType(XmlIniData))

        Public mstrPATH As String = ""
        Public Xml初期設定 As New XmlIniData
        Public gintSYS_TYPE As Integer
        Public mstrSYSTEM_DIR As String = ""

        Public mcnnMate As New OracleConnection
        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        Public mstrMsg_1 As String = ""

        ''' <summary>初期設定ファイルを読む。読めないときは False。</summary>
        Public Function pfc共通開始() As Boolean
            Try
                Using stmIni As New IO.StreamReader(mstrPATH & C_初期設定_File)
                    Xml初期設定 = CType(mserializer.Deserialize(stmIni), XmlIniData)
                End Using
            Catch ex As Exception
                Return False
            End Try
            gintSYS_TYPE = CInt(Xml初期設定.XmlSYS_TYPE)
            mstrSYSTEM_DIR = Xml初期設定.XmlSYSTEM_DIR
            Return True
        End Function

        ''' <summary>初期設定ファイルへ書き戻す。</summary>
        Public Sub psb共通終了()
            Using stmIni As New IO.StreamWriter(mstrPATH & C_初期設定_File, False)
                mserializer.Serialize(stmIni, Xml初期設定)
            End Using
        End Sub

        Public Function pfcDBOpen() As Boolean
            Try
                mcnnMate.ConnectionString = Xml初期設定.Xmlオラクル
                mcnnMate.Open()
            Catch ex As Exception
                Return False
            End Try
            Return True
        End Function

        ''' <summary>データベースの日付 (yyyyMMdd) と時刻 (HHmmss) を取得する。</summary>
        Public Sub pfcGetSysdate()
            Dim cmd As New OracleCommand("SELECT strftime('%Y%m%d', 'now', 'localtime') || strftime('%H%M%S', 'now', 'localtime')", mcnnMate)
            Dim strNow As String = CStr(cmd.ExecuteScalar())
            mintSYSDATE = CInt(strNow.Substring(0, 8))
            mintSYSDATE_Time = CInt(strNow.Substring(8))
        End Sub

        Public Function FncGET_MSG(ByVal intNo1 As Integer, ByVal intNo2 As Integer) As Boolean
            Dim cmd As New OracleCommand("SELECT MSG1 FROM MSG WHERE MSGNO1 = :NO1 AND MSGNO2 = :NO2", mcnnMate)
            cmd.Parameters.Add(":NO1", intNo1)
            cmd.Parameters.Add(":NO2", intNo2)
            Dim objMsg As Object = cmd.ExecuteScalar()
            If objMsg Is Nothing Then Return False
            mstrMsg_1 = CStr(objMsg)
            Return True
        End Function

        ''' <summary>ログファイル (XmlLOG_PATH\XmlLOG) に日時付きの行を追加する。</summary>
        Public Sub psbログ出力(ByVal strLog As String)
            Dim strDir As String = IO.Path.Combine(mstrPATH, Xml初期設定.XmlLOG_PATH)
            IO.Directory.CreateDirectory(strDir)
            IO.File.AppendAllText(IO.Path.Combine(strDir, Xml初期設定.XmlLOG),
                                  Format(Now, "yyyy/MM/dd HH:mm:ss") & "," & strLog & vbCrLf)
        End Sub

    End Class

    ''' <summary>パスワード入力ダイアログ。Enter で確定、Esc で取消 (0)。</summary>
    Public Class mFrmPassWord
        Inherits Form

        Public mintPassWord As Integer
        Private ReadOnly txtPassWord As New TextBox With {.PasswordChar = "*"c, .Location = New Point(20, 44), .Width = 200}

        Public Sub New()
            Text = "パスワード"
            ClientSize = New Size(240, 90)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            KeyPreview = True
            Controls.Add(New Label With {.Text = "パスワードを入力してください。", .Location = New Point(20, 16), .AutoSize = True})
            Controls.Add(txtPassWord)
        End Sub

        Public Shadows Function ShowDialog() As DialogResult
            mintPassWord = 0
            txtPassWord.Text = ""
            Return MyBase.ShowDialog()
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                mintPassWord = CInt(Val(txtPassWord.Text))
                Close()
            ElseIf e.KeyCode = Keys.Escape Then
                Close()
            End If
            MyBase.OnKeyDown(e)
        End Sub

    End Class

    ''' <summary>mdecInData を mintInKETA 桁で四捨五入 (0 から遠い方へ) して mdecOutData に返す。</summary>
    Public Class mcls4Out5in

        Public mdecInData As Decimal
        Public mintInType As Integer
        Public mintInKETA As Integer
        Public mdecOutData As Decimal

        Public Sub sub4Out5In()
            mdecOutData = Math.Round(mdecInData, mintInKETA, MidpointRounding.AwayFromZero)
        End Sub

    End Class

End Namespace
