'==============================================================================
' スタンドイン共通 : 更新系の実行。失敗は例外ではなく -1 で返す (呼び出し側は False として扱う)。
'==============================================================================
Imports Oracle.DataAccess.Client

Friend Module modStub

    Friend Function fnc更新(ByVal cmd As OracleCommand) As Integer
        Try
            Return cmd.ExecuteNonQuery()
        Catch ex As Exception
            Return -1
        End Try
    End Function

End Module
