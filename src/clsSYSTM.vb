Imports System.Data.OracleClient

''' <summary>The company's system row: business year start, closing day, address, name, phone.</summary>
Namespace Global.clsSYSTM

    ''' <summary>
    ''' One SYSTM row. The caller sets mintKAISYA as the key before calling fncシステム_get, which fills
    ''' in the other fields.
    ''' </summary>
    Public Structure udtSYSTM
        Dim mintKAISYA As Integer
        Dim mintHAJIME As Integer
        Dim mintSIME As Integer
        Dim mstrADDR1 As String
        Dim mstrADDR2 As String
        Dim mstrNM As String
        Dim mstrTEL As String
    End Structure

    Public Class mclsSYSTM
        Public mcnnMate As OracleConnection
        Public mudtSYSTM(0) As udtSYSTM

        ''' <summary>
        ''' This replaces the whole record, so mintKAISYA is reset to 0 as well. Set the company
        ''' after clearing, not before. Text fields start as empty strings, not Nothing.
        ''' </summary>
        Public Sub subシステム_Clear_All()
            mudtSYSTM(0) = New udtSYSTM With {.mstrADDR1 = "", .mstrADDR2 = "", .mstrNM = "", .mstrTEL = ""}
        End Sub

        ''' <summary>Reads the SYSTM row of mintKAISYA; False when there is none.</summary>
        Public Function fncシステム_get() As Boolean
            Dim dtb As DataTable = clsCommDB.mclsCommDB.pfcSelect(mcnnMate,
                "SELECT HAJIME, SIME, ADDR1, ADDR2, NM, TEL FROM SYSTM WHERE KAISYA = :KAISYA", "KAISYA", mudtSYSTM(0).mintKAISYA)
            ' When there is no row, the record keeps its earlier values. When there are several
            ' rows, only the first is read.
            If dtb.Rows.Count = 0 Then Return False
            With dtb.Rows(0)
                ' A NULL number column makes CInt throw. A NULL text column becomes an empty
                ' string through ToString.
                mudtSYSTM(0).mintHAJIME = CInt(.Item(0))
                mudtSYSTM(0).mintSIME = CInt(.Item(1))
                mudtSYSTM(0).mstrADDR1 = .Item(2).ToString
                mudtSYSTM(0).mstrADDR2 = .Item(3).ToString
                mudtSYSTM(0).mstrNM = .Item(4).ToString
                mudtSYSTM(0).mstrTEL = .Item(5).ToString
            End With
            Return True
        End Function
    End Class

End Namespace
