'==============================================================================
' スタンドイン : 共通コントロール cntFkeyPanel (画面下部のファンクションキーパネル)
' 24 のキー枠 (1-12 = F1-F12、13-24 = Shift+F1-F12 の2段目)、メッセージ行、進捗バー。
' cntsubFP_Disp(1) キー, (5) メッセージ, (6) 進捗バー (mcntFPintPbar(0) 最大, (1) 値) を表示する。
' cntFkey_Down_Chk は表示中 (mcntFPintF_FUNC = True) のキーだけ cntFkey_Down を起こす。
'==============================================================================
Namespace cntFkeyPanel

    Public Class cntFkeyPanel
        Inherits UserControl

        Public Event cntFkey_Down(ByVal e As Integer)

        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String = ""
        Public mcntFPintPbar(1) As Integer

        Private ReadOnly mlblKey(24) As Label
        Private ReadOnly mlblMsg As New Label With {.ForeColor = Color.Black, .BackColor = Color.White}
        Private ReadOnly mpgbBar As New ProgressBar

        Public Sub New()
            BackColor = Color.Gainsboro
            For intI As Integer = 1 To 24
                Dim intKey As Integer = intI
                mlblKey(intI) = New Label With {.BorderStyle = BorderStyle.FixedSingle, .TextAlign = ContentAlignment.MiddleCenter}
                AddHandler mlblKey(intI).Click, Sub() cntFkey_Down_Chk(intKey)
                Controls.Add(mlblKey(intI))
            Next
            Controls.Add(mlblMsg)
            Controls.Add(mpgbBar)
            mcntFP_Init()
        End Sub

        Public Sub mcntFP_Init()
            For intI As Integer = 0 To 24
                mcntFPintF_FUNC(intI) = False
                mcntFPstrL_NAME(intI) = ""
                mcntFPstrB_NAME(intI) = ""
                mcntFPcolBColor(intI) = Color.WhiteSmoke
                mcntFPcolFColor(intI) = Color.Black
            Next
            mcntFPstrMsg = ""
            mcntFPintPbar(0) = 0
            mcntFPintPbar(1) = 0
            cntsubFP_Disp(1)
            cntsubFP_Disp(5)
            cntsubFP_Disp(6)
        End Sub

        Public Sub cntsubFP_Disp(ByVal intType As Integer)
            Select Case intType
                Case 1
                    For intI As Integer = 1 To 24
                        With mlblKey(intI)
                            If mcntFPintF_FUNC(intI) Then
                                .Text = mcntFPstrL_NAME(intI) & vbCrLf & mcntFPstrB_NAME(intI)
                                .BackColor = mcntFPcolBColor(intI)
                                .ForeColor = mcntFPcolFColor(intI)
                            Else
                                .Text = ""
                                .BackColor = Color.Silver
                            End If
                        End With
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    mpgbBar.Maximum = Math.Max(mcntFPintPbar(0), 1)
                    mpgbBar.Value = Math.Min(Math.Max(mcntFPintPbar(1), 0), mpgbBar.Maximum)
            End Select
            Update()
        End Sub

        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            If intKey >= 1 AndAlso intKey <= 24 AndAlso mcntFPintF_FUNC(intKey) Then
                RaiseEvent cntFkey_Down(intKey)
            End If
        End Sub

        ''' <summary>子の位置は OnLayout で自分の大きさから決めるので、親の自動スケールを子に重ねない。</summary>
        Protected Overrides ReadOnly Property ScaleChildren As Boolean
            Get
                Return False
            End Get
        End Property

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If mlblKey(24) Is Nothing Then Exit Sub
            ' 親の自動スケールで下端がフォームからはみ出すときは、見える高さに収める
            Dim intHeight As Integer = If(Parent Is Nothing, Height, Math.Min(Height, Parent.ClientSize.Height - Top))
            Dim intW As Integer = Width \ 12
            Dim intH As Integer = (intHeight - 24) \ 2
            For intI As Integer = 1 To 24
                mlblKey(intI).SetBounds(((intI - 1) Mod 12) * intW, ((intI - 1) \ 12) * intH, intW - 2, intH - 2)
            Next
            mlblMsg.SetBounds(0, intHeight - 22, Width * 3 \ 4, 20)
            mpgbBar.SetBounds(Width * 3 \ 4 + 4, intHeight - 22, Width \ 4 - 8, 20)
        End Sub

    End Class

End Namespace
