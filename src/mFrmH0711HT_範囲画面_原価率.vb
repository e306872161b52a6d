' Reads the screen definition strings into shared global arrays, works out a cost ratio for each
' store and department, applies those ratios to the output rows, and carries out the range form's
' function-key actions. subXml_to_項目Data splits each comma-separated definition property and
' passes it to a converter that writes one slot of gudt項目Data, the check and radio box arrays or
' the report header array, and then loads the function-key commands from mstrCommand. For cost
' ratios, gdtbSub_Bumon holds one row per store and department pair. Its rows must be created
' first, then have their sales and cost totals added, then get a ratio from sub原価率_Get, and only
' after that can subgdtbMain_原価率_Comp multiply the gdtbMain amounts. gFrmプリント範囲_Out is the
' dispatcher that switches between the range form and this form when the run key passes its check.
Partial Public Class mFrmH0711HT

    Inherits System.Windows.Forms.Form

#Region " 変数定義 "

#End Region

#Region " 定数定義 "
    '＊＊＊ 使用するFunction Key ＊＊＊
#End Region

#Region "XML情報格納処理"

    ''' <summary>
    ''' Home is preset on slot 0, but converting the title string below writes mintHome of the same
    ''' slot from its ninth field, so that field's value replaces 14 whenever the conversion
    ''' succeeds.
    ''' </summary>
    Private Sub subXml_to_項目Data()

        '②2001/07/03 ADD START
        gudt項目Data(0).mintHome = 14
        '②2001/07/03 ADD E N D

        Dim strData() As String

        '=====
        'ID    :   00  タイトル
        '=====
        strData = Split(mXml画面定義.Xmlタイトル, ",")

        ' The title goes to slot 0 by literal index. Every other item uses its own constant, and
        ' each of these strings must have at least 19 comma-separated fields.
        Call sub各項目定義変換処理(strData, 0)

        '=====
        'ID    :   01  店舗
        '=====
        strData = Split(mXml画面定義.Xml店舗, ",")

        ' Each item is converted independently, so an exception from a short or non-numeric store
        ' definition stops the remaining items, the printer name and the function keys from
        ' loading.
        Call sub各項目定義変換処理(strData, C_店舗)

        '=====
        'ID    :   02  年月
        '=====
        strData = Split(mXml画面定義.Xml年月, ",")

        Call sub各項目定義変換処理(strData, C_年月)

        '=====
        'ID    :   03  日付
        '=====
        strData = Split(mXml画面定義.Xml日付, ",")

        Call sub各項目定義変換処理(strData, C_日付)

        '=====
        'ID    :   04  大分類
        '=====
        strData = Split(mXml画面定義.Xml大分類, ",")

        Call sub各項目定義変換処理(strData, C_大分)

        '=====
        'ID    :   05  分類
        '=====
        strData = Split(mXml画面定義.Xml分類, ",")

        Call sub各項目定義変換処理(strData, C_分類)

        '=====
        'ID    :   06  部門
        '=====
        strData = Split(mXml画面定義.Xml部門, ",")

        Call sub各項目定義変換処理(strData, C_部門)

        '=====
        'ID    :   07  仕入先
        '=====
        strData = Split(mXml画面定義.Xml仕入先, ",")

        Call sub各項目定義変換処理(strData, C_仕入先)

        '=====
        'ID    :   08  メーカー
        '=====
        strData = Split(mXml画面定義.Xmlメーカー, ",")

        Call sub各項目定義変換処理(strData, C_メーカー)

        '=====
        'ID    :   09  商品
        '=====
        strData = Split(mXml画面定義.Xml商品, ",")

        Call sub各項目定義変換処理(strData, C_商品)

        '=====
        'ID    :   10  得意先
        '=====
        strData = Split(mXml画面定義.Xml得意先, ",")

        Call sub各項目定義変換処理(strData, C_得意先)

        '=====
        'ID    :   11  担当者
        '=====
        strData = Split(mXml画面定義.Xml担当者, ",")

        Call sub各項目定義変換処理(strData, C_担当者)

        '=====
        'ID    :   12  クラス
        '=====
        strData = Split(mXml画面定義.Xmlクラス, ",")

        Call sub各項目定義変換処理(strData, C_クラス)

        '=====
        'ID    :   13  委託
        '=====
        strData = Split(mXml画面定義.Xml委託, ",")

        Call sub各項目定義変換処理(strData, C_委託)

        '=====
        'ID    :   14  レポート
        '=====
        strData = Split(mXml画面定義.Xmlレポート, ",")

        Call sub各項目定義変換処理(strData, C_レポート)

        '=====
        'ID    :   15  レジ
        '=====
        strData = Split(mXml画面定義.Xmlレジ, ",")

        Call sub各項目定義変換処理(strData, C_レジ)

        '=====
        'チェックボックス1      2001/02/08 ADD START
        '=====
        strData = Split(mXml画面定義.Xmlチェック1, ",")

        ' Check and radio box definitions must each have at least 31 fields. The flags of any
        ' items already marked checked in the target slot stay set.
        Call subチェックボックス定義変換処理(strData, C_チェック1)

        '=====
        'チェックボックス2      2001/02/08 ADD START
        '=====
        strData = Split(mXml画面定義.Xmlチェック2, ",")

        Call subチェックボックス定義変換処理(strData, C_チェック2)

        '=====
        'ラジオボックス1      2001/02/08 ADD START
        '=====
        strData = Split(mXml画面定義.Xmlラジオ1, ",")

        ' Radio definitions share the check box field layout but mark at most one item as
        ' selected.
        Call subラジオボックス定義変換処理(strData, C_ラジオ1)

        '=====
        'ラジオボックス2      2001/02/08 ADD START
        '=====
        strData = Split(mXml画面定義.Xmlラジオ2, ",")

        Call subラジオボックス定義変換処理(strData, C_ラジオ2)

        '=====
        '帳票ヘッダー項目A     2001/02/10 ADD START
        '=====
        strData = Split(mXml画面定義.Xml帳票ヘッダーA, ",")

        ' Header strings A to D fill four separate header slots, 30 names each.
        Call sub帳票ヘッダー項目定義変換処理(strData, C_ヘッダー1)

        '=====
        '帳票ヘッダー項目B     2001/02/10 ADD START
        '=====
        strData = Split(mXml画面定義.Xml帳票ヘッダーB, ",")

        Call sub帳票ヘッダー項目定義変換処理(strData, C_ヘッダー2)

        '=====
        '帳票ヘッダー項目C     2001/02/10 ADD START
        '=====
        strData = Split(mXml画面定義.Xml帳票ヘッダーC, ",")

        Call sub帳票ヘッダー項目定義変換処理(strData, C_ヘッダー3)

        '=====
        '帳票ヘッダー項目D     2001/06/08 ADD START
        '=====
        strData = Split(mXml画面定義.Xml帳票ヘッダーD, ",")

        Call sub帳票ヘッダー項目定義変換処理(strData, C_ヘッダー4)

        '=====================
        'プリンター    2001/06/08 ADD
        '=====================
        gstrPrinterNm = mXml画面定義.Xmlプリンター

        ' The function-key commands come from mstrCommand, not from the screen definition, and are
        ' loaded last.
        strData = Split(mstrCommand, ",")

        Call subＣｏｍｍａｎｄ項目定義変換処理(strData)

    End Sub


    ''' <summary>
    ''' Field i is stored at gudtCommandData(i + 1), so F1 lands at index 1. For example "A,B" sets
    ''' F1 to A and F2 to B and leaves F3 to F5 untouched. Fields beyond the fifth are ignored.
    ''' </summary>
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)

        ' The loop is bounded by the array itself, so a command string with fewer than five fields
        ' loads only what is present and does not throw.
        For intI As Integer = 0 To strData.GetUpperBound(0)

            Select Case intI

                Case 0
                    '=====
                    'ID    :   00  F1
                    '=====
                    gudtCommandData(1).mstrConnand = strData(0)

                Case 1
                    '=====
                    'ID    :   01  F2
                    '=====
                    gudtCommandData(2).mstrConnand = strData(1)

                Case 2
                    '=====
                    'ID    :   02  F3
                    '=====
                    gudtCommandData(3).mstrConnand = strData(2)

                Case 3
                    '=====
                    'ID    :   03  F4
                    '=====
                    gudtCommandData(4).mstrConnand = strData(3)

                Case 4
                    '=====
                    'ID    :   04  F5
                    '=====
                    gudtCommandData(5).mstrConnand = strData(4)

            End Select

        Next

    End Sub


    ''' <summary>
    ''' Field n is copied to header name n for n from 1 to 30, keeping the numbering of the source
    ''' string. Assigning into the With target overwrites any names the slot held before.
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, _
                                                ByVal intI As Integer)

        ' Needs at least 31 fields, because index 0 is not read and 1 to 30 are. Fewer fields
        ' throw IndexOutOfRangeException.
        With gudt帳票ヘッダー項目Data(intI)

            .mstrHeaderNm1 = strData(1)
            .mstrHeaderNm2 = strData(2)
            .mstrHeaderNm3 = strData(3)
            .mstrHeaderNm4 = strData(4)
            .mstrHeaderNm5 = strData(5)
            .mstrHeaderNm6 = strData(6)
            .mstrHeaderNm7 = strData(7)
            .mstrHeaderNm8 = strData(8)
            .mstrHeaderNm9 = strData(9)
            .mstrHeaderNm10 = strData(10)
            .mstrHeaderNm11 = strData(11)
            .mstrHeaderNm12 = strData(12)
            .mstrHeaderNm13 = strData(13)

            .mstrHeaderNm14 = strData(14)
            .mstrHeaderNm15 = strData(15)

            .mstrHeaderNm16 = strData(16)
            .mstrHeaderNm17 = strData(17)
            .mstrHeaderNm18 = strData(18)
            .mstrHeaderNm19 = strData(19)
            .mstrHeaderNm20 = strData(20)

            .mstrHeaderNm21 = strData(21)
            .mstrHeaderNm22 = strData(22)
            .mstrHeaderNm23 = strData(23)
            .mstrHeaderNm24 = strData(24)
            .mstrHeaderNm25 = strData(25)

            .mstrHeaderNm26 = strData(26)
            .mstrHeaderNm27 = strData(27)
            .mstrHeaderNm28 = strData(28)
            .mstrHeaderNm29 = strData(29)
            .mstrHeaderNm30 = strData(30)

        End With

    End Sub

    ''' <summary>
    ''' Fields 1 to 6 describe the group box (flag, caption, X, Y, width, height). Fields 7 to 30
    ''' describe six items of four fields each: flag, X, Y, caption. The item flag is both stored
    ''' and tested numerically below, so it must be numeric text or an exception is thrown.
    ''' </summary>
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, _
                                                 ByVal intI As Integer)

        With gudtチェックボックス項目Data(intI)
            .mintFlag = strData(1)
            .mstrGbxNm = strData(2)
            .mintLocationX = strData(3)
            .mintLocationY = strData(4)
            .mintSizeWidth = strData(5)
            .mintSizeHeight = strData(6)

            .mblnchkNm1Flag = strData(7)
            .mintchkNm1_X = strData(8)
            .mintchkNm1_Y = strData(9)
            .mstrchkNm1 = strData(10)

            .mblnchkNm2Flag = strData(11)
            .mintchkNm2_X = strData(12)
            .mintchkNm2_Y = strData(13)
            .mstrchkNm2 = strData(14)

            .mblnchkNm3Flag = strData(15)
            .mintchkNm3_X = strData(16)
            .mintchkNm3_Y = strData(17)
            .mstrchkNm3 = strData(18)

            .mblnchkNm4Flag = strData(19)
            .mintchkNm4_X = strData(20)
            .mintchkNm4_Y = strData(21)
            .mstrchkNm4 = strData(22)

            .mblnchkNm5Flag = strData(23)
            .mintchkNm5_X = strData(24)
            .mintchkNm5_Y = strData(25)
            .mstrchkNm5 = strData(26)

            .mblnchkNm6Flag = strData(27)
            .mintchkNm6_X = strData(28)
            .mintchkNm6_Y = strData(29)
            .mstrchkNm6 = strData(30)

            ' An item flag of 2 marks that item as initially checked. For example
            ' "…,2,40,10,A,1,…" checks item 1 but not item 2. These assignments only ever set
            ' True, so no flag is cleared here.
            If CInt(strData(7)) = 2 Then
                .mblnchkNm1_Chk = True
            End If
            If CInt(strData(11)) = 2 Then
                .mblnchkNm2_Chk = True
            End If
            If CInt(strData(15)) = 2 Then
                .mblnchkNm3_Chk = True
            End If
            If CInt(strData(19)) = 2 Then
                .mblnchkNm4_Chk = True
            End If
            If CInt(strData(23)) = 2 Then
                .mblnchkNm5_Chk = True
            End If
            If CInt(strData(27)) = 2 Then
                .mblnchkNm6_Chk = True
            End If

        End With

    End Sub

    ''' <summary>
    ''' Uses the same 31-field layout as the check box converter, with up to six radio items in one
    ''' group box.
    ''' </summary>
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, _
                                               ByVal intI As Integer)

        With gudtラジオボックス項目Data(intI)
            .mintFlag = strData(1)
            .mstrGbxNm = strData(2)
            .mintLocationX = strData(3)
            .mintLocationY = strData(4)
            .mintSizeWidth = strData(5)
            .mintSizeHeight = strData(6)

            .mblnchkNm1Flag = strData(7)
            .mintchkNm1_X = strData(8)
            .mintchkNm1_Y = strData(9)
            .mstrchkNm1 = strData(10)

            .mblnchkNm2Flag = strData(11)
            .mintchkNm2_X = strData(12)
            .mintchkNm2_Y = strData(13)
            .mstrchkNm2 = strData(14)

            .mblnchkNm3Flag = strData(15)
            .mintchkNm3_X = strData(16)
            .mintchkNm3_Y = strData(17)
            .mstrchkNm3 = strData(18)

            .mblnchkNm4Flag = strData(19)
            .mintchkNm4_X = strData(20)
            .mintchkNm4_Y = strData(21)
            .mstrchkNm4 = strData(22)

            .mblnchkNm5Flag = strData(23)
            .mintchkNm5_X = strData(24)
            .mintchkNm5_Y = strData(25)
            .mstrchkNm5 = strData(26)

            .mblnchkNm6Flag = strData(27)
            .mintchkNm6_X = strData(28)
            .mintchkNm6_Y = strData(29)
            .mstrchkNm6 = strData(30)

            ' The ElseIf chain selects only the first item whose flag is 2. For example, if fields
            ' 7 and 15 are both 2, only item 1 is marked, which keeps the group to one selection.
            If CInt(strData(7)) = 2 Then
                .mblnchkNm1_Chk = True
            ElseIf CInt(strData(11)) = 2 Then
                .mblnchkNm2_Chk = True
            ElseIf CInt(strData(15)) = 2 Then
                .mblnchkNm3_Chk = True
            ElseIf CInt(strData(19)) = 2 Then
                .mblnchkNm4_Chk = True
            ElseIf CInt(strData(23)) = 2 Then
                .mblnchkNm5_Chk = True
            ElseIf CInt(strData(27)) = 2 Then
                .mblnchkNm6_Chk = True
            End If

        End With

    End Sub


    ''' <summary>
    ''' Field n + 1 holds definition ID n, as the inline ID labels show. Only the item name is
    ''' trimmed; the restriction text and the two memo fields are stored exactly as split.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, _
                                        ByVal intI As Integer)

        ' Needs at least 19 fields; index 0 is not read. Several fields go through implicit
        ' numeric conversion, so a blank or non-numeric value throws.
        With gudt項目Data(intI)

            '=====
            'ID    :   00  固有項目名称
            '=====
            .mstrName = strData(1).Trim

            '=====
            'ID    :   01  使用可能フラグ
            '=====
            .mintFlag = strData(2)

            '=====
            'ID    :   02  KEYコード
            '=====
            .mintKey = strData(3)

            '=====
            'ID    :   03  X座標
            '=====
            .mintPosX = strData(4)

            '=====
            'ID    :   04  Y座標
            '=====
            .mintPosY = strData(5)

            '=====
            'ID    :   05  カーテーションインデックス
            '=====
            .mintIndex = strData(6)

            '=====
            'ID    :   06  カーテーションストップ
            '=====
            .mintTabStop = strData(7)

            '②-----
            'ID    :   07  カーソル初期位置
            '---------------------
            '初期表示時のカーソル位置ではなく、このレーコードを使用すると
            'F??:??@で入力可のキーへ遷移できます。
            '---------------------
            .mintHome = strData(8)
            '②-----

            '=====
            'ID    :   08  カーソル移動順位
            '=====
            .mintOrder = strData(9)

            '=====
            'ID    :   09  入力制限（条件）
            '=====
            .mintNoteFlag = strData(10)

            '=====
            'ID    :   10  入力制限（特定文字列）
            '=====
            .mstrNoteContents = strData(11)

            '=====
            'ID    :   11  FROM-TO補完タイプ
            '=====
            .mintToTxtFlag = strData(12)

            '③-----
            'ID    :   12  FROM項目初期値
            '--------------------------
            'ここで設定した値が、初期表示時にFROM項目に
            'セットされます。
            '--------------------------
            .mlngInitFrom = strData(13)
            '③-----

            '③-----
            'ID    :   13  TO項目初期値
            '--------------------------
            'ここで設定した値が、初期表示時にTO項目に
            'セットされます。
            '--------------------------
            .mlngInitTo = strData(14)
            '③-----

            '④-----
            'ID    :   14  入力可能Byte数
            '--------------------------
            'ＮＮＳテキストについての入力可能バイト数を
            'サイズでなくバイト数で制限するための設定です
            '--------------------------
            .mintNnsMaxByte = strData(15)
            '④-----


            'Ｆ項目複写フラグをセット　2001/04/02
            '1110 START -->
            .mintCopyFlag = strData(16)

            ' Memo fields 17 and 18 are the last ones read, which is why 19 fields are the
            ' minimum.
            .mstrMemo1 = strData(17) '1110 <--END

            '1110 START -->
            .mstrMemo2 = strData(18)
            '1110 <--END

        End With

    End Sub


#End Region

#Region "Shownプロシージャ"

    ''' <summary>
    ''' Has no effect when the range form is shown.
    ''' </summary>
    Private Sub gFrmプリント範囲_ShownGo()

    End Sub
#End Region

#Region "Disp_Newプロシージャ"

    ''' <summary>
    ''' Has no effect when the range form is redisplayed for new input.
    ''' </summary>
    Private Sub gFrmプリント範囲_Disp_New_Go()

    End Sub
#End Region

#Region "TextChgプロシージャ"

    ''' <summary>
    ''' The Select has no cases, so every item number passes through without effect.
    ''' </summary>
    Public Sub gFrmプリント範囲_TxtIn(e As Integer)

        Select Case e
        End Select

    End Sub

#End Region

#Region "TxtChgプロシージャ"

    ''' <summary>
    ''' The With block and the empty Select leave the range form unchanged for every item number.
    ''' </summary>
    Public Sub gFrmプリント範囲_TxtChg(e As Integer)

        With gFrmプリント範囲
            Select Case e
            End Select
        End With

    End Sub

#End Region

#Region "LOSTFOCUSプロシージャ"

    ''' <summary>
    ''' Returns early when the range form has not been created. Otherwise mblnChk_Cancel is cleared
    ''' after each focus loss, so a cancel request suppresses only the next focus-loss check.
    ''' </summary>
    Public Sub gFrmプリント範囲_Lost(e As Integer)

        If gFrmプリント範囲 Is Nothing Then Exit Sub

        With gFrmプリント範囲
            If .mblnChk_Cancel = False Then
                Select Case e
                End Select
            End If
            .mblnChk_Cancel = False
        End With

    End Sub
#End Region

#Region "RbnChg"

    '===== Rbn1 イベント =====
    Public Sub gFrmプリント範囲_Rbn1Chg(e As Integer)

        ' Cases 1 to 5 have empty bodies, so choosing any option in radio group 1 changes no state
        ' here. The same holds for groups 2 and 3 below.
        Select Case e

            '===== Rbn1 イベント Case =====
            Case Is = 1
            Case Is = 2
            Case Is = 3
            Case Is = 4
            Case Is = 5

        End Select

    End Sub

    '===== Rbn2 イベント =====
    Public Sub gFrmプリント範囲_Rbn2Chg(e As Integer)

        Select Case e

            '===== Rbn2 イベント Case =====
            Case Is = 1
            Case Is = 2
            Case Is = 3
            Case Is = 4
            Case Is = 5

        End Select

    End Sub

    '===== Rbn3 イベント =====
    Public Sub gFrmプリント範囲_Rbn3Chg(e As Integer)

        Select Case e

            '===== Rbn3 イベント Case =====
            Case Is = 1
            Case Is = 2
            Case Is = 3
            Case Is = 4
            Case Is = 5

        End Select

    End Sub

#End Region

#Region "CheckChg"

    '===== Chk1 イベント =====
    Public Sub gFrmプリント範囲_Chk1Chg(e As Integer)

        ' Cases 1 to 5 have empty bodies, so toggling any check box in groups 1 to 3 changes no
        ' state.
        Select Case e

            '===== Chk1 イベント Case =====
            Case Is = 1
            Case Is = 2
            Case Is = 3
            Case Is = 4
            Case Is = 5

        End Select

    End Sub

    '===== Chk2 イベント =====
    Public Sub gFrmプリント範囲_Chk2Chg(e As Integer)

        Select Case e

            '===== Chk2 イベント Case =====
            Case Is = 1
            Case Is = 2
            Case Is = 3
            Case Is = 4
            Case Is = 5

        End Select

    End Sub

    '===== Chk3 イベント =====
    Public Sub gFrmプリント範囲_Chk3Chg(e As Integer)

        Select Case e

            '===== Chk3 イベント Case =====
            Case Is = 1
            Case Is = 2
            Case Is = 3
            Case Is = 4
            Case Is = 5

        End Select

    End Sub

#End Region

#Region "GOTFOCUSプロシージャ"

    ''' <summary>
    ''' Has no effect when an item gains focus.
    ''' </summary>
    Public Sub gFrmプリント範囲_Got(e As Integer)

    End Sub

#End Region

#Region "原価率関連処理"
    ''' <summary>
    ''' Always returns True. Ratios must be computed before they are applied, because
    ''' subgdtbMain_原価率_Comp reads the GENKA_RITU values that sub原価率_Get writes. It relies on
    ''' gdtbSub_Bumon already being built and totalled by the two methods below, which this function
    ''' does not call.
    ''' </summary>
    Private Function Fnc原価率処理_Main() As Boolean
        Dim blnOKNG As Boolean

        blnOKNG = True


        sub原価率_Get()

        subgdtbMain_原価率_Comp()

        Return blnOKNG

    End Function
    ''' <summary>
    ''' Adds one gdtbSub_Bumon row for every department in gdtbBumon under every store in gdtbTenpo
    ''' whose TANA_FLAG is 1. For example, two flagged stores and three departments give six rows.
    ''' Find skips pairs that already exist, so repeated calls add no duplicates.
    ''' </summary>
    Private Sub sub原価率用_BumonS_New_Set()
        '=============================
        '部門毎集計できるデータをセット
        '=============================
        Dim intBumonCD As Integer
        Dim intTenpoCD As Integer
        Dim intTenpoIndex As Integer
        Dim intBumonIndex As Integer
        Dim drwFindKey(1) As Object
        Dim drwWK As DataRow


        For intTenpoIndex = 0 To gdtbTenpo.Rows.Count - 1
            With gdtbTenpo.Rows(intTenpoIndex)
                intTenpoCD = .Item("TENPOCD")
                ' Stores with any other flag value get no rows, so their totals are later
                ' discarded and their output amounts become zero.
                If CInt(.Item("TANA_FLAG")) = 1 Then          '棚集計する
                    For intBumonIndex = 0 To gdtbBumon.Rows.Count - 1
                        With gdtbBumon.Rows(intBumonIndex)
                            intBumonCD = .Item("BUMONCD")

                            drwFindKey(0) = intTenpoCD
                            drwFindKey(1) = intBumonCD

                            ' The two-value key requires gdtbSub_Bumon's primary key to be store
                            ' then department, in that order.
                            drwWK = gdtbSub_Bumon.Rows.Find(drwFindKey)

                            If drwWK Is Nothing Then
                                drwWK = gdtbSub_Bumon.NewRow
                                drwWK.Item("TENPO") = intTenpoCD
                                drwWK.Item("BUMON") = intBumonCD
                                gdtbSub_Bumon.Rows.Add(drwWK)
                            End If

                        End With
                    Next 'intBumonIndex
                End If 'TANA_FLAG
            End With
        Next 'intTenpoIndex

    End Sub

    ''' <summary>
    ''' Adds one sale amount and one cost amount to the matching pair's totals. For example, UKEI
    ''' 1000 plus decUkei 500 gives 1500. Pairs that sub原価率用_BumonS_New_Set did not create are
    ''' ignored, which limits totals to stores being shelf-totalled.
    ''' </summary>
    Private Sub subdtbSub_Bumon_Set(ByVal intTenpo As Integer, _
                                    ByVal intBumon As Integer, _
                                    ByVal decUkei As Decimal, _
                                    ByVal decDkei As Decimal)
        '*****************************************************
        '部門毎の集計内容を集計
        '*****************************************************
        Dim drwFindKey(1) As Object
        Dim drwWK As DataRow

        drwFindKey(0) = intTenpo
        drwFindKey(1) = intBumon

        drwWK = gdtbSub_Bumon.Rows.Find(drwFindKey)
        '集計対象にいるか？
        If drwWK Is Nothing Then Exit Sub

        ' The row's UKEI and DKEI must already hold numbers, because CDec of DBNull throws.
        drwWK.Item("UKEI") = CDec(drwWK.Item("UKEI")) + decUkei
        drwWK.Item("DKEI") = CDec(drwWK.Item("DKEI")) + decDkei

    End Sub

    ''' <summary>
    ''' Sets GENKA_RITU to DKEI divided by UKEI for every pair. For example, DKEI 600 and UKEI 1500
    ''' give 0.4. The ratio is set to 0 when either total is zero or negative, which also avoids
    ''' division by zero.
    ''' </summary>
    Private Sub sub原価率_Get()
        '*****************************************************
        '　部門別の原価率を求める
        '*****************************************************
        Dim intI As Integer
        Dim decDKEI, decUKEI As Decimal

        For intI = 0 To gdtbSub_Bumon.Rows.Count - 1

            With gdtbSub_Bumon.Rows(intI)

                decDKEI = .Item("DKEI")
                decUKEI = .Item("UKEI")

                '原価率は売掛金本体より求める！
                If decDKEI > 0 And decUKEI > 0 Then
                    .Item("GENKA_RITU") = decDKEI / decUKEI
                Else
                    .Item("GENKA_RITU") = 0
                End If

            End With
        Next


    End Sub

    ''' <summary>
    ''' Walks gdtbMain from the last row to the first because rows are removed along the way. A
    ''' forward walk would skip the row after each removal. Rows are dropped when their department
    ''' is missing from gdtbBumon or its BKUBN2 is not 0.
    ''' </summary>
    Private Sub subgdtbMain_原価率_Comp()
        '*****************************************************
        '　原価率を出力対象データに積上計算していく
        '*****************************************************
        Dim intI As Integer
        Dim drwFindKey(1), drwFind(0) As Object
        Dim decGENKA_RITU As Decimal
        Dim drwWK As DataRow
        Dim drwWK_Bumon As DataRow
        Dim drwWK_Sub As DataRow

        For intI = gdtbMain.Rows.Count - 1 To 0 Step -1
            drwWK = gdtbMain.Rows(intI)

            '出力しないデータは削除
            drwFind(0) = CInt(drwWK.Item("BUMON"))
            ' The one-value key requires gdtbBumon's primary key to be the department code alone.
            drwWK_Bumon = gdtbBumon.Rows.Find(drwFind)
            If drwWK_Bumon Is Nothing Then
                gdtbMain.Rows.Remove(drwWK)     'Main⇒選択された部門にない
            Else
                'Main⇒発生データは削除
                If CInt(drwWK_Bumon.Item("BKUBN2")) = 0 Then

                    '棚集計処理
                    drwFindKey(0) = CInt(drwWK.Item("TENPO"))
                    drwFindKey(1) = CInt(drwWK.Item("BUMON"))

                    drwWK_Sub = gdtbSub_Bumon.Rows.Find(drwFindKey)

                    ' Rows from stores that are not shelf-totalled land here and have all four
                    ' cost amounts set to zero.
                    If drwWK_Sub Is Nothing Then      'データは店休日、部門休日に集計されない場合更新データなし
                        drwWK.Item("TYDKEI") = 0
                        drwWK.Item("TYDKEIS") = 0
                        drwWK.Item("TADKEI") = 0
                        drwWK.Item("TADKEIS") = 0
                    Else                            '棚集計した場合は原価率が求められる。

                        decGENKA_RITU = drwWK_Sub.Item("GENKA_RITU")

                        With gobj4out5in '---4out5in
                            ' Each of the four sales amounts is multiplied by the pair's ratio and
                            ' passed through sub4Out5In with type 1 and 0 digits, and mdecOutData
                            ' is stored. For example, TYUKEI 1234 at ratio 0.4 sends 493.6. All
                            ' fields are reset before each call because the same gobj4out5in
                            ' object is reused.
                            .mdecInData = CDec(drwWK.Item("TYUKEI")) * decGENKA_RITU
                            .mintInType = 1
                            .mintInKETA = 0

                            Call .sub4Out5In()
                            drwWK.Item("TYDKEI") = .mdecOutData

                            '繰越しに売掛金
                            .mdecInData = CDec(drwWK.Item("TYUKEIS")) * decGENKA_RITU
                            .mintInType = 1
                            .mintInKETA = 0

                            Call .sub4Out5In()
                            drwWK.Item("TYDKEIS") = .mdecOutData

                            .mdecInData = CDec(drwWK.Item("TAUKEI")) * decGENKA_RITU

                            .mintInType = 1
                            .mintInKETA = 0

                            Call .sub4Out5In()
                            drwWK.Item("TADKEI") = .mdecOutData


                            '繰越しに売掛金
                            .mdecInData = CDec(drwWK.Item("TAUKEIS")) * decGENKA_RITU
                            .mintInType = 1
                            .mintInKETA = 0

                            Call .sub4Out5In()
                            drwWK.Item("TADKEIS") = .mdecOutData
                        End With '---4out5in

                    End If

                Else
                    gdtbMain.Rows.Remove(drwWK)     'Main⇒休日データは削除
                End If

            End If

        Next

    End Sub

#End Region

#Region " Prt範囲_Outプロシージャ "

    ''' <summary>
    ''' Resets the progress bar and message and clears the four radio flags before acting on the key
    ''' code e. Codes that match no case only perform this reset.
    ''' </summary>
    Private Sub gFrmプリント範囲_Out(e As Integer)

        With gFrmプリント範囲

            '=====================================================
            '情報表示
            '=====================================================
            .CntFP.mcntFPintPbar(1) = 0
            .CntFP.cntsubFP_Disp(6)

            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(5)

            gintRbnFlag1 = 0
            gintRbnFlag2 = 0
            gintRbnFlag3 = 0
            gintRbnFlag4 = 0

            '=====================================================
            '処理振り分け
            '=====================================================
            Select Case e

                Case Is = C_F設定
                    ' The settings dialog is modal, so the display refresh below runs only after
                    ' it closes.
                    Dim frm設定 = New FrmH0711HT_設定
                    frm設定.ShowDialog()
                    frm設定 = Nothing

                    .CntFP.cntsubFP_Disp(1)

                ' Copies the operator value from the range form back to the global before closing
                ' both forms.
                Case Is = C_F終了
                    glngIni担当者 = .glngIni担当者
                    .Close()
                    Me.Close()


                Case Is = C_F中止
                    sub初期設定()

                Case Is = C_F実行
                    'GetData
                    If Fnc実行条件チェック() Then

                        txtDate.Text = .txt日付From.Text

                        txtTenpoFrom.Text = .txt店舗From.Text
                        lblTenpoFrom.Text = .lbl店舗NmFrom.Text

                        ' A disabled From store box means a single store, so the separator and the
                        ' To controls are hidden instead of filled.
                        If .txt店舗From.Enabled = False Then
                            lblKara.Visible = False
                            txtTenpoTo.Visible = False
                            lblTenpoTo.Visible = False
                        Else
                            txtTenpoTo.Text = .txt店舗To.Text
                            lblTenpoTo.Text = .lbl店舗NmTo.Text
                        End If
                        .Visible = False
                        Me.Visible = True

                        sub店舗設定()
                        sub部門設定()

                    End If

            End Select

        End With
        ' e is passed by value, so this clears only the local copy.
        e = 0


    End Sub
#End Region

#Region " 実行条件チェック_Funcプロシージャ "

    ''' <summary>
    ''' Returns True, which lets the caller continue, unless the range form's error flag is set. In
    ''' that case it shows message 17 when FncGET_MSG finds it, refreshes the message area either
    ''' way, and returns False.
    ''' </summary>
    Private Function Fnc実行条件チェック() As Boolean
        '--------------------------------------------------------------------------
        'NAME   :   実行条件チェック_Funcプロシージャ
        '               実行条件にエラーがある場合はエラーメッセージを表示し
        '               処理を行わないようにします。
        '--------------------------------------------------------------------------
        Fnc実行条件チェック = True      'エラーありフラグ

        With gFrmプリント範囲

            If .mblnERR_On = True Then
                With gobjCommDB
                    If .FncGET_MSG(17, 17) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                .CntFP.cntsubFP_Disp(5)
                Fnc実行条件チェック = False
                Exit Function
            End If

        End With

    End Function
#End Region

    ''' <summary>
    ''' Has no effect when called.
    ''' </summary>
    Private Sub sub画面初期化()

    End Sub

End Class
