'==============================================================================
' スタンドイン : 共通ライブラリ clsTENPO (店舗マスタ TENPO)
'==============================================================================
Imports Oracle.DataAccess.Client

Namespace clsTENPO

    Public Class mclsTENPO

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mtrnOracle As OracleTransaction
        Public mintKAISYA As Integer
        Public mintCD As Integer

        ''' <summary>会社の From-To の店舗を、前回と予定の棚卸日 (なければ "0") とともに dtbTenpo に入れる。</summary>
        Public Function Fnc店舗棚卸更新用(ByVal dtbTenpo As DataTable, ByVal intFrom As Integer, ByVal intTo As Integer,
                                         ByVal intTanaDate As Integer) As Boolean
            Dim cmd As New OracleCommand("SELECT TENPOCD, TENPONM, TANA_DATE, TANA_DATE_NEXT FROM TENPO" &
                                         " WHERE KAISYA = :KAISYA AND TENPOCD BETWEEN :FROM AND :TO ORDER BY TENPOCD", mcnnMate)
            cmd.Parameters.Add(":KAISYA", mintKAISYA)
            cmd.Parameters.Add(":FROM", intFrom)
            cmd.Parameters.Add(":TO", intTo)
            Dim rdr As OracleDataReader = cmd.ExecuteReader()
            While rdr.Read()
                Dim drw As DataRow = dtbTenpo.NewRow()
                drw("TENPOCD") = rdr("TENPOCD")
                drw("TENPONM") = rdr("TENPONM")
                drw("TENPODATE") = CStr(rdr("TANA_DATE"))
                drw("TENPODATENEXT") = CStr(rdr("TANA_DATE_NEXT"))
                dtbTenpo.Rows.Add(drw)
            End While
            rdr.Close()
            Return dtbTenpo.Rows.Count > 0
        End Function

        ''' <summary>mintCD の店舗に棚卸日を入れ、intFlag 1 なら前回の棚卸日 (intZaiDate) を残す。</summary>
        Public Function Fnc棚卸更新終了設定(ByVal intFlag As Integer, ByVal intTanaDate As Integer, ByVal intZaiDate As Integer) As Boolean
            Dim cmd As OracleCommand = fnc更新命令("UPDATE TENPO SET TANA_DATE = :TANA" & If(intFlag = 1, ", ZAI_DATE = :ZAI", "") &
                                               " WHERE KAISYA = :KAISYA AND TENPOCD = :CD", mcnnMate, mtrnOracle)
            cmd.Parameters.Add(":TANA", intTanaDate)
            cmd.Parameters.Add(":ZAI", intZaiDate)
            cmd.Parameters.Add(":KAISYA", mintKAISYA)
            cmd.Parameters.Add(":CD", mintCD)
            Return fnc更新(cmd) = 1
        End Function

    End Class

End Namespace
