' Builds connection strings for two PostgreSQL databases and two per-user SQLite files, and
' records a cash charge through the first database. Both PostgreSQL strings take their host from
' the saved "server" setting.
Imports System.Data.SQLite
Imports System
Imports Npgsql


Module conexion 

    ''' <summary>
    ''' The "server" setting falls back to an empty host if it was never saved; driver_remoto
    ''' differs only in using the "traspasos" database.
    ''' </summary>
    Function driver() As String
        Dim cb As New NpgsqlConnectionStringBuilder
        With cb
            .Database = "dorronor"
            .Host = GetSetting("Prendario", "Keys", "server", "")
            .Password = "DB_PASSWORD_PLACEHOLDER"
            .UserName = "postgres"
            ' Npgsql reads Timeout as seconds to wait while connecting.
            .Timeout = 1000
        End With
        Return cb.ConnectionString
    End Function

    Function driver_remoto() As String
        Dim cb As New NpgsqlConnectionStringBuilder
        With cb
            .Database = "traspasos"
            .Host = GetSetting("Prendario", "Keys", "server", "")
            .Password = "DB_PASSWORD_PLACEHOLDER"
            .UserName = "postgres"
            .Timeout = 1000
        End With
        Return cb.ConnectionString
    End Function

    Function lite() As String
        Dim ruta As String
        ruta = GetSetting("Prendario", "keys", "lite", "")
        ' For setting "C:\data" and user jdoe this gives C:\data\JDOE\settings.sqlite3; lite_caja
        ' does the same from the "home" setting.
        ruta = My.Computer.FileSystem.CombinePath(ruta, Environment.UserName.ToUpper)
        ruta = My.Computer.FileSystem.CombinePath(ruta, "settings.sqlite3")

        Return "Data Source=" & ruta & ";"
    End Function

    Function lite_caja() As String
        Dim ruta As String
        ruta = GetSetting("Prendario", "keys", "home", "")
        ruta = My.Computer.FileSystem.CombinePath(ruta, Environment.UserName.ToUpper)
        ruta = My.Computer.FileSystem.CombinePath(ruta, "caja.s3db")

        Return "Data Source=" & ruta & ";"
    End Function
    ''' <summary>
    ''' Inserts a CARGO row on account '111' dated by the database server's clock, with the
    ''' uppercased Windows user as reference.
    ''' </summary>
    Sub dotaBoveda(ByVal importe As Double, ByVal concepto As String)
        Using cn As New NpgsqlConnection(driver())
            Using cm As New NpgsqlCommand("insert into cuentas (cuenta,fecha,hora,tipo,doc,importe,referencia) values('111',current_date,current_time,'CARGO',0,@importe,@user)", cn)
                cm.Parameters.AddWithValue("@importe", importe)
                cm.Parameters.AddWithValue("@user", Environment.UserName.ToUpper)
                cn.Open()
                cm.ExecuteNonQuery()
                cn.Close()
            End Using
        End Using

    End Sub
End Module
