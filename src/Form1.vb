Imports Prendario.Universal
Imports Newtonsoft.Json
Imports System.IO
Imports System.Media
Imports System.Security.Cryptography
Imports System.Xml
Imports Npgsql

Public Class Form1

    Private cUser As String
    ''' <summary>
    ''' ExitWindowsEx is imported from user32 and called only by PictureBox2_Click.
    ''' </summary>
    Private Declare Function ExitWindowsEx Lib "user32" (ByVal uFlags As Integer, ByVal dwReserved As Integer) As Integer


    ''' <summary>
    ''' Gets the licence text from a SOAP service. The server host is read from the registry key
    ''' prendario/keys/server, getLicencia is called with an empty string, and the Licencia field is
    ''' then Base64-decoded three times. The caller compares the result with Now, so the final text
    ''' must be convertible to a date.
    ''' </summary>
    Private Function licencia()
        Dim valor As String
        Dim fecha As String
        Dim ls As New wsLic.wsLic2
        Dim dato As String = GetSetting("prendario", "keys", "server")
        ' Only the host comes from the registry; the path and the wsdl query are fixed.
        ls.Url = "http://" & dato & "/ws/wsLicencia.php?wsdl"
        Dim lic As wsLic.RespLicencia = ls.getLicencia("")

        valor = lic.Licencia
        fecha = lic.Fecha

        ' Each round's output must itself be valid Base64 text for the next round; otherwise
        ' Convert.FromBase64String throws a FormatException, which nothing here catches.
        For i As Integer = 1 To 3
            Dim a As Byte() = Convert.FromBase64String(valor)
            ' valor is cleared before being rebuilt, one character per decoded byte, using ChrW so
            ' that each byte value 0 to 255 becomes the character with the same code.
            valor = ""
            For Each item In a
                valor &= ChrW(item)
            Next
        Next


        Return valor
    End Function
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' licencia returns a String, so this comparison is late-bound and converts the text to a
        ' Date under the current culture. When the date is earlier than now, the message is shown
        ' and End stops the process at once, without closing forms.
        If licencia() < Now Then
            MsgBox("Su licencia de uso ha caducado, Comuniquese con el departamento Administrativo para cualquier aclaracion.")
            End
        End If

        ' The per-user SQLite files are created before usuario opens principal and closes this
        ' form.
        creasqlite()
        usuario()
    End Sub

    ''' <summary>
    ''' Builds the folder &lt;home&gt;\&lt;WINDOWS USER IN UPPER CASE&gt; from the registry key
    ''' prendario/keys/home and creates it if needed. It then makes settings.sqlite3 with
    ''' tmp_operaciones and tmp_prendas, and caja.s3db with tmp_dinero. Opening an SQLite connection
    ''' to a missing file creates that file, which is what the CREATE TABLE commands rely on.
    ''' </summary>
    Private Sub creasqlite()

        Dim home As String = GetSetting("prendario", "keys", "home")
        Dim user As String = My.Computer.FileSystem.CombinePath(home, Environment.UserName.ToUpper)

        If Not Directory.Exists(user) Then
            Directory.CreateDirectory(user)
        End If
        Dim db As String = My.Computer.FileSystem.CombinePath(user, "settings.sqlite3")
        Dim cnnStr As String = "Data Source=" & db & ";"

        ' The check is on the file, not on the tables. An existing file is left as it is, so
        ' schema changes made here never reach users who already have the file.
        If Not IO.File.Exists(db) Then
            ' crea base de datos
            Dim cnn As New SQLite.SQLiteConnection(cnnStr)
            Dim cmdsqlite As New SQLite.SQLiteCommand("CREATE TABLE ""tmp_operaciones"" (" _
                                                      & "id integer PRIMARY KEY AUTOINCREMENT," _
                                                      & "contrato text," _
                                                      & "operacion text," _
                                                      & "importe numeric(18,2)," _
                                                      & "usuario text," _
                                                      & "referencia text," _
                                                      & "int numeric(18,2)," _
                                                      & "alm numeric(18,2)," _
                                                      & """int_m"" numeric(18,2)," _
                                                      & """alm_m"" numeric(18,2)," _
                                                      & "penalizacion numeric(18,2)," _
                                                      & "capital numeric(18,2)," _
                                                      & "iva numeric(18,2)," _
                                                      & "redondeo numeric(18,2)" _
                                                      & ")", cnn)
            cnn.Open()
            cmdsqlite.ExecuteNonQuery()
            cnn.Close()
            ' The same command, still bound to cnn, is reused with new text, and the connection is
            ' reopened for the second table.
            cmdsqlite.CommandText = "CREATE TABLE ""tmp_prendas"" (" _
                                        & "id integer PRIMARY KEY AUTOINCREMENT," _
                                        & "IdCat integer," _
                                        & "Familia text," _
                                        & "Descripcion text," _
                                        & "Maximo numeric(18,2)," _
                                        & "Otorgado numeric(18,2), " _
                                        & "Serie text, " _
                                        & "cant integer," _
                                        & "precio numeric(18,2)" _
                                        & ")"
            cnn.Open()
            cmdsqlite.ExecuteNonQuery()
            cnn.Close()
        End If

        Dim dbCaja As String = My.Computer.FileSystem.CombinePath(user, "caja.s3db")
        Dim cnnStrCaja As String = "Data Source=" & dbCaja & ";"
        If Not IO.File.Exists(dbCaja) Then
            Dim cnnCaja As New SQLite.SQLiteConnection(cnnStrCaja)
            Dim cmdCaja As New SQLite.SQLiteCommand("CREATE TABLE ""tmp_dinero"" (" _
                                                    & "id INTEGER NOT NULL PRIMARY KEY AUTOINCREMENT," _
                                                    & "operacion text," _
                                                    & "concepto text," _
                                                    & "capital numeric DEFAULT '''0'''," _
                                                    & "interes numeric DEFAULT '''0'''," _
                                                    & "almacenaje numeric DEFAULT '''0'''," _
                                                    & """int_mor"" numeric DEFAULT '''0'''," _
                                                    & """alm_mor"" numeirc DEFAULT '''0'''," _
                                                    & "penalizacion numeric DEFAULT '''0'''," _
                                                    & "comision numeric DEFAULT '''0'''," _
                                                    & "iva numeric DEFAULT '''0'''," _
                                                    & "usuario text," _
                                                    & "fecha date," _
                                                    & "hora time," _
                                                    & "contrato integer DEFAULT '''0'''," _
                                                    & "prenda text DEFAULT '''0'''," _
                                                    & "referencia text," _
                                                    & "tipo text," _
                                                    & "red numeric DEFAULT 0" _
                                                    & ")", cnnCaja)
            cnnCaja.Open()
            cmdCaja.ExecuteNonQuery()
            cnnCaja.Close()
        End If


    End Sub
    ''' <summary>
    ''' Loads the user buttons from an XML file, but only if the lowercase hex MD5 of the file's
    ''' bytes equals the key in the first row of table acceso in the conexion.lite database. A
    ''' mismatch shows an error and adds no buttons.
    ''' </summary>
    Private Sub carga_usuarios(ByVal file As String)
        Dim xByte As Byte() = IO.File.ReadAllBytes(file)
        Dim xHash As Byte()
        Dim MD5 As New MD5CryptoServiceProvider()
        xHash = MD5.ComputeHash(xByte)

        Dim sBuild As New System.Text.StringBuilder()

        For Each valor In xHash
            sBuild.Append(valor.ToString("x2"))
        Next
        Dim _cnn As New SQLite.SQLiteConnection(conexion.lite)
        Dim _cmd As New SQLite.SQLiteCommand("select key from acceso limit 1", _cnn)
        _cnn.Open()
        Dim key As String = _cmd.ExecuteScalar
        _cnn.Close()
        If key <> sBuild.ToString Then
            MessageBox.Show("ERROR EN LA LECTURA DE USUARIOS", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim xml As New XmlDocument
        xml.Load(file)
        ' Each /USUARIOS/USUARIO element becomes one button. If its NombreSistema or Password
        ' attribute is missing, GetNamedItem returns Nothing and .Value throws.
        Dim node As XmlNodeList = xml.SelectNodes("/USUARIOS/USUARIO")

        For Each usr As XmlNode In node
            Dim boton As New Button
            boton.Text = usr.Attributes.GetNamedItem("NombreSistema").Value

            boton.Width = 100
            boton.Height = 150
            boton.Visible = True
            ' The Tag packs the password hash followed by "|ID" for each ROL child, for example
            ' "hash|2|5". comprueba_pass splits it in that order.
            boton.Tag = usr.Attributes.GetNamedItem("Password").Value
            boton.Image = My.Resources.user
            boton.ImageAlign = ContentAlignment.TopCenter
            boton.TextAlign = ContentAlignment.BottomCenter
            boton.FlatStyle = FlatStyle.Standard
            boton.UseVisualStyleBackColor = True
            Dim rol As XmlNodeList = usr.SelectNodes("ROL")
            For Each rol_xml As XmlNode In rol
                boton.Tag &= "|" & rol_xml.Attributes.GetNamedItem("ID").Value
            Next

            AddHandler boton.Click, AddressOf btn_click
            FlowLayoutPanel1.Controls.Add(boton)
            FlowLayoutPanel1.AutoSize = True
        Next
    End Sub
    Private Sub comprueba_usuario()
        Dim user_file As String = ""
        For Each p As String In My.Computer.FileSystem.GetFiles( _
            "c:\sinc\users", _
            FileIO.SearchOption.SearchAllSubDirectories, "*.xml")
            user_file = p
        Next
        Dim userinfo As New FileInfo(user_file)
        ' Only the exact-case forms ".XML" and ".xml" are stripped, and they are removed wherever
        ' they appear in the name.
        Dim file_nombre As String = userinfo.Name.Replace(".XML", "").Replace(".xml", "")
        Dim xByte As Byte() = IO.File.ReadAllBytes(user_file)
        Dim xHash As Byte()
        Dim MD5 As New MD5CryptoServiceProvider()
        xHash = MD5.ComputeHash(xByte)

        Dim sBuild As New System.Text.StringBuilder()

        For Each valor In xHash
            sBuild.Append(valor.ToString("x2"))
        Next
        Dim shaAlgorithm As New SHA1CryptoServiceProvider()
        ' The SHA1 input is the UTF-8 bytes of the 32-character hex MD5 text, not the raw hash
        ' bytes. The file name must therefore be the resulting 40 hex characters.
        Dim buffer As Byte() = System.Text.Encoding.UTF8.GetBytes(sBuild.ToString)
        Dim bResult As Byte() = shaAlgorithm.ComputeHash(buffer)

        Dim sbd As New System.Text.StringBuilder
        For Each valor In bResult
            sbd.Append(valor.ToString("x2"))
        Next
        If file_nombre = sbd.ToString Then
            carga_usuarios(user_file)
        End If
    End Sub

    ''' <summary>
    ''' sender is typed Object, so .text and .tag resolve at run time to the clicked Button's Text
    ''' and Tag.
    ''' </summary>
    Private Sub btn_click(sender As Object, e As EventArgs)
        cUser = sender.text
        Dim _f As New frm_pass
        _f.ShowDialog()
        ' PASS is read after ShowDialog returns and before the dialog is disposed. It is then
        ' hashed to lowercase hex MD5 so it can be compared with the first Tag segment.
        Dim pass As String = _f.PASS
        _f.Dispose()
        Dim buffer As Byte() = System.Text.Encoding.UTF8.GetBytes(pass)
        Dim MD5 As New MD5CryptoServiceProvider()
        Dim bResult As Byte() = MD5.ComputeHash(buffer)

        Dim sbd As New System.Text.StringBuilder
        For Each valor In bResult
            sbd.Append(valor.ToString("x2"))
        Next
        comprueba_pass(sender.tag, sbd.ToString)
    End Sub

    ''' <summary>
    ''' Element 0 of the split tag is the stored password hash and the rest are role IDs. On a
    ''' match, table sesion is emptied and one row is inserted per role. For example, the tag
    ''' "h|2|5" gives the rows (cUser,2) and (cUser,5), and a user with no ROL gets no rows.
    ''' </summary>
    Private Sub comprueba_pass(ByVal tag As String, ByVal pass As String)
        Dim _vector As String() = Split(tag, "|")

        If _vector(0) = pass Then
            Dim cnn As New SQLite.SQLiteConnection(conexion.lite)
            ' The outer Using disposes the connection after the loop; each statement opens and
            ' closes it on its own.
            Using cnn
                Using cmd As New SQLite.SQLiteCommand("delete from  sesion", cnn)
                    cnn.Open()
                    cmd.ExecuteNonQuery()
                    cnn.Close()
                End Using

                For i As Integer = 1 To _vector.Length - 1
                    Using cmd As New SQLite.SQLiteCommand("insert into sesion (usuario,rol) values(@user,@rol)", cnn)
                        cmd.Parameters.AddWithValue("@user", cUser)
                        cmd.Parameters.AddWithValue("@rol", _vector(i))
                        cnn.Open()
                        cmd.ExecuteNonQuery()
                        cnn.Close()
                    End Using
                Next
            End Using

            ' The chosen user name is stored under Prendario/Keys/user.
            SaveSetting("Prendario", "Keys", "user", cUser)
            Dim _f As New principal
            _f.Show()
            _f.txt_busca_cliente.Focus()

            ' principal is shown before this form is closed and disposed.
            Me.Close()
            Me.Dispose()
        Else
            MessageBox.Show("DATOS INCORRECTOS", "LOGIN", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub



    ''' <summary>
    ''' End terminates the process immediately, without running form closing events.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        End
    End Sub

    ''' <summary>
    ''' Clicking the panel shows or hides Button1, which ends the program.
    ''' </summary>
    Private Sub Panel1_Click(sender As Object, e As EventArgs) Handles Panel1.Click
        If Button1.Visible = False Then
            Button1.Visible = True
        Else
            Button1.Visible = False
        End If
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub


    Public Sub New()

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        If MessageBox.Show("REALMENTE QUIERE CERRAR SISTEMA?, TODOS LOS DATOS NO GUARDADOS SE PERDERAN", "CERRANDO", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = Windows.Forms.DialogResult.Yes Then
            ' Runs only after the user answers Yes. It calls ExitWindowsEx with flags 4 and 0 and
            ' ignores the return value.
            ExitWindowsEx(4, 0)
        End If
    End Sub

    ''' <summary>
    ''' Logs in as the Windows account name in upper case, with no password step. It saves that name
    ''' under Prendario/Keys/user, opens principal and closes this form; Form1_Load calls it as its
    ''' final step.
    ''' </summary>
    Private Sub usuario()
        SaveSetting("Prendario", "Keys", "user", Environment.UserName.ToUpper)


        Dim _f As New principal
        _f.txt_busca_cliente.Focus()
        _f.Show()
        ' The focus is set again after Show, once the text box is visible.
        _f.txt_busca_cliente.Focus()
        Me.Close()
        Me.Dispose()
    End Sub
End Class
