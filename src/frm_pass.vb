''' <summary>Password dialog of the user-button login: PASS gives what was typed once it is accepted.</summary>
Public Class frm_pass
    Inherits Form

    Private txt_pass As New TextBox With {.UseSystemPasswordChar = True, .Dock = DockStyle.Top}
    ''' <summary>
    ''' With DialogResult set to OK, a click closes a dialog opened by ShowDialog after the Click
    ''' handler below has copied the text, so PASS is filled before ShowDialog returns.
    ''' </summary>
    Private WithEvents btn_aceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
    ''' <summary>
    ''' Stays empty when the dialog is closed without pressing the button.
    ''' </summary>
    Public PASS As String = ""

    Public Sub New()
        Me.Text = "Contraseña"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(240, 60)
        Me.Controls.Add(txt_pass)
        Me.Controls.Add(btn_aceptar)
        Me.AcceptButton = btn_aceptar
    End Sub

    Private Sub btn_aceptar_Click(sender As Object, e As EventArgs) Handles btn_aceptar.Click
        PASS = txt_pass.Text
    End Sub
End Class
