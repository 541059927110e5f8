' Stand-in for the company's caxtLib data library and its SQL Server "CorporeRM" database: the
' calls the program makes, over a SQLite file (Mono.Data.Sqlite) built from CorporeRM.sql, whose
' connection string is the setting named after the database ("RM") in the program's App.config.

Public Class clConn

    Private Function conectar(banco As String) As SqliteConnection
        ' Read from the program's .config file itself, which System.Web's configuration can't hide.
        Dim config = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        Dim conn As New SqliteConnection(config.ConnectionStrings.ConnectionStrings(banco).ConnectionString)
        conn.Open()
        Return conn
    End Function

    ''' <summary>Parking invoices of company 3 not yet exported to the city hall.</summary>
    Public Function consultarTMOVNFEstacionamento() As DataTable
        Using conn = conectar("RM"), cmd = conn.CreateCommand()
            cmd.CommandText = "SELECT T.* FROM TMOV T JOIN TMOVCOMPL C ON C.CODCOLIGADA = T.CODCOLIGADA AND C.IDMOV = T.IDMOV " &
                              "WHERE T.CODCOLIGADA = @coligada AND C.EXP = @exp ORDER BY T.IDMOV"
            cmd.Parameters.AddWithValue("@coligada", 3)
            cmd.Parameters.AddWithValue("@exp", 0)
            Dim dt As New DataTable
            Call New SqliteDataAdapter(cmd).Fill(dt)
            Return dt
        End Using
    End Function

    ''' <summary>
    ''' Runs the caller's T-SQL as written, less the linked-server, database and schema names
    ''' before the table: "[srv].[CorporeRM].[dbo].[TMOVCOMPL]" becomes "[TMOVCOMPL]".
    ''' </summary>
    Public Sub execSqlUpdate(sql As String, banco As String)
        Using conn = conectar(banco), cmd = conn.CreateCommand()
            cmd.CommandText = Regex.Replace(sql, "(\[[^\]]*\]\.)+", "")
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class

Public Class clGeral

    Public Property dateTime As Date

    ''' <summary>The date as a quoted SQL literal, with the time when comHora is True.</summary>
    Public Function fData(comHora As Boolean) As String
        Return "'" & dateTime.ToString(If(comHora, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd"), CultureInfo.InvariantCulture) & "'"
    End Function

End Class
