' Holds the state that every form of H0711HT shares: the program ID, one Oracle connection, single
' instances of the table helper classes and dialogs, the values grouped under the INI heading,
' print colour presets, working DataTables and totals, and structures that carry report and
' print-range settings between forms. All members are Public in a Module, so any form reads and
' replaces them directly. For example, the settings form compares the password entry with
' gintIniSuperPassWord, and the grid code swaps gdtbBumon and gdtbSub_Bumon for new tables.
Imports cls共通.clsOracle
Imports clsCommDB
Imports Oracle.DataAccess.Client
Imports clsCommDB.clsCommDB
Imports Frmプリント範囲.mFrmプリント範囲
Imports Frm集計明細.mFrm集計明細
Imports cls共通

Module ModH0711HT_Main
    '①システム名称、バージョン
    Public gstrName As String = "NNS_MATE"
    Public gstrVER As String = ""

    'プログラムＩＤ
    Public gstrPGMID As String = "H0711HT"
    '②DBコネクト
    Public mcnnMate As New OracleConnection

    ''' <summary>
    ''' Each helper and dialog is created once for the module and shared by every caller, so
    ''' properties set on one, such as gobjBumon.mintKaisya, stay in place for later calls.
    ''' </summary>
    Public gobjCommDB As New mclsCommDB
    Public gobjTenpo As New clsTENPO.mclsTENPO
    Public gobjBumon As New clsBUMON.mclsBUMON
    Public gobjTanto As New clsTANTO.mclsTANTO
    Public gobjOTnatz As New clsOTNATZ.ClsOTNATZ
    Public gobjTNAT As New clsTNAT.ClsTNAT
    Public gobjSystm As New clsSYSTM.mclsSYSTM
    Public gobjTanakan As New clsTANAKAN.mclsTANAKAN
    Public gobjZaitz As New clsZAITZ.mclsZAITZ
    Public gFrm集計明細 As New mFrm集計明細
    Public gobjSname As New clsSNAME.mclsSNAME
    ''' <summary>
    ''' The only password dialog; the settings form shows it and reads its mintPassWord after
    ''' ShowDialog returns.
    ''' </summary>
    Public gobjPassWord As New mFrmPassWord
    Public gobj日付管理 As New cls共通.mCls日付管理
    Public gFrmプリント範囲 As New mFrmプリント範囲
    Public gobjSyohn As New clsSYOHN.mclsSYOHN
    Public gobj4out5in As New mcls4Out5in
    '③INIファイル
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintIni複数起動 As Integer           '複数起動を許可する
    Public gstrIniオラクル As String
    '   csv
    Public gstrIniCSV_READ_PATH As String       'CSVデータフォルダへのパス（読込用）
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String      'CSVデータフォルダへのパス（書込用）
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String          'EXCELディレクトリへのパス
    Public gstrIniPDF_PATH As String            'PDFディレクトリへのパス
    Public gstrIniLOG_PATH As String            'LOGディレクトリへのパス
    Public gstrIniLOG As String                 'LOGファイル
    Public gintIni端末Level As Integer         '端末レベル（各メニューのレベルより高い時に処理を行う

    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    ''' <summary>
    ''' Compared with the number entered in gobjPassWord; if they differ, the settings form shows a
    ''' message and closes.
    ''' </summary>
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer            '伝票番号プリント指定(0 = しない、1 = する）
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日 As Integer
    Public gintIniMATE As Integer               'CSV出力先制御情報
    Public gstrAPL_PATH As String
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    Public gint期首 As Integer
    Public gint締日 As Integer
    Public gintIni棚卸Type As Integer            '0:通常版1:抽出版
    Public gintIni棚卸補正 As Integer
    '─────────────────
    Public gcolF表示 As Color = Color.FromArgb(40, 255, 40)
    Public gcolF即印字 As Color = Color.FromArgb(255, 130, 0)
    Public gcolFＰＤＦ As Color = Color.FromArgb(255, 0, 130)
    Public gcolFＣＳＶ As Color = Color.FromArgb(0, 130, 255)
    Public gcolB表示 As Color = Color.FromArgb(190, 255, 190)
    Public gcolB即印字 As Color = Color.FromArgb(255, 255, 190)
    Public gcolBＰＤＦ As Color = Color.FromArgb(255, 190, 255)
    Public gcolBＣＳＶ As Color = Color.FromArgb(190, 255, 255)

    Public gintPrintType As Integer '帳票表示区分（ 0->即時印刷 1->プレビュー 2->PDF 3->CSV ）
    Public gdtbMain As New DataTable
    Public gblnItemTenpo As Boolean
    Public gblnAllTenpo As Boolean

    ''' <summary>
    ''' Working values for one store, department and JAN line at a time; as module globals, only one
    ''' set exists for the whole program.
    ''' </summary>
    Public gintTenpo As Integer
    Public gintBumon As Integer
    Public glngJan As Long
    Public gintMkubn As Integer
    Public gdecKosu As Decimal
    Public gdecDKEI As Decimal
    Public gdecDKEIS As Decimal
    Public gdecUKEI As Decimal
    Public gdecUKEIS As Decimal
    Public gdecURKEI As Decimal
    Public gdecURKEIS As Decimal
    Public gdecZAIKO_UKEI As Decimal

    ''' <summary>
    ''' A value type, so assigning gItemData to a local copies all eight fields, and changes to the
    ''' copy do not reach the global.
    ''' </summary>
    Public Structure UriData
        Public intTENPO As Integer
        Public intDbnri As Integer
        Public intbunri As Integer
        Public intBumon As Integer
        Public decKosu As Decimal
        Public decUrkei As Decimal
        Public decNebiki As Decimal
        Public decKyaku As Decimal
    End Structure
    Public gItemData As UriData


    Public gHeaderTitle As String
    Public gintRbnFlag As Integer
    Public gstrPrinterNm As String
    Public gdtbTenpo As New DataTable
    Public gdtbBumon As New DataTable
    ''' <summary>
    ''' subdtbBumon_New disposes this table and gdtbBumon and puts new ones in their place, so any
    ''' reference taken before that call still points to the discarded table.
    ''' </summary>
    Public gdtbSub_Bumon As DataTable = New DataTable
    Public gHandle As IntPtr
    '   ラジオボタンチェック変数
    Public gintRbnFlag1 As Integer
    Public gintRbnFlag2 As Integer
    Public gintRbnFlag3 As Integer
    Public gintRbnFlag4 As Integer
    '	フロムとするためのフラグ
    Public mblnFromTo As Boolean
    '	コマンドボタン構造体変数
    Public gudtCommandData(5) As Frmプリント範囲.mFrmプリント範囲.Command項目
    '	帳票ヘッダー構造体変数
    Public gudt帳票ヘッダー項目Data(4) As 帳票ヘッダー項目
    '	チェックボックス情報構造体変数
    Public gudtチェックボックス項目Data(2) As Frmプリント範囲.mFrmプリント範囲.チェックボックス項目
    '	ラジオボタン情報構造体変数
    Public gudtラジオボックス項目Data(2) As Frmプリント範囲.mFrmプリント範囲.チェックボックス項目
    '	項目構造体変数
    Public gudt項目Data(20) As Frmプリント範囲.mFrmプリント範囲.項目
#Region "帳票ヘッダー情報構造体"
    ''' <summary>
    ''' Thirty header strings declared with Dim, which makes them Public fields in a Structure;
    ''' gudt帳票ヘッダー項目Data(4) holds five of these records.
    ''' </summary>
    Public Structure 帳票ヘッダー項目
        Dim mstrHeaderNm1 As String
        Dim mstrHeaderNm2 As String
        Dim mstrHeaderNm3 As String
        Dim mstrHeaderNm4 As String
        Dim mstrHeaderNm5 As String
        Dim mstrHeaderNm6 As String
        Dim mstrHeaderNm7 As String
        Dim mstrHeaderNm8 As String
        Dim mstrHeaderNm9 As String
        Dim mstrHeaderNm10 As String
        Dim mstrHeaderNm11 As String
        Dim mstrHeaderNm12 As String
        Dim mstrHeaderNm13 As String
        Dim mstrHeaderNm14 As String
        Dim mstrHeaderNm15 As String
        Dim mstrHeaderNm16 As String
        Dim mstrHeaderNm17 As String
        Dim mstrHeaderNm18 As String
        Dim mstrHeaderNm19 As String
        Dim mstrHeaderNm20 As String
        Dim mstrHeaderNm21 As String
        Dim mstrHeaderNm22 As String
        Dim mstrHeaderNm23 As String
        Dim mstrHeaderNm24 As String
        Dim mstrHeaderNm25 As String
        Dim mstrHeaderNm26 As String
        Dim mstrHeaderNm27 As String
        Dim mstrHeaderNm28 As String
        Dim mstrHeaderNm29 As String
        Dim mstrHeaderNm30 As String
    End Structure
#End Region


    ''' <summary>
    ''' A separate instance from gobj日付管理, so state set through one is not seen through the other.
    ''' </summary>
    Public g日付管理 As New cls共通.mCls日付管理


End Module
