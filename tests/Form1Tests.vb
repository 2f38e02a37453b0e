Imports System.Data.SQLite

''' <summary>The start form's jobs: licence check, local stores and the Windows-user login.</summary>
Public Class Form1Tests
    ''' <summary>
    ''' Folder named after the Windows user, where the local stores are expected to be created.
    ''' </summary>
    Private ReadOnly carpetaUsuario As String = Path.Combine(Carpeta, Usuario)

    Public Sub New()
        Prepara()
    End Sub

    Private Shared Function Tablas(archivo As String) As String()
        ' Lists the user tables by name, leaving out SQLite's own sqlite_ tables, and sorts them
        ' so the arrays compare directly.
        Using cn As New SQLiteConnection("Data Source=" & archivo & ";"), da As New SQLiteDataAdapter("select name from sqlite_master where type = 'table' and name not like 'sqlite%' order by name", cn)
            Dim t As New Data.DataTable
            da.Fill(t)
            Return t.Rows.Cast(Of Data.DataRow).Select(Function(r) CStr(r(0))).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub La_licencia_rechazada_detiene_el_arranque()
        ' Privado calls through reflection, so the SOAP fault that the servicios program returns
        ' for every licence request arrives wrapped, as the InnerException.
        Dim ex As Exception = Record.Exception(Function() Privado(New Form1, "licencia"))
        Assert.IsAssignableFrom(Of Web.Services.Protocols.SoapException)(ex.InnerException)
        Dim f As New Form1
        ' Show is expected to fail the licence check and leave the form disposed, with no user
        ' folder and no main window.
        Record.Exception(Sub() f.Show())
        Assert.True(f.IsDisposed)
        Assert.False(Directory.Exists(carpetaUsuario))
        Assert.Empty(Application.OpenForms.OfType(Of principal))
    End Sub

    <Fact>
    Public Sub Crea_los_almacenes_locales_del_usuario()
        Privado(New Form1, "creasqlite")
        Assert.Equal({"tmp_operaciones", "tmp_prendas"}, Tablas(Path.Combine(carpetaUsuario, "settings.sqlite3")))
        Assert.Equal({"tmp_dinero"}, Tablas(Path.Combine(carpetaUsuario, "caja.s3db")))
    End Sub

    <Fact>
    Public Sub Un_almacen_que_existe_se_conserva()
        Directory.CreateDirectory(carpetaUsuario)
        Dim settings As String = Path.Combine(carpetaUsuario, "settings.sqlite3")
        Using cn As New SQLiteConnection("Data Source=" & settings & ";"), cm As New SQLiteCommand("create table propia (x)", cn)
            cn.Open()
            cm.ExecuteNonQuery()
        End Using
        Privado(New Form1, "creasqlite")
        ' An existing settings file keeps its own table and gains none, while the missing
        ' caja.s3db is still created.
        Assert.Equal({"propia"}, Tablas(settings))
        Assert.Equal({"tmp_dinero"}, Tablas(Path.Combine(carpetaUsuario, "caja.s3db")))
    End Sub

    <Fact>
    Public Sub Entra_con_el_usuario_de_Windows_y_abre_la_ventana_principal()
        ' A different stored user shows that the login overwrites it with the Windows user, who
        ' then appears in the title beside the branch.
        SaveSetting("Prendario", "keys", "user", "OTRO")
        Dim f As New Form1
        Privado(f, "usuario")
        Using p As principal = Application.OpenForms.OfType(Of principal).Single()
            Assert.Equal(Usuario, GetSetting("prendario", "keys", "user"))
            Assert.Equal(Usuario & " | SUC01", p.Text)
            Assert.True(f.IsDisposed)
        End Using
    End Sub
End Class
