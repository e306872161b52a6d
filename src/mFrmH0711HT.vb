' Holds the designer-side declarations of the mFrmH0711HT form: its controls, disposal, and a set
' of state fields and integer constants. The controls include a header panel, NnsTextBox inputs
' for a store range, a date and txtA, and two DataGridViews. The store columns are TenpoCD through
' TenpoNG, ending in two button columns. The department columns are BUMONCD through BUMONNG,
' ending in four button columns. Dispose releases the designer component container and then hands
' off to the base Form. Other fields hold a database-open flag, an Oracle reader and transaction,
' two public integer store bounds, and XML screen-definition data.
Imports clsSYOHN
Imports cntHaedPanel.cntHeadPanel
Imports cntFkeyPanel.cntFkeyPanel
Imports cntHaedPanel
Imports cntFkeyPanel
Imports System.Xml.Serialization
Imports Oracle.DataAccess.Client
Imports clsTENPO            '店舗マスタ
Imports clsBUMON            '部門マスタ
Imports clsTANTO            '担当者マスタ
Imports clsOTNATZ
Imports clsTNAT
Imports clsSYSTM
Imports clsTANAKAN          '月次棚卸ファイル
Imports clsZAITZ            '在庫管理ファイル
Imports Frm集計明細

''' <summary>
''' mFrmH0711HT
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class mFrmH0711HT
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when no container-owned components were created, so this check
        ' prevents a null dereference. It is skipped when disposing is False, because then only
        ' unmanaged cleanup belongs here.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, so the base Form always releases its own resources even when
        ' components was Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblKara As System.Windows.Forms.Label
    Friend WithEvents lblTenpoFrom As System.Windows.Forms.Label
    Friend WithEvents txtTenpoTo As NnsTextBox.NnsTextBox
    Friend WithEvents txtTenpoFrom As NnsTextBox.NnsTextBox
    Friend WithEvents lblTenpoTo As System.Windows.Forms.Label
    Friend WithEvents txtDate As NnsTextBox.NnsTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dgvTenpo As System.Windows.Forms.DataGridView
    Friend WithEvents dgvBumon As System.Windows.Forms.DataGridView
    Friend WithEvents txtA As NnsTextBox.NnsTextBox
    Friend WithEvents TenpoCD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TenpoNM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TenpoDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TENPODATENEXT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TenpoOk As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents TenpoNG As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents BUMONCD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BUMONNM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BUMONTANA As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents BUMONTYOU As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents BUMONZERO As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents BUMONNG As System.Windows.Forms.DataGridViewButtonColumn

#Region "privateメンバー"

    ''' <summary>
    ''' Starts as False, as every Boolean field does, until code sets it.
    ''' </summary>
    Private mblnDBOpen As Boolean

    ''' <summary>抽出レコードセットを受け取る</summary>
    Private mdrdMate As OracleDataReader

    ''' <summary>トランザクション</summary>
    ''' <remarks>複数テーブルへの登録・更新・削除を行う場合に使用</remarks>
    Public mtrnOracle As OracleTransaction

#End Region 'privateメンバー 

#Region "メンバー列挙体"

    ''' <summary>
    ''' Public, so any holder of a form reference can read or set these two bounds; both start at 0.
    ''' </summary>
    Public mintTenpoFrom As Integer
    Public mintTenpoTo As Integer


#End Region

#Region "Const定数群"

    '//***** CONSTANT *************************************************************************

    Private mstrXml画面定義_File As String  '///XMLファイル名

    ''' <summary>
    ''' Public, so the screen-definition data placed here is reachable from outside the class.
    ''' </summary>
    Public mXml画面定義 As XmlData       'XMLデータ格納クラス

    ''' <summary>
    ''' One text box reference and one integer, starting as Nothing and 0.
    ''' </summary>
    Private mTxtBox As NnsTextBox.NnsTextBox
    Private mintTag As Integer

    '********************************------*********************************
    'const子メニューだけで必要な物はここに記載
    Private mstrCommand As String

    '機能コントロール定数
    Private Const C_F終了 As Integer = 1
    ''' <summary>
    ''' The key numbers are not consecutive (1, 3, 5 to 8, 12, 13, 17), so each one names a fixed
    ''' slot rather than a position in a contiguous range.
    ''' </summary>
    Private Const C_F中止 As Integer = 3
    Private Const C_F印刷 As Integer = 5
    Private Const C_F即印刷 As Integer = 6
    Private Const C_FＰＤＦ As Integer = 7
    Private Const C_FＣＳＶ As Integer = 8
    Private Const C_F実行 As Integer = 12
    Private Const C_F担当 As Integer = 13
    Private Const C_F設定 As Integer = 17

    ''' <summary>
    ''' These reuse 6 to 8 from the group above and add 9 and 10. For example, 7 equals both C_FＰＤＦ
    ''' and C_F全棚卸, so the number alone does not say which is meant.
    ''' </summary>
    Private Const C_F部門基本 As Integer = 6
    Private Const C_F全棚卸 As Integer = 7
    Private Const C_F全帳簿 As Integer = 8
    Private Const C_F全０ As Integer = 9
    Private Const C_F全対象外 As Integer = 10

    ''' <summary>
    ''' C_店舗 through C_レジ run consecutively from 1 to 15, while C_担当者変更 sits apart at 91, outside
    ''' that run.
    ''' </summary>
    Private Const C_店舗 As Integer = 1
    Private Const C_年月 As Integer = 2
    Private Const C_日付 As Integer = 3

    Private Const C_大分 As Integer = 4
    Private Const C_分類 As Integer = 5
    Private Const C_部門 As Integer = 6
    Private Const C_仕入先 As Integer = 7
    Private Const C_メーカー As Integer = 8
    Private Const C_商品 As Integer = 9
    Private Const C_得意先 As Integer = 10

    Private Const C_担当者 As Integer = 11
    Private Const C_担当者変更 As Integer = 91

    Private Const C_クラス As Integer = 12
    Private Const C_委託 As Integer = 13
    Private Const C_レポート As Integer = 14
    Private Const C_レジ As Integer = 15

    'etc
    Private Const C_チェック1 As Integer = 1
    ''' <summary>
    ''' The C_チェック, C_ラジオ and C_ヘッダー groups each count from 1, so the same value in different groups
    ''' carries a different meaning.
    ''' </summary>
    Private Const C_チェック2 As Integer = 2

    Private Const C_ラジオ1 As Integer = 1
    Private Const C_ラジオ2 As Integer = 2

    Private Const C_ヘッダー1 As Integer = 1
    Private Const C_ヘッダー2 As Integer = 2
    Private Const C_ヘッダー3 As Integer = 3
    Private Const C_ヘッダー4 As Integer = 4

    '更新モード
    Private Const C_基本 As Integer = 0
    ''' <summary>
    ''' Only two update modes are defined: 0 for C_基本 and 1 for C_バラ.
    ''' </summary>
    Private Const C_バラ As Integer = 1

#End Region

End Class 'mFrmH0711HT
