Imports System.Data.OracleClient

''' <summary>The name and switch table SNAME (company, main and sub number, name, value).</summary>
Namespace Global.clsSNAME

    Public Structure udtSNAME
        Dim mintKAISYA As Integer
        Dim mintMAIN As Integer
        Dim mlngSUB As Long
        Dim mdecVALUE1 As Decimal
    End Structure

    Public Class mclsSNAME
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mudtSNAME(0) As udtSNAME

        ''' <summary>Reads VALUE1 of the row with that company, main and sub; False when there is none.</summary>
        Public Function fncその他名_get() As Boolean
            Dim dtb As DataTable = clsCommDB.mclsCommDB.pfcSelect(mcnnMate,
                "SELECT VALUE1 FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN AND SUB = :SUB",
                "KAISYA", mudtSNAME(0).mintKAISYA, "MAIN", mudtSNAME(0).mintMAIN, "SUB", mudtSNAME(0).mlngSUB)
            If dtb.Rows.Count = 0 Then Return False
            mudtSNAME(0).mdecVALUE1 = CDec(dtb.Rows(0)(0))
            Return True
        End Function
    End Class

End Namespace
