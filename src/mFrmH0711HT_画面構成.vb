' Sets up the inventory update screen and hands control to the shared print-range form first. When
' shown, it gives that form the screen definition path and item arrays, subscribes to its events,
' and sets up its header and function keys. It then computes a default date and sets up this
' form's own keys and grid headings, hides itself and shows the print-range form modally. On this
' form, keys F1–F24 come in through KeyDown as numbers 1–24 and are dispatched to the store,
' department, bulk-setting and update routines. The screen definition is read from a Shift_JIS XML
' file chosen by system type; if the file is missing, a built-in default is written there and used
' instead.
Imports System.Windows.Forms
Imports Oracle.DataAccess.Client

Partial Public Class mFrmH0711HT
    Inherits System.Windows.Forms.Form

#Region "共用宣言"

    ''' <summary>
    ''' Oracle command object held for the life of the form.
    ''' </summary>
    Private mcmdMate As New OracleCommand

    ''' <summary>
    ''' Decimal record counters kept at form level, starting at zero.
    ''' </summary>
    Private mdecRec_Cnt As Decimal = 0
    Private mdecRec_Cnt_M As Decimal = 0
    Private mdecRec_Cnt_T As Decimal = 0

#End Region

#Region "Frmプリント範囲 構成"

    ''' <summary>
    ''' Function-key enable flags; the array has 25 slots (0–24), and slots 1–24 match F1–F24 and
    ''' are copied to CntFP.mcntFPintF_FUNC by subFkey_Function.
    ''' </summary>
    Public Fkey(24) As Boolean

    ''' <summary>
    ''' Relative path that subXml_画面定義_Read appends to either the system directory or the
    ''' application path.
    ''' </summary>
    Private mstr画面定義_File As String = "\INI\H0711HT_棚卸更新処理.xml"

    ''' <summary>
    ''' The same encoding is used to read and write the definition file, so a default file written
    ''' here reads back unchanged.
    ''' </summary>
    Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    ''' <summary>
    ''' Built once and reused for both deserializing and serializing the XmlData screen definition.
    ''' </summary>
    Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlData))

    Private Sub mFrmH0711HT_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Load で閉じたフォームは表示しない
        If IsDisposed Then Exit Sub
        ' Every setting inside this block goes to the shared print-range form, not to this form,
        ' until the lines after sub初期設定 switch to this form's own CntHP and CntFP.
        With gFrmプリント範囲
            ' Handlers are added on each Shown; the print-range form raises these events and this
            ' form's gFrmプリント範囲_* methods respond to them.
            AddHandler .Frmプリント範囲_ShownGo, AddressOf gFrmプリント範囲_ShownGo
            AddHandler .Frmプリント範囲_Disp_New_Go, AddressOf gFrmプリント範囲_Disp_New_Go
            AddHandler .Frmプリント範囲_Out, AddressOf gFrmプリント範囲_Out
            AddHandler .Frmプリント範囲_TxtIn, AddressOf gFrmプリント範囲_TxtIn
            AddHandler .Frmプリント範囲_Lost, AddressOf gFrmプリント範囲_Lost
            AddHandler .Frmプリント範囲_Got, AddressOf gFrmプリント範囲_Got
            AddHandler .Frmプリント範囲_Txtchg, AddressOf gFrmプリント範囲_TxtChg
            AddHandler .Frmプリント範囲_Rbn1Chg, AddressOf gFrmプリント範囲_Rbn1Chg
            AddHandler .Frmプリント範囲_Rbn2Chg, AddressOf gFrmプリント範囲_Rbn2Chg
            AddHandler .Frmプリント範囲_Rbn3Chg, AddressOf gFrmプリント範囲_Rbn3Chg
            AddHandler .Frmプリント範囲_Chk1Chg, AddressOf gFrmプリント範囲_Chk1Chg
            AddHandler .Frmプリント範囲_Chk2chg, AddressOf gFrmプリント範囲_Chk2Chg
            AddHandler .Frmプリント範囲_Chk3chg, AddressOf gFrmプリント範囲_Chk3Chg
            .mstr画面定義_File = mstr画面定義_File
            ' Each ReDim is followed by an assignment of this form's array, so the print-range
            ' form ends up referring to the same array objects and not to the resized copies.
            ReDim .gudtCommandData(gudtCommandData.Length)
            .gudtCommandData = gudtCommandData
            ReDim .gudtチェックボックス項目Data(gudtチェックボックス項目Data.Length)
            .gudtチェックボックス項目Data = gudtチェックボックス項目Data
            ReDim .gudtラジオボックス項目Data(gudtラジオボックス項目Data.Length)
            .gudtラジオボックス項目Data = gudtラジオボックス項目Data
            ReDim .gudt項目Data(gudt項目Data.Length)
            .gudt項目Data = gudt項目Data
            ' The header title for the print-range form comes from the first item record's Memo1
            ' text, trimmed.
            gHeaderTitle = Trim(gudt項目Data(0).mstrMemo1)

            .Text = " "

            With .CntHP
                .mcntHP_Init()
                .mcntHP_NAME(0) = gHeaderTitle
                .mcntHP_NAME(1) = gstrPGMID
                .mcntHP_NAME(2) = gstrVER
                .mcntHP_NAME(3) = "店舗番号:"
                ' The "####0" format prints the store number with no leading zeros, so a store
                ' value of 7 shows as "7".
                .mcntHP_NAME(4) = Format(gintIni店舗, "####0")
                .mcntHP_NAME(5) = "端末番号:"
                .mcntHP_NAME(6) = Format(gintIni端末, "####0")
                .mcntHP_NAME(7) = "担当者:"
                .mcntHP_NAME(8) = Format(glngIni担当者, "####0")
                ' The printer name is shown in header slot 11 only when the definition gives a
                ' non-blank printer, so a blank entry leaves the header's default in place.
                If Len(Trim(mXml画面定義.Xmlプリンター)) > 0 Then
                    .mcntHP_NAME(11) = mXml画面定義.Xmlプリンター
                End If
                .mcntHP_Disp()
            End With

            With .CntFP
                .mcntFP_Init()

                .mcntFPintF_FUNC(0) = True
                .mcntFPintF_FUNC(1) = True
                .mcntFPstrL_NAME(1) = "F1"
                .mcntFPstrB_NAME(1) = "終了"
                .mcntFPcolBColor(1) = Color.LightCoral
                .mcntFPcolFColor(1) = Color.Black

                .mcntFPintF_FUNC(3) = True
                .mcntFPstrL_NAME(3) = "F3"
                .mcntFPstrB_NAME(3) = "中止"
                .mcntFPcolBColor(3) = Color.LightPink
                .mcntFPcolFColor(3) = Color.Red


                ' F5–F8 (display, print, PDF, CSV) are given labels and colours but are disabled
                ' on the print-range form.
                .mcntFPintF_FUNC(5) = False
                .mcntFPstrL_NAME(5) = "F5"
                .mcntFPstrB_NAME(5) = "表示"
                .mcntFPcolBColor(5) = gcolB表示
                .mcntFPcolFColor(5) = gcolF表示

                .mcntFPintF_FUNC(6) = False
                .mcntFPstrL_NAME(6) = "F6"
                .mcntFPstrB_NAME(6) = "即印字"
                .mcntFPcolBColor(6) = gcolB即印字
                .mcntFPcolFColor(6) = gcolF即印字

                .mcntFPintF_FUNC(7) = False
                .mcntFPstrL_NAME(7) = "F7"
                .mcntFPstrB_NAME(7) = "ＰＤＦ"
                .mcntFPcolBColor(7) = gcolBＰＤＦ
                .mcntFPcolFColor(7) = gcolFＰＤＦ

                .mcntFPintF_FUNC(8) = False
                .mcntFPstrL_NAME(8) = "F8"
                .mcntFPstrB_NAME(8) = "ＣＳＶ"
                .mcntFPcolBColor(8) = gcolBＣＳＶ
                .mcntFPcolFColor(8) = gcolFＣＳＶ

                .mcntFPintF_FUNC(12) = True
                .mcntFPstrL_NAME(12) = "F12"
                .mcntFPstrB_NAME(12) = "詳細設定"
                .mcntFPcolBColor(12) = Color.WhiteSmoke
                .mcntFPcolFColor(12) = Color.DarkGreen

                .mcntFPintF_FUNC(13) = True
                .mcntFPstrL_NAME(13) = "F1 "
                .mcntFPstrB_NAME(13) = "担当者"
                .mcntFPcolBColor(13) = Color.LightGray
                .mcntFPcolFColor(13) = Color.Black

                .mcntFPintF_FUNC(C_F設定) = True
                .mcntFPstrL_NAME(C_F設定) = "F5 "
                .mcntFPstrB_NAME(C_F設定) = "設定"
                .mcntFPcolBColor(C_F設定) = Color.LightGray
                .mcntFPcolFColor(C_F設定) = Color.Black
            End With

            Dim I1 As Integer
            ' Copies the footer's enable flags into the print-range form's Fkey array so that its
            ' subFkey_Function can later push them back.
            For I1 = 1 To 24
                .Fkey(I1) = .CntFP.mcntFPintF_FUNC(I1)
            Next
            .CntFP.cntsubFP_Disp(1)

            .mblnChk_Cancel = False
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")
            .CntHP.mcntHP_Disp()

            ' These keys are forced on after the copy, so they stay enabled whatever the footer
            ' setup above chose; subFkey_Function then redraws the footer from Fkey.
            .Fkey(C_F終了) = True
            .Fkey(C_F中止) = True
            .Fkey(C_F実行) = True
            .Fkey(C_F担当) = True
            .Fkey(C_F設定) = True
            .subFkey_Function()

            ' Must run before ShowDialog so that the 日付 item's initial value is ready when the
            ' print-range form builds its fields.
            Call sub初期設定()

            ' From here on, the header and function keys belong to this form; they are
            ' re-initialised so nothing from the designer carries over.
            Call CntHP.mcntHP_Init()
            Call CntFP.mcntFP_Init()

            ' This form's header uses Memo2 of the first item record, while the print-range form
            ' above uses Memo1.
            CntHP.mcntHP_NAME(0) = gudt項目Data(0).mstrMemo2.TrimEnd()
            Me.Text = " "
            CntHP.mcntHP_NAME(1) = gstrPGMID
            CntHP.mcntHP_NAME(2) = gstrVER
            Call CntHP.mcntHP_Disp()

            CntFP.mcntFPintF_FUNC(0) = True
            ' On this form F1 means "back" and F3 means "reset"; CntFP_cntFkey_Down maps them to
            ' showing the print-range form and reloading store and department.
            CntFP.mcntFPintF_FUNC(1) = True   'F1 戻る
            CntFP.mcntFPstrL_NAME(1) = "F1"
            CntFP.mcntFPstrB_NAME(1) = "戻る"
            CntFP.mcntFPcolBColor(1) = Color.LightCoral
            CntFP.mcntFPcolFColor(1) = Color.Black

            CntFP.mcntFPintF_FUNC(3) = True   'F3
            CntFP.mcntFPstrL_NAME(3) = "F3"
            CntFP.mcntFPstrB_NAME(3) = "初期"
            CntFP.mcntFPcolBColor(3) = Color.LightPink
            CntFP.mcntFPcolFColor(3) = Color.Red

            CntFP.mcntFPintF_FUNC(6) = True
            CntFP.mcntFPstrL_NAME(6) = "F6"
            CntFP.mcntFPstrB_NAME(6) = "部門基本"
            CntFP.mcntFPcolBColor(6) = Color.White
            CntFP.mcntFPcolFColor(6) = Color.Black

            CntFP.mcntFPintF_FUNC(7) = True
            CntFP.mcntFPstrL_NAME(7) = "F7"
            CntFP.mcntFPstrB_NAME(7) = "全棚卸"
            CntFP.mcntFPcolBColor(7) = Color.LightGreen
            CntFP.mcntFPcolFColor(7) = Color.Green

            CntFP.mcntFPintF_FUNC(8) = True
            CntFP.mcntFPstrL_NAME(8) = "F8"
            CntFP.mcntFPstrB_NAME(8) = "全帳簿"
            CntFP.mcntFPcolBColor(8) = Color.LightBlue
            CntFP.mcntFPcolFColor(8) = Color.Blue

            CntFP.mcntFPintF_FUNC(9) = True
            CntFP.mcntFPstrL_NAME(9) = "F9"
            CntFP.mcntFPstrB_NAME(9) = "全０"
            CntFP.mcntFPcolBColor(9) = Color.Yellow
            CntFP.mcntFPcolFColor(9) = Color.Black

            CntFP.mcntFPintF_FUNC(10) = True
            CntFP.mcntFPstrL_NAME(10) = "F10"
            CntFP.mcntFPstrB_NAME(10) = "全対象外"
            CntFP.mcntFPcolBColor(10) = Color.LightPink
            CntFP.mcntFPcolFColor(10) = Color.Red


            CntFP.mcntFPintF_FUNC(12) = True   'F12
            CntFP.mcntFPstrL_NAME(12) = "F12"
            CntFP.mcntFPstrB_NAME(12) = "棚卸実行"
            CntFP.mcntFPcolBColor(12) = Color.WhiteSmoke
            CntFP.mcntFPcolFColor(12) = Color.DarkGreen


            ' Mirrors the footer flags into this form's Fkey so that later calls to
            ' subFkey_Function redraw the same state.
            For I1 = 1 To 24
                Fkey(I1) = CntFP.mcntFPintF_FUNC(I1)
            Next

            Call CntFP.cntsubFP_Disp(1)

            ' The department item's display name has "*" and ":" removed, so a name such as "部門*:"
            ' becomes "部門" and the caption reads "棚卸更新対象部門設定".
            NnsTextBox2.Text = "棚卸更新対象" & Replace(Replace(gudt項目Data(C_部門).mstrName, "*", ""), ":", "") & "設定"

            ' Grid column headers are built from the same cleaned name: "部門*" for the code column
            ' and "部門名称*" for the name column.
            BUMONCD.HeaderText = Replace(Replace(gudt項目Data(C_部門).mstrName, "*", ""), ":", "") & "*"
            BUMONNM.HeaderText = Replace(Replace(gudt項目Data(C_部門).mstrName, "*", ""), ":", "") & "名称*"

            '全てのコントロールが表示終了した後に表示。
            Me.Visible = False
            ' ShowDialog blocks here until the print-range form closes, so this form stays hidden
            ' while the user works with the range screen.
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Pushes Fkey slots 1–24 into the footer control and redraws it; slot 0 is not touched, so it
    ''' keeps whatever the footer already has.
    ''' </summary>
    Public Sub subFkey_Function()
        Dim Intidx As Integer

        '★Fkeyの表示
        For Intidx = 1 To 24
            CntFP.mcntFPintF_FUNC(Intidx) = Fkey(Intidx)
        Next
        CntFP.cntsubFP_Disp(1)
    End Sub

    ''' <summary>
    ''' Chooses the print-range form's radio option from the first command argument, but only when
    ''' radio item 2 is marked in use (mintFlag = 1).
    ''' </summary>
    Private Sub subCommand_処理()

        With gFrmプリント範囲
            With .gudtラジオボックス項目Data(2)
                If .mintFlag = 1 Then
                    ' An empty, non-numeric or zero argument selects option 6, so the period-style
                    ' radio group falls back to its last option and is never left with nothing
                    ' chosen.
                    If gudtCommandData(1).mstrConnand = vbNullString Then
                        .mblnchkNm6_Chk = True
                    ElseIf IsNumeric(gudtCommandData(1).mstrConnand) = False Then
                        .mblnchkNm6_Chk = True
                    ElseIf CInt(gudtCommandData(1).mstrConnand) = 0 Then
                        .mblnchkNm6_Chk = True

                    Else
                        ' Arguments 1 to 6 select the matching option; any other number selects
                        ' option 6, so "3" picks option 3 and "9" picks option 6.
                        Select Case CInt(gudtCommandData(1).mstrConnand)
                            Case 1
                                .mblnchkNm1_Chk = True
                            Case 2
                                .mblnchkNm2_Chk = True
                            Case 3
                                .mblnchkNm3_Chk = True
                            Case 4
                                .mblnchkNm4_Chk = True
                            Case 5
                                .mblnchkNm5_Chk = True
                            Case 6
                                .mblnchkNm6_Chk = True
                            Case Else
                                .mblnchkNm6_Chk = True
                        End Select
                    End If
                End If
            End With
        End With

    End Sub

    ''' <summary>
    ''' Computes the default date for the 日付 item from the start date held in gintSTART_Date.
    ''' </summary>
    Private Sub sub初期設定()
        ' The yyyyMMdd integer is formatted with slashes so CDate can parse it; a value that is
        ' not a valid 8-digit date would make CDate throw here.
        Dim L_startDate As Date = CDate(Format(gintSTART_Date, "0000/00/00"))
        ' Steps back one month; when the day does not exist in the earlier month, AddMonths uses
        ' that month's last day, so the 31st goes to the 30th or to the end of February.
        Dim L_endDate As Date = L_startDate.AddMonths(-1)
        ' Turned back into a yyyyMMdd integer, the form the date manager's start and end fields
        ' hold.
        Dim L_Date As Integer = CInt(Format(L_endDate, "yyyyMMdd"))

        With gobj日付管理
            .mint週開始 = gintIni週開始曜日 '日月火の順
            .mint期首 = gint期首
            .mint締日 = gint締日

            ' Start and end are both set to the same day; the two range functions then work out
            ' the week and month ranges around it, using the week start, period start and closing
            ' day set above.
            .mintStartDate = L_Date
            .mintEndDate = L_Date
            .Fnc日付範囲取得()
            .Fnc年月範囲取得()
            ' The end date of the computed month range becomes the 日付 item's initial From value.
            gudt項目Data(C_日付).mlngInitFrom = .mintEnd月日付
        End With
    End Sub

#End Region


#Region "FrmH0711HT_KeyDown"

    ''' <summary>
    ''' Only F1 to F24 are passed on, so other keys do nothing here.
    ''' </summary>
    Private Sub mFrmH0711HT_KeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode >= System.Windows.Forms.Keys.F1 And e.KeyCode <= System.Windows.Forms.Keys.F24 Then
            ' The F keys have consecutive key codes, so subtracting Keys.F1 and adding 1 gives the
            ' key number; F5 gives 5, which matches the slot numbers in Fkey and CntFP.
            Me.CntFP.cntFkey_Down_Chk(e.KeyCode - System.Windows.Forms.Keys.F1 + 1)
        End If
    End Sub
#End Region

#Region "Fkey押下"
    ''' <summary>
    ''' Dispatches a function-key number from CntFP; numbers that match none of the constants are
    ''' ignored.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        Select Case e
            Case C_F終了
                ' "Back" shows the print-range form again and hides this one, without closing
                ' either form.
                gFrmプリント範囲.Visible = True
                Me.Visible = False
            Case C_F中止
                ' "Reset" reloads the store setting before the department setting.
                sub店舗設定()
                sub部門設定()
            Case C_F実行
                Call sub更新実行処理()
            Case C_F部門基本
                sub部門設定()
            Case C_F全棚卸
                Sub全棚卸_Set()
            Case C_F全帳簿
                Sub全帳簿_Set()
            Case C_F全０
                Sub全０_Set()
            Case C_F全対象外
                Sub全対象外_Set()
        End Select

        ' e is passed ByVal, so setting it to zero changes only the local copy and not the
        ' caller's value.
        e = 0

    End Sub
#End Region

#Region "Frmプリント範囲 終了"

    ''' <summary>
    ''' Finds and loads the screen definition, then fills the item data from it; on any read error
    ''' the form closes.
    ''' </summary>
    Private Sub subXml_画面定義_Read()
        '************************************************************
        'システムタイプとパスを取得してXmlファイルを読み込む
        '************************************************************
        With gobjCommDB
            ' For system type 1 the system directory is tried first and the application path is
            ' the fallback; other system types use only the application path.
            If .gintSYS_TYPE = 1 Then
                mstrXml画面定義_File = .mstrSYSTEM_DIR + mstr画面定義_File
                If System.IO.File.Exists(mstrXml画面定義_File) = False Then
                    mstrXml画面定義_File = gstrAPL_PATH + mstr画面定義_File
                End If
            Else
                mstrXml画面定義_File = gstrAPL_PATH + mstr画面定義_File
            End If
        End With

        If System.IO.File.Exists(mstrXml画面定義_File) = True Then
            'XMLファイル読込
            Dim XML_Filestream As New System.IO.StreamReader(mstrXml画面定義_File, Shift_JIS)

            Try

                ' The stream is closed before subXml_to_項目Data runs, so the file is not held open
                ' while the item data is filled.
                mXml画面定義 = CType(serializer.Deserialize(XML_Filestream), XmlData)
                XML_Filestream.Close()

                subXml_to_項目Data()

            Catch ex As System.Exception
                With gobjCommDB
                    ' The user sees message 90/90 only if FncGET_MSG can supply it; the stream is
                    ' closed and the form closes either way.
                    If .FncGET_MSG(90, 90) = True Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With

                XML_Filestream.Close()
                ' Closing here disposes the form, and the existing IsDisposed check in the Shown
                ' handler relies on that.
                Me.Close()
            End Try
        Else

            ' With no file, the defaults are built and written to the chosen path, then loaded
            ' into the item data in the same way as a read file.
            subXML_NoFile()

            subXml_to_項目Data()

        End If

    End Sub

    ''' <summary>
    ''' Fills every definition field with a built-in default and saves the result as the definition
    ''' file.
    ''' </summary>
    Private Sub subXML_NoFile()
        'ファイルがないとき
        '画面に必要なテキストをすべて記述する
        With mXml画面定義
            ' This first record lists the column names in order, and every item record below puts
            ' its values in the same positions.
            .Xml名称 = "Dummy, Name           ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,"
            .Xmlタイトル = "Dummy,            ,0001,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,棚卸更新処理                                          ,棚 卸 更 新 実 行 処 理                  ,"

            ' Following the column list, the store item has Name "店舗コード*:", Flag 0001, Key 001,
            ' PosX 0220, PosY 0124, an InitTo of 99999 and a NnsMaxByte of 5.
            .Xml店舗 = "Dummy ,店舗コード*:   ,0001,001,0220,0124,0001,0001,0003,00001,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　０－９９９９９                   ,                  ,"
            .Xml年月 = "NotUse,基準年月*:     ,0000,002,0220,0176,0000,0001,0900,00000,0002,年月                  ,000000001,0000000000000,0000000999999,0000000008,00000000,年月を設定してください。                                   ,                  ,"
            ' Only the store and date items are given Flag 0001 and the first field "Use" or
            ' "Dummy"; the other item records start with "NotUse" and have Flag 0000.
            .Xml日付 = "Use   ,在庫更新日*:   ,0001,003,0220,0202,0002,0001,0900,00000,0002,日付                  ,000000000,0000000000000,0000099999999,0000000008,00000000,在庫更新の日付を設定してください。                         ,                  ,"


            .Xml大分類 = "NotUse,大分類*:     ,0000,004,0220,0234,0000,0001,0007,00000,0000,大分類                ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"
            .Xml分類 = "NotUse,分類*:         ,0000,005,0220,0286,0000,0001,0006,00000,0000,分類                  ,000000001,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"
            .Xml部門 = "NotUse,部門*:         ,0000,006,0220,0336,0000,0001,0005,00001,0000,部門                  ,000000001,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                     ,                  ,"
            .Xml仕入先 = "NotUse,仕入先*:     ,0000,007,0220,0386,0000,0001,0008,00001,0000,仕入先                ,000000001,0000000000000,0000000999999,0000000006,00000001,仕入先を設定してください。　０－９９９９９９               ,                  ,"
            .Xmlメーカー = "NotUse,メーカー*: ,0000,008,0220,0442,0000,0001,0009,00001,0000,メーカー              ,000000001,0000000000000,0000999999999,0000000009,00000001,メーカーを設定してください。　０－９９９９９９９９９       ,                  ,"
            .Xml商品 = "NotUse,商品*:         ,0000,009,0220,0498,0000,0001,0101,00001,0000,商品　　              ,000000001,0000000000000,0999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９           ,                  ,"
            .Xml得意先 = "NotUse,得意先*:     ,0000,010,0220,0554,0000,0001,0022,00001,0000,得意先　              ,000000001,0000000000000,0999999999999,0000000013,00000001,得意先を設定してください。　０－９９９９９９９９９         ,                  ,"

            .Xml担当者 = "NotUse,担当者*:   　,0000,011,0220,0234,0000,0001,0014,00001,0000,担当者　　            ,000000001,0000000000000,0000000099999,0000000005,00000001,担当者を設定してください。　０－９９９９９９９９９         ,                  ,"
            .Xmlクラス = "NotUse,クラス*:   　,0000,012,0220,0498,0000,0001,0023,00001,0000,クラス　　            ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"
            .Xml委託 = "NotUse,委託   :     　,0000,013,0220,0554,0000,0001,0999,00001,0000,委託　　　            ,000000001,0000000000000,0000000000009,0000000001,00000001,委託を設定してください。　０－９  　　               　　　,                  ,"

            .Xmlレポート = "NotUse,レポート : ,0000,014,0220,0582,0000,0001,0999,00001,0000,レポート　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レポート番号を設定してください。　０－９９９９  　　       ,                  ,"
            .Xmlレジ = "NotUse,レジ番号 :     ,0000,015,0220,0480,0000,0001,0999,00001,0000,レジ番号　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９  　　      　　 ,                  ,"

            ' Check-box and radio records use a different layout from item records: a caption, a
            ' group position and size, then for each option a flag, X, Y and label.
            .Xmlチェック1 = "NotUse,0,プリント店舗,220,410,590,062,1,152,024,個別店舗,1,388,024,店舗合計,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,"
            .Xmlチェック2 = "NotUse,0,プリント店舗,222,400,590,062,1,152,024,個別店舗,1,388,024,店舗合計,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,"

            .Xmlラジオ1 = "　NotUse,0,プリント明細,220,480,590,062,1,152,024,部門別  ,1,388,024,分類別  ,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,"
            ' The period radio group has six options; options 1 to 6 here are the same ones that
            ' subCommand_処理 selects by number.
            .Xmlラジオ2 = "　NotUse,0,期間指定    ,220,114,220,300,1,060,040,日 次   ,1,060,080,週      ,1,060,120,月　次  ,1,060,160,４半期  ,1,060,200,年　次  ,1,060,240,期間指定,"

            .Xml帳票ヘッダーA = "NotUse,日売上,週売上,月売上,9999/99/99,9999/99/99-9999/99/99,9999/99/99-9999/99/99,部門,部門名称,売上点数,売上金額,構成比,前年比,売上点数,売上金額,構成比,前年比,売上点数,売上金額,構成比,前年比,,,,,,,,,,,,"
            .Xml帳票ヘッダーB = "NotUse,    ,        ,         ,        ,        ,      ,      ,        ,        ,      ,      ,        ,        ,      ,      ,,,,,,,,,,,,,,,,,"
            .Xml帳票ヘッダーC = "NotUse,部門,部門名称,売上点数,売上金額,構成比,前年比,売上点数,売上金額,構成比,前年比,売上点数,売上金額,構成比,前年比,,,,,,,,,,,,,,,,,,"
            .Xml帳票ヘッダーD = "NotUse,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"

            ' An empty printer name leaves the print-range header's printer slot unset when the
            ' Shown handler runs.
            .Xmlプリンター = ""
        End With

        'Xmlファイル生成
        Dim XML_Filestream As New System.IO.StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        ' The file is overwritten (append is False) with the Shift_JIS encoding, so the next start
        ' reads these defaults back.
        serializer.Serialize(XML_Filestream, mXml画面定義)
        XML_Filestream.Close()

    End Sub

#End Region

    ''' <summary>
    ''' The base constructor runs first, then InitializeComponent creates the designer controls,
    ''' including CntHP, CntFP and the grid columns.
    ''' </summary>
    Public Sub New()

        MyBase.New()
        InitializeComponent()

    End Sub
End Class
