'==============================================================================
' スタンドイン : 共通ライブラリ cls共通 (日付管理)
' mintEndDate を含む会計月の締め日 (mint締日、0 または月の日数を超えるときは月末) を
' mintEnd月日付 (yyyyMMdd) に返す。
'==============================================================================
Namespace cls共通

    Public Class mCls日付管理

        Public mint週開始 As Integer
        Public mint期首 As Integer
        Public mint締日 As Integer
        Public mintStartDate As Integer
        Public mintEndDate As Integer
        Public mintEnd月日付 As Integer

        Public Function Fnc日付範囲取得() As Boolean
            Return Fnc年月範囲取得()
        End Function

        Public Function Fnc年月範囲取得() As Boolean
            Dim dteEnd As Date
            If Not Date.TryParseExact(CStr(mintEndDate), "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, dteEnd) Then
                Return False
            End If
            Dim dte締日 As Date = fnc締日(dteEnd.Year, dteEnd.Month)
            If dteEnd > dte締日 Then
                dte締日 = fnc締日(dteEnd.AddMonths(1).Year, dteEnd.AddMonths(1).Month)
            End If
            mintEnd月日付 = CInt(Format(dte締日, "yyyyMMdd"))
            Return True
        End Function

        Private Function fnc締日(ByVal intYear As Integer, ByVal intMonth As Integer) As Date
            Dim intDays As Integer = Date.DaysInMonth(intYear, intMonth)
            If mint締日 <= 0 OrElse mint締日 > intDays Then
                Return New Date(intYear, intMonth, intDays)
            End If
            Return New Date(intYear, intMonth, mint締日)
        End Function

    End Class

End Namespace
