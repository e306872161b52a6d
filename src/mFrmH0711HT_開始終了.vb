' Holds the form's start-up and shut-down handlers. On load, it starts the common object and opens
' or reuses the database connection. It then hands that connection and the common object to each
' shared data object and sub form, and copies the system date, XML settings and inventory settings
' into globals. After that it reads the screen definition and the period settings. On close, it
' writes three values back into the settings and runs the common end processing. It closes the
' connection only if Load opened it, then releases the shared objects.
Option Strict On
Option Explicit On

Imports System.Data.OleDb
Imports Oracle.DataAccess.Client

Partial Public Class mFrmH0711HT
    Inherits System.Windows.Forms.Form

    Public WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents NnsTextBox1 As NnsTextBox.NnsTextBox
    Friend WithEvents NnsTextBox2 As NnsTextBox.NnsTextBox

  '-------------------------------------------------------------------------------
  ' フォームが閉じられた時に発生するイベント
  '-------------------------------------------------------------------------------
  Private Sub mFrmH0711HT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    ' Pads the operator number to five digits (42 becomes "00042"); these values are set before
    ' the common end processing is called.
    gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000") 'INIファイルに書き込み用
    gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0") 'INIファイルに書き込み用
    gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast 'INIファイルに書き込み用

    '共通関数終了処理
    gobjCommDB.psb共通終了()

    ' mblnDBOpen is True only when Load opened the connection through pfcDBOpen; a connection that
    ' was already open in mcnnMate is left open here.
    If mblnDBOpen Then
      'オブジェクト破棄処理
      gobjCommDB.mcnnMate.Close()
    End If

    ' The Load handler checks IsDisposed after reading the screen definition, because these
    ' globals are Nothing once this handler has run.
    gobjCommDB = Nothing
    gobjTenpo = Nothing
    gobjBumon = Nothing
    gobjOTnatz = Nothing
    gobjTNAT = Nothing
    gobjTanto = Nothing
    gobjSystm = Nothing
    gobjTanakan = Nothing
    gobjZaitz = Nothing
    gFrm集計明細 = Nothing
    gFrmプリント範囲 = Nothing
    gobjSyohn = Nothing
    gobjSname = Nothing

  End Sub

  '-------------------------------------------------------------------------------
  ' フォームロード時に発生するイベント
  '-------------------------------------------------------------------------------
  Private Sub mFrmH0711HT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    gstrVER = "Ver " & ProductVersion
    gstrAPL_PATH = Application.StartupPath

    ' The path must be set before pfc共通開始 runs.
    gobjCommDB.mstrPATH = gstrAPL_PATH

    '共通関数開始処理
    If Not gobjCommDB.pfc共通開始() Then
      ' End stops the process at once, so nothing below runs.
      MsgBox("プログラム開始できませんでした。強制終了いたします。")
      End
    End If

    'DB接続チェック
    If mcnnMate.State = ConnectionState.Closed Then
      ' A closed mcnnMate makes the common object open its own connection, which the form then
      ' adopts; an open mcnnMate is passed to the common object instead.
      If Not gobjCommDB.pfcDBOpen Then
        MsgBox("データベースに接続できませんでした。強制終了いたします。")
        End
      Else
        mcnnMate = gobjCommDB.mcnnMate
        mblnDBOpen = True
      End If
    Else
      gobjCommDB.mcnnMate = mcnnMate
      mblnDBOpen = False
    End If

    ' Every helper must hold the same connection and common object before any of the get calls
    ' further down run.
    gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
    gobjBumon.mcnnMate = gobjCommDB.mcnnMate
    gobjTanto.mcnnMate = gobjCommDB.mcnnMate
    gobjOTnatz.mcnnMate = gobjCommDB.mcnnMate
    gobjTNAT.mcnnMate = gobjCommDB.mcnnMate
    gobjSystm.mcnnMate = gobjCommDB.mcnnMate
    gobjTanakan.mcnnMate = gobjCommDB.mcnnMate
    gobjZaitz.mcnnMate = gobjCommDB.mcnnMate

    gFrm集計明細.gcnnMate = gobjCommDB.mcnnMate
    gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate
    gobjSyohn.mcnnMate = gobjCommDB.mcnnMate
    gobjSname.mcnnMate = gobjCommDB.mcnnMate

    gobjTenpo.mobjcommDB = gobjCommDB
    gobjBumon.mobjcommDB = gobjCommDB
    gobjTanto.mobjcommDB = gobjCommDB
    gobjOTnatz.mobjcommDB = gobjCommDB
    gobjTNAT.mobjcommDB = gobjCommDB
    gobjSystm.mobjcommDB = gobjCommDB
    gobjTanakan.mobjcommDB = gobjCommDB
    gobjZaitz.mobjcommDB = gobjCommDB

    gFrm集計明細.gobjCommDB = gobjCommDB
    gFrmプリント範囲.gobjCommDB = gobjCommDB
    gobjSyohn.mobjcommDB = gobjCommDB
    gobjSname.mobjcommDB = gobjCommDB

    'オラクルシステム日付取得
    gobjCommDB.pfcGetSysdate()

    ' The start date and time come from the system date fetched just above.
    gintSTART_Date = gobjCommDB.mintSYSDATE
    gintSTART_Time = gobjCommDB.mintSYSDATE_Time
    'INIファイル取得
    gintIni会社 = CInt(gobjCommDB.Xml初期設定.Xml会社)
    ' CInt, CLng and CBool throw on an empty or non-numeric setting, so such a value stops the
    ' load.
    gintIni店舗 = CInt(gobjCommDB.Xml初期設定.Xml店舗)
    gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
    gintIni端末 = CInt(gobjCommDB.Xml初期設定.Xml端末)
    gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
    glngIni担当者 = CLng(gobjCommDB.Xml初期設定.Xml担当者)
    gintIni複数起動 = CInt(gobjCommDB.Xml初期設定.Xml複数起動)
    gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
    gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
    gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast 'INIファイルに保存された情報
    gintIniCSV_READ_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_READ_Last)
    gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
    gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast 'INIファイルに保存された情報
    gintIniCSV_WRITE_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last)

    gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
    gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
    gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
    gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG

    gintIni端末Level = CInt(gobjCommDB.Xml初期設定.Xml端末Level)
    gintIni担当Level = CInt(gobjCommDB.Xml初期設定.Xml担当Level)
    gintIniメンテMode = CInt(gobjCommDB.Xml初期設定.XmlメンテMode)
    gblnIni実行chk = CBool(gobjCommDB.Xml初期設定.Xml実行チェック)
    gintIniSuperPassWord = CInt(gobjCommDB.Xml初期設定.XmlSuperPassWord)
    gintIniPrintNo = CInt(gobjCommDB.Xml初期設定.XmlPrintNo)
    gintIni検索 = CInt(gobjCommDB.Xml初期設定.Xml検索)
    gintIni処理店舗 = CInt(gobjCommDB.Xml初期設定.Xml処理店舗)
    gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター

    gintIni週開始曜日 = CInt(gobjCommDB.Xml初期設定.Xml週開始曜日)
    gintIniMATE = CInt(gobjCommDB.Xml初期設定.XmlMATE)

    ' Both stay 0 when the lookup below returns False.
    gintIni棚卸Type = 0
    gintIni棚卸補正 = 0
    With gobjSname
      .mudtSNAME(0).mintKAISYA = gintIni会社
      ' Record 0 is reused with key 999: SUB 11 gives 棚卸Type and SUB 12 gives 棚卸補正.
      ' Convert.ToInt32 rounds a decimal half to even, so 2.5 becomes 2.
      .mudtSNAME(0).mintMAIN = 999
      .mudtSNAME(0).mlngSUB = 11
      If .fncその他名_get() Then
        gintIni棚卸Type = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
      End If
      .mudtSNAME(0).mlngSUB = 12
      If .fncその他名_get() Then
        gintIni棚卸補正 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
      End If
    End With

    mstrCommand = Command()

    '画面定義XMLファイルを読み込み
    subXml_画面定義_Read()
    ' 画面定義が読めずに閉じたときは、FormClosed が共有オブジェクトを Nothing にしている
    If IsDisposed Then Exit Sub

    ' Clearing first keeps earlier values out of record 0. The result of fncシステム_get is not
    ' checked, so 期首 and 締日 take whatever record 0 holds after the call.
    gobjSystm.subシステム_Clear_All()
    gobjSystm.mudtSYSTM(0).mintKAISYA = gintIni会社
    gobjSystm.fncシステム_get()
    gint期首 = gobjSystm.mudtSYSTM(0).mintHAJIME
    gint締日 = gobjSystm.mudtSYSTM(0).mintSIME
  End Sub

End Class
