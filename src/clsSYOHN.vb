Imports System.Data.OracleClient

''' <summary>The product master, the product price master and the staff master: the members this program uses.</summary>
Namespace Global.clsSYOHN
    Public Class mclsSYOHN
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintSyohnTenpoLock As Integer
        Public mtrnOracle As OracleTransaction
    End Class
End Namespace

Namespace Global.clsSYOHNPR
    Public Class mclsSYOHNPR
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class
End Namespace

Namespace Global.clsTANTO
    Public Class mclsTANTO
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class
End Namespace
