Imports System.Data.OracleClient
Imports System.IO

''' <summary>
''' The common services every program of the back office uses: the settings file, the database
''' connection and date, the message table and the log file.
''' </summary>
Namespace Global.clsCommDB

    ''' <summary>The common settings, one text field each, as kept in INI\共通初期設定.xml.</summary>
    Public Structure XmlData初期設定
        Dim Xml会社 As String
        Dim Xml店舗 As String
        Dim Xml名称 As String
        Dim Xml端末 As String
        Dim Xml端末名称 As String
        Dim Xml担当者 As String
        Dim Xml複数起動 As String
        Dim Xmlオラクル As String
        Dim XmlCSV_READ_PATH As String
        Dim XmlCSV_READ_PATHLast As String
        Dim XmlCSV_READ_Last As String
        Dim XmlCSV_WRITE_PATH As String
        Dim XmlCSV_WRITE_PATHLast As String
        Dim XmlCSV_WRITE_Last As String
        Dim XmlEXCEL_PATH As String
        Dim XmlPDF_PATH As String
        Dim XmlLOG_PATH As String
        Dim XmlLOG As String
        Dim Xml端末Level As String
        Dim Xml担当Level As String
        Dim XmlメンテMode As String
        Dim Xml実行チェック As String
        Dim XmlSuperPassWord As String
        Dim XmlPrintNo As String
        Dim Xml検索 As String
        Dim Xml処理店舗 As String
        Dim Xmlプリンター As String
        Dim Xml週開始曜日 As String
        Dim Xml下代表示 As String
        Dim XmlTotalPage As String
    End Structure

    Public Class mclsCommDB
        Private Const mstr初期設定_File As String = "\INI\共通初期設定.xml"

        Public Xml初期設定 As XmlData初期設定
        Public mstrPATH As String
        Public mcnnMate As OracleConnection
        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        Public gintSYS_TYPE As Integer
        Public mstrSYSTEM_DIR As String
        Public mstrMsg_1 As String

        Private ReadOnly serializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlData初期設定))

        ''' <summary>Reads the settings file; False when it is missing or unreadable.</summary>
        Public Function pfc共通開始(ByVal objForm As Object) As Boolean
            Try
                Using objStreamReader As New StreamReader(mstrPATH & mstr初期設定_File)
                    Xml初期設定 = CType(serializer.Deserialize(objStreamReader), XmlData初期設定)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Writes the settings back to the file they were read from.</summary>
        Public Sub psb共通終了()
            Using objStreamWriter As New StreamWriter(mstrPATH & mstr初期設定_File, False)
                serializer.Serialize(objStreamWriter, Xml初期設定)
            End Using
        End Sub

        ''' <summary>Opens the connection named by Xmlオラクル; False when that fails.</summary>
        Public Function pfcDBOpen() As Boolean
            Try
                mcnnMate = New OracleConnection(Xml初期設定.Xmlオラクル)
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>The database's date (yyyyMMdd) and time (HHmmss).</summary>
        Public Sub pfcGetSysdate()
            Dim dtb As DataTable = pfcSelect(mcnnMate, "SELECT TO_CHAR(CURRENT_TIMESTAMP, 'YYYYMMDD') , TO_CHAR(CURRENT_TIMESTAMP, 'HH24MISS') FROM DUAL")
            mintSYSDATE = CInt(dtb.Rows(0)(0))
            mintSYSDATE_Time = CInt(dtb.Rows(0)(1))
        End Sub

        ''' <summary>Looks up message main/sub into mstrMsg_1; False when there is none.</summary>
        Public Function FncGET_MSG(ByVal intMain As Integer, ByVal intSub As Integer) As Boolean
            Dim dtb As DataTable = pfcSelect(mcnnMate, "SELECT MSG1 FROM MSGTB WHERE MAIN = :MAIN AND SUB = :SUB", "MAIN", intMain, "SUB", intSub)
            If dtb.Rows.Count = 0 Then Return False
            mstrMsg_1 = CStr(dtb.Rows(0)(0))
            Return True
        End Function

        ''' <summary>The rows of a query whose :NAME markers take the name, value pairs given.</summary>
        Public Shared Function pfcSelect(ByVal cnnMate As OracleConnection, ByVal strSQL As String, ByVal ParamArray nameValues() As Object) As DataTable
            Dim cmdMate As New OracleCommand
            cmdMate.CommandText = strSQL
            cmdMate.Connection = cnnMate
            For i As Integer = 0 To nameValues.Length - 1 Step 2
                cmdMate.Parameters.AddWithValue(CStr(nameValues(i)), nameValues(i + 1))
            Next
            Dim drdMate As OracleDataReader = cmdMate.ExecuteReader()
            Dim dtb As New DataTable
            dtb.Load(drdMate)
            drdMate.Close()
            Return dtb
        End Function

        ''' <summary>Appends a time-stamped line to the log file in the settings' log folder.</summary>
        Public Sub psbログ出力(ByVal strText As String)
            Dim strDir As String = mstrPATH & "\" & Xml初期設定.XmlLOG_PATH
            Directory.CreateDirectory(strDir)
            File.AppendAllText(strDir & "\" & Xml初期設定.XmlLOG, Format(Now, "yyyy/MM/dd HH:mm:ss") & "," & strText & vbCrLf)
        End Sub

        ''' <summary>Logs a failed statement, with the exception when one is given.</summary>
        Public Sub psbログ出力ERR(ByVal strPGMID As String, ByVal strSQL As String, ByVal ex As Exception)
            psbログ出力(strPGMID & ",ERR," & strSQL)
            If ex IsNot Nothing Then psbログ出力(strPGMID & ",ERR," & ex.Message)
        End Sub
    End Class

End Namespace
