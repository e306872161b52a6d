'==============================================================================
' スタンドイン : 共通ライブラリ clsTANAKAN (棚卸管理 TANAKAN : 端末ごとの対象店舗・部門と区分)
'==============================================================================
Imports Oracle.DataAccess.Client

Namespace clsTANAKAN

    Public Class mclsTANAKAN

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mtrnOracle As OracleTransaction
        Public mintKAISYA As Integer
        Public mintTENPO As Integer
        Public mintTNMTNO As Integer
        Public mintTTENPO As Integer
        Public mintTBUMON As Integer
        Public mintTYOU As Integer
        Public mintTANA As Integer

        ''' <summary>この端末 (会社・店舗・端末) の棚卸管理を消す。</summary>
        Public Function FncTANAKAN_Delete() As Boolean
            Return fnc更新(fnc命令("DELETE FROM TANAKAN WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND TNMTNO = :TNMTNO")) >= 0
        End Function

        Public Function fncTANAKAN_Insert() As Boolean
            Dim cmd As OracleCommand = fnc命令("INSERT INTO TANAKAN (KAISYA, TENPO, TNMTNO, TTENPO, TBUMON, TYOU, TANA)" &
                                              " VALUES (:KAISYA, :TENPO, :TNMTNO, :TTENPO, :TBUMON, :TYOU, :TANA)")
            cmd.Parameters.Add(":TTENPO", mintTTENPO)
            cmd.Parameters.Add(":TBUMON", mintTBUMON)
            cmd.Parameters.Add(":TYOU", mintTYOU)
            cmd.Parameters.Add(":TANA", mintTANA)
            Return fnc更新(cmd) = 1
        End Function

        Private Function fnc命令(ByVal strSQL As String) As OracleCommand
            Dim cmd As OracleCommand = fnc更新命令(strSQL, mcnnMate, mtrnOracle)
            cmd.Parameters.Add(":KAISYA", mintKAISYA)
            cmd.Parameters.Add(":TENPO", mintTENPO)
            cmd.Parameters.Add(":TNMTNO", mintTNMTNO)
            Return cmd
        End Function

    End Class

End Namespace
