'==============================================================================
' スタンドイン : 共通コントロール cntHaedPanel (画面上部のヘッダーパネル)
' mcntHP_NAME(0) 表題, (1) プログラムID, (2) バージョン, (3)-(8) 店舗・端末・担当者の見出しと値,
' (11) プリンター。mcntHP_Disp で表示する。
'==============================================================================
Namespace cntHaedPanel

    Public Class cntHeadPanel
        Inherits UserControl

        Public mcntHP_NAME(11) As String
        Private ReadOnly mlblName(11) As Label

        Public Sub New()
            BackColor = Color.Navy
            For intI As Integer = 0 To mlblName.Length - 1
                mlblName(intI) = New Label With {.ForeColor = Color.White, .AutoSize = True, .Font = New Font(Font.FontFamily, 11)}
                Controls.Add(mlblName(intI))
            Next
            mlblName(0).Font = New Font(Font.FontFamily, 18, FontStyle.Bold)
            mcntHP_Init()
        End Sub

        Public Sub mcntHP_Init()
            For intI As Integer = 0 To mcntHP_NAME.Length - 1
                mcntHP_NAME(intI) = ""
            Next
            mcntHP_Disp()
        End Sub

        Public Sub mcntHP_Disp()
            For intI As Integer = 0 To mlblName.Length - 1
                mlblName(intI).Text = mcntHP_NAME(intI)
            Next
            PerformLayout()
        End Sub

        ''' <summary>子の位置は OnLayout で自分の大きさから決めるので、親の自動スケールを子に重ねない。</summary>
        Protected Overrides ReadOnly Property ScaleChildren As Boolean
            Get
                Return False
            End Get
        End Property

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If mlblName(11) Is Nothing Then Exit Sub
            ' 表題は中央、プログラムIDとバージョンは左上、店舗・端末・担当者は下段、プリンターは右下
            mlblName(0).Location = New Point((Width - mlblName(0).Width) \ 2, 8)
            mlblName(1).Location = New Point(8, 8)
            mlblName(2).Location = New Point(8, 28)
            Dim intX As Integer = 8
            For intI As Integer = 3 To 10
                mlblName(intI).Location = New Point(intX, Height - 28)
                intX += mlblName(intI).Width + If(intI Mod 2 = 0, 24, 2)
            Next
            mlblName(11).Location = New Point(Width - mlblName(11).Width - 8, Height - 28)
        End Sub

    End Class

End Namespace
