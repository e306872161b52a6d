'==============================================================================
' スタンドイン : 共通ライブラリ clsTANTO (担当者), clsOTNATZ, clsTNAT, clsSYOHN (商品)
' このプログラムは接続と共通クラスを渡すだけで、ほかのメンバーは呼ばない。
'==============================================================================
Imports Oracle.DataAccess.Client

Namespace clsTANTO
    Public Class mclsTANTO
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class
End Namespace

Namespace clsOTNATZ
    Public Class ClsOTNATZ
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class
End Namespace

Namespace clsTNAT
    Public Class ClsTNAT
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class
End Namespace

Namespace clsSYOHN
    Public Class mclsSYOHN
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class
End Namespace
