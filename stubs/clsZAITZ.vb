'==============================================================================
' スタンドイン : 共通ライブラリ clsZAITZ (在庫管理 ZAITZ と棚卸履歴 TANA_RIREKI)
' 書き込みは渡されたトランザクション (mtrnOracle) の接続で行う。
'==============================================================================
Imports Oracle.DataAccess.Client

Namespace clsZAITZ

    ''' <summary>在庫管理の1件 (TA 棚卸在庫、TY 帳簿在庫)。</summary>
    Public Class Zaitz
        Public mintZKAISYA As Integer
        Public mintZSDATE As Integer
        Public mintZTENPO As Integer
        Public mintZBUMON As Integer
        Public mlngZJAN As Long
        Public mintZMKUBN As Integer
        Public mdecZTAKosu As Decimal
        Public mdecZTADkei As Decimal
        Public mdecZTADkeis As Decimal
        Public mdecZTAUkei As Decimal
        Public mdecZTAUkeis As Decimal
        Public mdecZTYKosu As Decimal
        Public mdecZTYDkei As Decimal
        Public mdecZTYDkeis As Decimal
        Public mdecZTYUkei As Decimal
        Public mdecZTYUkeis As Decimal
    End Class

    Public Class mclsZAITZ
        Inherits Zaitz

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mtrnOracle As OracleTransaction

        Public mstrHINBAN As String
        Public mintCOLONO As Integer
        Public mintSIZENO As Integer
        Public mintKISETU As Integer
        Public mstrCOLOR As String
        Public mstrSSIZE As String

        Public mintTKAISYA As Integer
        Public mintTCD As Integer
        Public mintTTAN_DATE As Integer
        Public mintTTNMTNO As Integer
        Public mstrTPGMID As String

        Public Sub sub在庫ＴＲ_clear()
            mintZKAISYA = 0 : mintZSDATE = 0 : mintZTENPO = 0 : mintZBUMON = 0 : mlngZJAN = 0 : mintZMKUBN = 0
            mdecZTAKosu = 0 : mdecZTADkei = 0 : mdecZTADkeis = 0 : mdecZTAUkei = 0 : mdecZTAUkeis = 0
            mdecZTYKosu = 0 : mdecZTYDkei = 0 : mdecZTYDkeis = 0 : mdecZTYUkei = 0 : mdecZTYUkeis = 0
            mstrHINBAN = "" : mintCOLONO = 0 : mintSIZENO = 0 : mintKISETU = 0 : mstrCOLOR = "" : mstrSSIZE = ""
        End Sub

        Public Sub sub棚卸履歴_clear()
            mintTKAISYA = 0 : mintTCD = 0 : mintTTAN_DATE = 0 : mintTTNMTNO = 0 : mstrTPGMID = ""
        End Sub

        ''' <summary>会社・店舗・日付・部門 (mintZ*) の在庫管理を消す。</summary>
        Public Function Fnc在庫ＴＲ_Data_ClearB() As Boolean
            Dim cmd As OracleCommand = fnc更新命令("DELETE FROM ZAITZ WHERE ZKAISYA = :KAISYA AND ZTENPO = :TENPO AND ZSDATE = :SDATE AND ZBUMON = :BUMON", mcnnMate, mtrnOracle)
            cmd.Parameters.Add(":KAISYA", mintZKAISYA)
            cmd.Parameters.Add(":TENPO", mintZTENPO)
            cmd.Parameters.Add(":SDATE", mintZSDATE)
            cmd.Parameters.Add(":BUMON", mintZBUMON)
            Return fnc更新(cmd) >= 0
        End Function

        ''' <summary>会社・店舗・棚卸日 (mintT*) の棚卸履歴を消す。</summary>
        Public Function Fnc棚卸履歴_Data_Clear() As Boolean
            Return fnc更新(fnc履歴命令("DELETE FROM TANA_RIREKI WHERE TKAISYA = :KAISYA AND TCD = :CD AND TTAN_DATE = :TANDATE")) >= 0
        End Function

        Public Function Fnc棚卸履歴_Data_Set() As Boolean
            Dim cmd As OracleCommand = fnc履歴命令("INSERT INTO TANA_RIREKI (TKAISYA, TCD, TTAN_DATE, TTNMTNO, TPGMID)" &
                                                " VALUES (:KAISYA, :CD, :TANDATE, :TNMTNO, :PGMID)")
            cmd.Parameters.Add(":TNMTNO", mintTTNMTNO)
            cmd.Parameters.Add(":PGMID", mstrTPGMID)
            Return fnc更新(cmd) = 1
        End Function

        ''' <summary>在庫管理の各件を端末とプログラムIDを付けて書く。</summary>
        Public Function Fnc在庫ＴＲ_Data_SetFromSyohn(ByVal lstZaitz As List(Of Zaitz), ByVal intTNMTNO As Integer, ByVal strPGMID As String) As Boolean
            For Each udtZaitz As Zaitz In lstZaitz
                Dim cmd As OracleCommand = fnc更新命令("INSERT INTO ZAITZ (ZKAISYA, ZSDATE, ZTENPO, ZBUMON, ZJAN, ZMKUBN," &
                    " ZTAKOSU, ZTADKEI, ZTADKEIS, ZTAUKEI, ZTAUKEIS, ZTYKOSU, ZTYDKEI, ZTYDKEIS, ZTYUKEI, ZTYUKEIS, TNMTNO, PGMID)" &
                    " VALUES (:KAISYA, :SDATE, :TENPO, :BUMON, :JAN, :MKUBN, :TAKOSU, :TADKEI, :TADKEIS, :TAUKEI, :TAUKEIS," &
                    " :TYKOSU, :TYDKEI, :TYDKEIS, :TYUKEI, :TYUKEIS, :TNMTNO, :PGMID)", mcnnMate, mtrnOracle)
                With udtZaitz
                    cmd.Parameters.Add(":KAISYA", .mintZKAISYA)
                    cmd.Parameters.Add(":SDATE", .mintZSDATE)
                    cmd.Parameters.Add(":TENPO", .mintZTENPO)
                    cmd.Parameters.Add(":BUMON", .mintZBUMON)
                    cmd.Parameters.Add(":JAN", .mlngZJAN)
                    cmd.Parameters.Add(":MKUBN", .mintZMKUBN)
                    cmd.Parameters.Add(":TAKOSU", .mdecZTAKosu)
                    cmd.Parameters.Add(":TADKEI", .mdecZTADkei)
                    cmd.Parameters.Add(":TADKEIS", .mdecZTADkeis)
                    cmd.Parameters.Add(":TAUKEI", .mdecZTAUkei)
                    cmd.Parameters.Add(":TAUKEIS", .mdecZTAUkeis)
                    cmd.Parameters.Add(":TYKOSU", .mdecZTYKosu)
                    cmd.Parameters.Add(":TYDKEI", .mdecZTYDkei)
                    cmd.Parameters.Add(":TYDKEIS", .mdecZTYDkeis)
                    cmd.Parameters.Add(":TYUKEI", .mdecZTYUkei)
                    cmd.Parameters.Add(":TYUKEIS", .mdecZTYUkeis)
                End With
                cmd.Parameters.Add(":TNMTNO", intTNMTNO)
                cmd.Parameters.Add(":PGMID", strPGMID)
                If fnc更新(cmd) <> 1 Then Return False
            Next
            Return True
        End Function

        Private Function fnc履歴命令(ByVal strSQL As String) As OracleCommand
            Dim cmd As OracleCommand = fnc更新命令(strSQL, mcnnMate, mtrnOracle)
            cmd.Parameters.Add(":KAISYA", mintTKAISYA)
            cmd.Parameters.Add(":CD", mintTCD)
            cmd.Parameters.Add(":TANDATE", mintTTAN_DATE)
            Return cmd
        End Function

    End Class

End Namespace
