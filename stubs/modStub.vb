'==============================================================================
' スタンドイン共通 : 更新系の命令と実行。失敗は例外ではなく -1 で返す (呼び出し側は False として扱う)。
'==============================================================================
Imports Oracle.DataAccess.Client

Friend Module modStub

    Friend Function fnc更新命令(ByVal strSQL As String, ByVal cnn As OracleConnection, ByVal trn As OracleTransaction) As OracleCommand
        Dim cmd As New OracleCommand(strSQL, cnn)
        cmd.Transaction = trn
        Return cmd
    End Function

    Friend Function fnc更新(ByVal cmd As OracleCommand) As Integer
        Try
            Return cmd.ExecuteNonQuery()
        Catch ex As Exception
            Return -1
        End Try
    End Function

End Module
