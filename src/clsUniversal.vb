Imports System.Net
Imports System.Text

Namespace Universal

    ''' <summary>Shared helpers of the program: the console window's log and the web-service calls.</summary>
    Public Class clsUniversal

        Public Enum typeOfLog
            E
            N
        End Enum

        ''' <summary>The console's text box, handed in by principal.</summary>
        Public Shared Consola As RichTextBox

        ''' <summary>Adds a line to the console: errors (E) in red, normal lines (N) in black.</summary>
        Public Shared Sub PrintConsole(ByVal texto As String, ByVal tipo As typeOfLog)
            Consola.SelectionStart = Consola.TextLength
            Consola.SelectionColor = If(tipo = typeOfLog.E, Color.Red, Color.Black)
            Consola.AppendText(Now.ToString("HH:mm:ss") & " [" & tipo.ToString & "] " & texto & vbLf)
        End Sub

        ''' <summary>GET of url when body is Nothing, else POST of body as JSON; returns the response text.</summary>
        Public Shared Function WebRequestStringWithURL(ByVal url As String, ByVal body As String) As String
            Using wc As New WebClient
                wc.Encoding = Encoding.UTF8
                If body Is Nothing Then Return wc.DownloadString(url)
                wc.Headers(HttpRequestHeader.ContentType) = "application/json"
                Return wc.UploadString(url, body)
            End Using
        End Function
    End Class
End Namespace
