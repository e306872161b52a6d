'==============================================================================
' スタンドイン : 共通ライブラリ clsSNAME (その他名称マスタ SNAME)
'==============================================================================
Imports Oracle.DataAccess.Client

Namespace clsSNAME

    Public Class mclsSNAME

        Public Structure SNAME
            Public mintKAISYA As Integer
            Public mintMAIN As Integer
            Public mlngSUB As Long
            Public mdecVALUE1 As Decimal
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mudtSNAME(0) As SNAME

        ''' <summary>mudtSNAME(0) の会社・主・副コードで読み、見つかれば mdecVALUE1 を入れて True。</summary>
        Public Function fncその他名_get() As Boolean
            Dim cmd As New OracleCommand("SELECT VALUE1 FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN AND SUB = :SUB", mcnnMate)
            cmd.Parameters.Add(":KAISYA", mudtSNAME(0).mintKAISYA)
            cmd.Parameters.Add(":MAIN", mudtSNAME(0).mintMAIN)
            cmd.Parameters.Add(":SUB", mudtSNAME(0).mlngSUB)
            Dim objValue As Object = cmd.ExecuteScalar()
            If objValue Is Nothing Then Return False
            mudtSNAME(0).mdecVALUE1 = CDec(objValue)
            Return True
        End Function

    End Class

End Namespace
