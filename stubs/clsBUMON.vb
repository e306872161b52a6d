'==============================================================================
' スタンドイン : 共通ライブラリ clsBUMON (部門マスタ BUMON)
'==============================================================================
Imports Oracle.DataAccess.Client

Namespace clsBUMON

    Public Class mclsBUMON

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKaisya As Integer

        ''' <summary>会社の部門を BUMONCD, BUMONNM, BUMONZKUBN (棚卸区分) で dtbBumon に入れる。</summary>
        Public Function Fnc部門棚卸更新用(ByVal dtbBumon As DataTable) As Boolean
            Dim rdr As OracleDataReader = fnc部門読込("BUMONNM, ZKUBN")
            While rdr.Read()
                Dim drw As DataRow = dtbBumon.NewRow()
                drw("BUMONCD") = rdr("BUMONCD")
                drw("BUMONNM") = rdr("BUMONNM")
                drw("BUMONZKUBN") = CStr(rdr("ZKUBN"))
                dtbBumon.Rows.Add(drw)
            End While
            rdr.Close()
            Return dtbBumon.Rows.Count > 0
        End Function

        ''' <summary>会社の部門の部門区分２を BUMON, BKUBN2 の列で dtbBKUBN2 に入れる。</summary>
        Public Function Fnc部門区分２_Get(ByVal dtbBKUBN2 As DataTable) As Boolean
            If Not dtbBKUBN2.Columns.Contains("BUMON") Then dtbBKUBN2.Columns.Add("BUMON", GetType(Integer))
            If Not dtbBKUBN2.Columns.Contains("BKUBN2") Then dtbBKUBN2.Columns.Add("BKUBN2", GetType(Integer))
            Dim rdr As OracleDataReader = fnc部門読込("BKUBN2")
            While rdr.Read()
                dtbBKUBN2.Rows.Add(rdr("BUMONCD"), rdr("BKUBN2"))
            End While
            rdr.Close()
            Return True
        End Function

        Private Function fnc部門読込(ByVal strColumns As String) As OracleDataReader
            Dim cmd As New OracleCommand("SELECT BUMONCD, " & strColumns & " FROM BUMON WHERE KAISYA = :KAISYA ORDER BY BUMONCD", mcnnMate)
            cmd.Parameters.Add(":KAISYA", mintKaisya)
            Return cmd.ExecuteReader()
        End Function

    End Class

End Namespace
