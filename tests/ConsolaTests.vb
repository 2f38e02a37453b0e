''' <summary>The console window and the price sync that prints to it, against the web-service stand-in.</summary>
Public Class ConsolaTests
    ''' <summary>
    ''' Folder from which the servicios program reads spot.json and nuevos.json on each request; the
    ''' tests rewrite those files there, so the variable must be set.
    ''' </summary>
    Private ReadOnly datos As String = Environment.GetEnvironmentVariable("SERVICIOS_DATOS")

    Public Sub New()
        Prepara()
        ' Two rows belong to SUC01, the branch Prepara configures (P1 at 10, P3 at 30), and one
        ' belongs to SUC02 (P2 at 20), which the sync must leave alone.
        Datos_de_servicios("USUARIO_DEMO", "[{""sucursal"":""SUC01"",""usuario"":""A"",""newprice"":10,""prenda"":""P1""}," &
                           "{""sucursal"":""SUC02"",""usuario"":""A"",""newprice"":20,""prenda"":""P2""},{""sucursal"":""SUC01"",""usuario"":""A"",""newprice"":30,""prenda"":""P3""}]")
    End Sub

    Private Sub Datos_de_servicios(cuenta As String, nuevos As String)
        ' token.php issues a token only when the request's username and service_id equal these, so
        ' naming a different account here makes the token step fail.
        File.WriteAllText(Path.Combine(datos, "spot.json"), "{""username"":""" & cuenta & """,""service_id"":""YOUR_SERVICE_ID""," &
                          """precios"":[{""symbol"":""XAU"",""value"":2000},{""symbol"":""XAG"",""value"":25},{""symbol"":""MXN"",""value"":20}]}")
        File.WriteAllText(Path.Combine(datos, "nuevos.json"), nuevos)
    End Sub

    Private Shared Function Lineas(tipo As String) As String()
        ' PrintConsole writes the log type in brackets after the time, so "[E]" or "[N]" picks out
        ' the error or the normal lines.
        Return clsUniversal.Consola.Lines.Where(Function(l) l.Contains("[" & tipo & "]")).ToArray()
    End Function

    <Fact>
    Public Sub La_consola_se_muestra_se_oculta_y_su_tamano_alterna_la_sincronizacion()
        Dim consola As Form
        Using f As principal = Abre()
            consola = clsUniversal.Consola.FindForm()
            Dispara(f.PictureBox1, "OnDoubleClick", EventArgs.Empty)
            Assert.True(consola.Visible)
            ' Closing only hides the console while principal lives; it is disposed once principal
            ' closes, as the last assertion checks.
            consola.Close()
            Assert.False(consola.Visible)
            Dim sincronizando As Boolean = f.sincro.Enabled
            ' Each width change toggles the sync timer, so two changes bring it back to where it
            ' started.
            consola.Width += 40
            Assert.NotEqual(sincronizando, f.sincro.Enabled)
            consola.Width += 40
            Assert.Equal(sincronizando, f.sincro.Enabled)
            f.Close()
        End Using
        Assert.True(consola.IsDisposed)
    End Sub

    <Fact>
    Public Sub La_sincronizacion_guarda_metales_y_aplica_y_quita_los_precios_nuevos_de_la_sucursal()
        Sql("insert into h_prendas_nv (numero, precio) values ('P1', 1), ('P2', 1), ('P3', 1)")
        Using f As principal = Abre()
            Dispara(f.sincro, "OnTick", EventArgs.Empty)
            ' Each stored metal value is 50 times its price in spot.json: 2000 gives 100000, 25
            ' gives 1250 and 20 gives 1000.
            Assert.Equal(100000.0, CDbl(GetSetting("Prendario", "keys", "XAU")))
            Assert.Equal(1250.0, CDbl(GetSetting("Prendario", "keys", "XAG")))
            Assert.Equal(1000.0, CDbl(GetSetting("Prendario", "keys", "MXN")))
            Assert.Equal(5, Lineas("N").Length)
            Assert.Contains("P1", Lineas("N")(3))
            Assert.EndsWith("->OK", Lineas("N")(4))
            Assert.Empty(Lineas("E"))
            Assert.DoesNotContain("SUC01", File.ReadAllText(Path.Combine(datos, "nuevos.json")))
            Assert.Contains("P2", File.ReadAllText(Path.Combine(datos, "nuevos.json")))
            Using cn As New Npgsql.NpgsqlConnection(conexion.driver), cm As New Npgsql.NpgsqlCommand("select string_agg(numero || '=' || precio, ' ' order by numero) from h_prendas_nv", cn)
                cn.Open()
                ' P1 and P3 of SUC01 take 10 and 30, shown with two decimals, while P2 of SUC02
                ' keeps its price of 1.
                Assert.Equal("P1=10.00 P2=1.00 P3=30.00", cm.ExecuteScalar())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Los_errores_de_sincronizacion_se_imprimen_como_error()
        Datos_de_servicios("OTRA_CUENTA", "[]")
        Using f As principal = Abre()
            Dispara(f.sincro, "OnTick", EventArgs.Empty)
            Assert.Equal(1, Lineas("E").Length)
            Assert.EndsWith("usuario o servicio no valido", Lineas("E")(0))
            Assert.Empty(Lineas("N"))
            Dim proxy As Net.IWebProxy = Net.WebRequest.DefaultWebProxy
            ' With the proxy pointed at port 9 on this host, the requests fail and give one more
            ' error line; the Finally restores the proxy through which the other tests reach the
            ' services.
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:9")
            Try
                Dispara(f.sincro, "OnTick", EventArgs.Empty)
            Finally
                Net.WebRequest.DefaultWebProxy = proxy
            End Try
            Assert.Equal(2, Lineas("E").Length)
            Assert.Empty(Lineas("N"))
        End Using
    End Sub
End Class
