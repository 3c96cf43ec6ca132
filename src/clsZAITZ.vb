Imports System.Data.OracleClient

''' <summary>The stock table ZAITZ: the values of one row and the INSERT that writes it.</summary>
Namespace Global.clsZAITZ

    ''' <summary>
    ''' Callers fill the public fields for one row and then call SubInset_Set. The fields keep their
    ''' values between calls, so each one has to be set again for every row.
    ''' </summary>
    Public Class mclsZAITZ
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mtrnOracle As OracleTransaction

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
        Public mintZSTime As Integer
        Public mintTTNMTNO As Integer
        Public mstrTPGMID As String
        Public mstrHINBAN As String
        Public mintCOLONO As Integer
        Public mintSIZENO As Integer
        Public mintKISETU As Integer
        Public mstrCOLOR As String
        Public mstrSSIZE As String

        ''' <summary>
        ''' Puts into strSQL one INSERT INTO ZAITZ of the values above, with DELDATE 0 and the change
        ''' stamps. The caller runs it as text, so the values stand in it as literals.
        ''' </summary>
        Public Sub SubInset_Set(ByRef strSQL As String)
            ' The 28 values line up by position with the 28 columns of the statement below: the 23
            ' row values, then DELDATE 0, KOSDATE and KOSTIME from the local clock, and finally
            ' terminal and program id. A new column needs its value added at the same place. At
            ' 14:05:09 the time becomes 140509.
            Dim values() As Object = {mintZKAISYA, mintZSDATE, mintZTENPO, mintZBUMON, mlngZJAN, mintZMKUBN,
                                      mdecZTAKosu, mdecZTADkei, mdecZTADkeis, mdecZTAUkei, mdecZTAUkeis,
                                      mdecZTYKosu, mdecZTYDkei, mdecZTYDkeis, mdecZTYUkei, mdecZTYUkeis, mintZSTime,
                                      mstrHINBAN, mintCOLONO, mintSIZENO, mintKISETU, mstrCOLOR, mstrSSIZE,
                                      0, CInt(Format(Now, "yyyyMMdd")), CInt(Format(Now, "HHmmss")), mintTTNMTNO, mstrTPGMID}
            Dim literals As New List(Of String)
            For Each value As Object In values
                If TypeOf value Is String Then
                    ' Text is quoted and each single quote is doubled, so O'Neil is written as
                    ' 'O''Neil' and stays one literal.
                    literals.Add("'" & Replace(CStr(value), "'", "''") & "'")
                Else
                    ' Numbers use the invariant culture, so 12.5 is written with a period on every
                    ' machine. A comma separator would split it into two SQL values.
                    literals.Add(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
                End If
            Next
            ' strSQL is replaced, not appended to, so any text the caller left in it is lost.
            strSQL = " INSERT INTO ZAITZ ( KAISYA , S_DATE , TENPO , BUMON , JAN , MKUBN " &
                     " , TAKOSU , TADKEI , TADKEIS , TAUKEI , TAUKEIS " &
                     " , TYKOSU , TYDKEI , TYDKEIS , TYUKEI , TYUKEIS , STIME " &
                     " , HINBAN , COLONO , SIZENO , KISETU , COLOR , SSIZE " &
                     " , DELDATE , KOSDATE , KOSTIME , TNMTNO , PGMID ) " &
                     " VALUES ( " & String.Join(" , ", literals) & " ) "
        End Sub
    End Class

End Namespace
