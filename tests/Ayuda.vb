Imports System.Reflection
Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>What the tests share: settings, database rows, the stand-in program and the dialogs.</summary>
Module Ayuda
    Public ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "prendario-pruebas")
    Public ReadOnly Usuario As String = Environment.UserName.ToUpper

    ''' <summary>Settings of a branch SUC01 whose programs are links to stubs/programa, and an empty database.</summary>
    Public Sub Prepara()
        For Each carpeta_vieja As String In {Carpeta, Path.Combine(Application.StartupPath, "opt")}
            If Directory.Exists(carpeta_vieja) Then Directory.Delete(carpeta_vieja, True)
        Next
        Directory.CreateDirectory(Carpeta)
        Dim programa As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/programa"))
        For Each nombre As String In {"pren_cont", "Venta", "pren_clientes", "init_caja"}
            Process.Start("ln", "-s " & programa & " " & Path.Combine(Carpeta, nombre)).WaitForExit()
            SaveSetting("Prendario", "keys", nombre, Path.Combine(Carpeta, nombre))
        Next
        SaveSetting("Prendario", "keys", "server", "127.0.0.1")
        SaveSetting("Prendario", "keys", "sucursal", "SUC01")
        SaveSetting("Prendario", "keys", "home", Carpeta)
        SaveSetting("Prendario", "keys", "user", Usuario)
        SaveSetting("Prendario", "keys", "inicio", Now.ToString("yyyy-MM-dd"))
        Sql("truncate clientes, contrato_cliente, chistorico_cliente, chistorico_cliente_liq, h_prendas_nv cascade")
    End Sub

    Public Sub Sql(texto As String, ParamArray valores() As Object)
        Using cn As New NpgsqlConnection(conexion.driver), cm As New NpgsqlCommand(texto, cn)
            For i As Integer = 0 To valores.Length - 1
                cm.Parameters.AddWithValue("@p" & i, valores(i))
            Next
            cn.Open()
            cm.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Cliente(curp As String, nombre As String)
        Sql("insert into clientes values (@p0, @p1)", curp, nombre)
    End Sub

    ''' <summary>The main window as Form1 opens it, shown.</summary>
    Public Function Abre() As principal
        Dim f As New principal
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Pumps the window's messages until cond holds or the seconds run out.</summary>
    Public Function Espera(cond As Func(Of Boolean), Optional segundos As Integer = 8) As Boolean
        Dim fin As Date = Now.AddSeconds(segundos)
        Do Until cond() OrElse Now > fin
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return cond()
    End Function

    ''' <summary>The runs that the stand-in program recorded, one line each.</summary>
    Public Function Corridas() As String()
        Dim log As String = Path.Combine(Carpeta, "programa.log")
        Return If(File.Exists(log), File.ReadAllLines(log), New String() {})
    End Function

    ''' <summary>Raises a control's event the way Windows Forms does, through its protected On... method.</summary>
    Public Sub Dispara(control As Object, metodo As String, args As EventArgs)
        control.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(control, {args})
    End Sub

    Public Sub Tecla(f As principal, tecla As Char)
        Dispara(f.txt_busca_cliente, "OnKeyPress", New KeyPressEventArgs(tecla))
    End Sub

    Public Function Privado(objeto As Object, metodo As String) As Object
        Return objeto.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objeto, Nothing)
    End Function
End Module

''' <summary>Answers the dialogs that open while it lives, in order ("Yes", "No", or the text for an
''' input box; OK once the answers run out), and keeps what each one said.</summary>
Class Dialogos
    Implements IDisposable
    Public ReadOnly Mensajes As New List(Of String)
    Private ReadOnly respuestas As Queue(Of String)
    Private WithEvents reloj As New Timer With {.Interval = 100, .Enabled = True}

    Public Sub New(ParamArray respuestas() As String)
        Me.respuestas = New Queue(Of String)(respuestas)
    End Sub

    Private Sub reloj_Tick(sender As Object, e As EventArgs) Handles reloj.Tick
        For Each f As Form In New ArrayList(Application.OpenForms)
            If Not f.Modal OrElse f.DialogResult <> DialogResult.None Then Continue For
            Dim respuesta As String = If(respuestas.Count > 0, respuestas.Dequeue(), "")
            Dim texto As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If texto IsNot Nothing Then
                Mensajes.Add(texto.GetValue(f))
                f.DialogResult = If(respuesta = "Yes", DialogResult.Yes, If(respuesta = "No", DialogResult.No, DialogResult.OK))
            Else
                Mensajes.Add(f.Controls.OfType(Of Label).First().Text)
                f.Controls.OfType(Of TextBox).First().Text = respuesta
                f.DialogResult = DialogResult.OK
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        reloj.Dispose()
    End Sub
End Class
