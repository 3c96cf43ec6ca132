Imports System.Data.OracleClient
Imports System.Text.RegularExpressions

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's folder and database as each test starts them: the shipped settings, no screen
''' definition file, no log, and empty application tables.
''' </summary>
Public Module TestEnv
    ''' <summary>
    ''' Settings, screen definition and log paths all sit below the folder the test assembly was
    ''' loaded from, taken from its CodeBase URI as a local path.
    ''' </summary>
    Public ReadOnly AppDir As String = Path.GetDirectoryName(New Uri(GetType(TestEnv).Assembly.CodeBase).LocalPath)
    Public ReadOnly SettingsFile As String = Path.Combine(AppDir, "INI", "共通初期設定.xml")
    Public ReadOnly DefinitionFile As String = Path.Combine(AppDir, "INI", "MT1296_明細再設定.xml")
    Public ReadOnly LogFile As String = Path.Combine(AppDir, "LOG", "MT1296.log")
    ''' <summary>
    ''' Read once when the module starts, so Reset can restore the settings file and Connect always
    ''' uses the shipped connection string, whatever SetSetting has written.
    ''' </summary>
    Private ReadOnly mShippedSettings As String = File.ReadAllText(Path.Combine(AppDir, "shipped", "共通初期設定.xml"))
    Private ReadOnly mTables() As String = {"SYOHN", "BUMON", "SIIRE", "SNAME", "SYSTM", "HACFL", "HACYU", "SITZM", "BUNPAI",
                                           "TAGTR", "IDOTZ", "URTZM", "TNATZ", "ZAITZ", "TRTZM"}

    ''' <summary>
    ''' File.Delete raises no error when the file is already gone, so Reset works on a fresh folder;
    ''' each table is then emptied over its own connection.
    ''' </summary>
    Public Sub Reset()
        File.WriteAllText(SettingsFile, mShippedSettings)
        File.Delete(DefinitionFile)
        File.Delete(LogFile)
        For Each table As String In mTables
            Exec("DELETE FROM " & table)
        Next
    End Sub

    ''' <summary>Sets one value of the settings file.</summary>
    Public Sub SetSetting(ByVal name As String, ByVal value As String)
        ' Matches either a text-only element or its empty self-closing form; if the element is
        ' absent, the file is rewritten unchanged.
        File.WriteAllText(SettingsFile, Regex.Replace(File.ReadAllText(SettingsFile), "<" & name & ">[^<]*</" & name & ">|<" & name & " />",
                                                      "<" & name & ">" & value & "</" & name & ">"))
    End Sub

    Public Function Setting(ByVal name As String) As String
        ' Returns an empty string when the element is missing or written in the self-closing form.
        Return Regex.Match(File.ReadAllText(SettingsFile), "<" & name & ">([^<]*)</" & name & ">").Groups(1).Value
    End Function

    Private Function Connect() As OracleConnection
        ' Takes the text after the opening tag up to the next "<".
        Dim cnn As New OracleConnection(Regex.Match(mShippedSettings, "<Xmlオラクル>([^<]*)<").Groups(1).Value)
        cnn.Open()
        Return cnn
    End Function

    Public Sub Exec(ByVal sql As String)
        Dim cnn As OracleConnection = Connect()
        Try
            Dim cmd As New OracleCommand With {.Connection = cnn, .CommandText = sql}
            cmd.ExecuteNonQuery()
        Finally
            cnn.Close()
        End Try
    End Sub

    Public Function Rows(ByVal sql As String) As DataRowCollection
        Dim cnn As OracleConnection = Connect()
        Try
            ' The Finally closes the connection once pfcSelect returns or throws.
            Return clsCommDB.mclsCommDB.pfcSelect(cnn, sql).Rows
        Finally
            cnn.Close()
        End Try
    End Function
End Module
