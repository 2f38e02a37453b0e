' Stand-in for the three outside web services that the program calls and that can't be had here:
'  - licence server (http://<server>/ws/wsLicencia.php): refuses every request with a SOAP fault;
'  - spot prices (spotprices.example): token.php issues tokens for the account in spot.json,
'    api_get.php answers the prices of spot.json for a token it issued;
'  - branch intranet (intranet.example): PreciosNuevos SELECT and REMOVE on nuevos.json.
' Usage: mono servicios.exe [data folder] [port]; data files are read on every request.
' Fixed hosts reach it through http_proxy=http://127.0.0.1:<port>; the licence client through port 80.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json.Linq

Module Servicios

    Private datos As String
    Private ReadOnly tokens As New HashSet(Of String)

    Sub Main(args As String())
        datos = If(args.Length > 0, args(0), AppDomain.CurrentDomain.BaseDirectory)
        Dim oyente As New HttpListener
        oyente.Prefixes.Add("http://+:" & If(args.Length > 1, args(1), "80") & "/")
        oyente.Start()
        Console.WriteLine("servicios: listening, data in " & datos)
        Do
            Dim ctx As HttpListenerContext = oyente.GetContext()
            Try
                Atiende(ctx)
            Catch ex As Exception
                Responde(ctx, 500, "text/plain", ex.Message)
            End Try
        Loop
    End Sub

    Private Sub Atiende(ctx As HttpListenerContext)
        Dim ruta As String = ctx.Request.Url.AbsolutePath
        Dim q = ctx.Request.QueryString
        If ruta.EndsWith("/ws/wsLicencia.php") Then
            Responde(ctx, 500, "text/xml; charset=utf-8",
                "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
                "<soap:Fault><faultcode>soap:Server</faultcode><faultstring>Licencia rechazada</faultstring></soap:Fault></soap:Body></soap:Envelope>")
        ElseIf ruta.EndsWith("/token.php") Then
            Dim spot As JObject = Lee("spot.json")
            If q("username") = spot.Value(Of String)("username") AndAlso q("service_id") = spot.Value(Of String)("service_id") Then
                Dim token As String = Guid.NewGuid().ToString("N")
                tokens.Add(token)
                Json(ctx, New JObject(New JProperty("status", "ok"), New JProperty("response", New JObject(
                    New JProperty("fecha", Now), New JProperty("vigencia", Now.AddHours(1)), New JProperty("access_token", token)))))
            Else
                Json(ctx, ErrorJson("usuario o servicio no valido"))
            End If
        ElseIf ruta.EndsWith("/api_get.php") Then
            Dim spot As JObject = Lee("spot.json")
            If tokens.Contains(If(q("access_token"), "")) AndAlso q("service_id") = spot.Value(Of String)("service_id") Then
                Json(ctx, New JObject(New JProperty("status", "ok"), New JProperty("response", spot("precios"))))
            Else
                Json(ctx, ErrorJson("token no valido"))
            End If
        ElseIf ruta.EndsWith("/PreciosNuevos/SELECT/") OrElse ruta.EndsWith("/PreciosNuevos/REMOVE/") Then
            Dim pedido As JObject = JObject.Parse(New StreamReader(ctx.Request.InputStream, Encoding.UTF8).ReadToEnd())
            Dim nuevos As JArray = Lee("nuevos.json")
            Dim deSucursal = nuevos.Where(Function(p) p.Value(Of String)("sucursal") = pedido.Value(Of String)("sucursal")).ToList()
            If ruta.Contains("SELECT") Then
                Json(ctx, New JArray(deSucursal))
            Else
                Dim quitados = deSucursal.Where(Function(p) p.Value(Of String)("prenda") = pedido.Value(Of String)("prenda")).ToList()
                quitados.ForEach(Sub(p) p.Remove())
                File.WriteAllText(Path.Combine(datos, "nuevos.json"), nuevos.ToString())
                Json(ctx, New JArray(quitados))
            End If
        Else
            Responde(ctx, 404, "text/plain", "no encontrado: " & ruta)
        End If
    End Sub

    Private Function Lee(archivo As String) As JToken
        Return JToken.Parse(File.ReadAllText(Path.Combine(datos, archivo)))
    End Function

    Private Function ErrorJson(mensaje As String) As JObject
        Return New JObject(New JProperty("status", "error"), New JProperty("value", mensaje))
    End Function

    Private Sub Json(ctx As HttpListenerContext, cuerpo As JToken)
        Responde(ctx, 200, "application/json", cuerpo.ToString(Newtonsoft.Json.Formatting.None))
    End Sub

    Private Sub Responde(ctx As HttpListenerContext, estado As Integer, tipo As String, cuerpo As String)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(cuerpo)
        ctx.Response.StatusCode = estado
        ctx.Response.ContentType = tipo
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub
End Module
