'==============================================================================
' スタンドイン : 共通ライブラリ clsSYSTM (システムマスタ SYSTM)
'==============================================================================
Imports Oracle.DataAccess.Client

Namespace clsSYSTM

    Public Class mclsSYSTM

        Public Structure SYSTM
            Public mintKAISYA As Integer
            Public mintHAJIME As Integer
            Public mintSIME As Integer
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mudtSYSTM(0) As SYSTM

        Public Sub subシステム_Clear_All()
            mudtSYSTM(0) = New SYSTM
        End Sub

        ''' <summary>mudtSYSTM(0).mintKAISYA の期首と締日を読む。</summary>
        Public Function fncシステム_get() As Boolean
            Dim cmd As New OracleCommand("SELECT HAJIME, SIME FROM SYSTM WHERE KAISYA = :KAISYA", mcnnMate)
            cmd.Parameters.Add(":KAISYA", mudtSYSTM(0).mintKAISYA)
            Dim rdr As OracleDataReader = cmd.ExecuteReader()
            Dim blnFound As Boolean = rdr.Read()
            If blnFound Then
                mudtSYSTM(0).mintHAJIME = CInt(rdr("HAJIME"))
                mudtSYSTM(0).mintSIME = CInt(rdr("SIME"))
            End If
            rdr.Close()
            Return blnFound
        End Function

    End Class

End Namespace
