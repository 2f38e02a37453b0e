Imports Newtonsoft.Json
Imports Npgsql
Imports System
Imports Prendario.Universal
Public Class principal
    ''' <summary>
    ''' Single Process object shared by every launcher in the form. Each launcher sets StartInfo and
    ''' calls Start, and TM_CAJA_Tick polls HasExited on it. StartInfo values carry over between
    ''' launches, so a launcher that doesn't set WindowStyle keeps whatever the previous launch left
    ''' there.
    ''' </summary>
    Dim PP As New Process
    ''' <summary>
    ''' Wraps the clients table loaded by carga_clientes. txt_busca_cliente_TextChanged rewrites its
    ''' Filter on every keystroke.
    ''' </summary>
    Dim bds As New BindingSource
    ''' <summary>
    ''' Point where ContextMenuStrip1 pops up. GRID_CLIENTES_MouseMove sets it in grid coordinates,
    ''' and the Enter key in txt_busca_cliente sets it to just below that text box.
    ''' </summary>
    Dim xx, yy As Single
    ''' <summary>
    ''' ben, cot and client each hold the column 0 value of a row picked through the context menu,
    ''' and "ND" means nothing is picked. n_contrato passes the sentinel on as is. TM_CAJA_Tick and
    ''' the Eliminar handlers reset them to "ND".
    ''' </summary>
    Dim ben As String = "ND"
    Dim cot As String = "ND"
    Dim client As String = "ND"
    ''' <summary>
    ''' Hosts the log RichTextBox for the whole run. closeConsole turns a close into a hide, and
    ''' only principal_FormClosing really closes and disposes it.
    ''' </summary>
    Dim frm_consola As New Form

    ''' <summary>
    ''' Builds one launcher button per *.CMD file in the "opt" folder next to the executable,
    ''' creating the folder when missing. The button image is the command path plus ".png", so
    ''' opt\x.CMD shows opt\x.CMD.png.
    ''' </summary>
    Private Sub carga_home()
        Dim pRUTA As String = My.Computer.FileSystem.CombinePath(Application.StartupPath, "opt")

        If Not IO.Directory.Exists(pRUTA) Then IO.Directory.CreateDirectory(pRUTA)

        For Each foundFile As String In My.Computer.FileSystem.GetFiles(
                               pRUTA,
                               FileIO.SearchOption.SearchTopLevelOnly,
                               "*.CMD")


            Dim fle As New System.IO.FileInfo(foundFile)

            ' If a step fails, for example when the .png is missing and Image.FromFile throws,
            ' execution resumes at the next statement, so the button is still added, only without
            ' its image.
            On Error Resume Next

            Dim btn As New Windows.Forms.Button
            btn.Name = fle.Name.Replace(".CMD", "")
            btn.Text = fle.Name.Replace(".CMD", "").ToUpper
            ' Full path of the command file; execute_btn reads it back from the Tag to choose what
            ' to run.
            btn.Tag = foundFile
            btn.Height = 170
            btn.Width = 120
            btn.TextAlign = ContentAlignment.BottomCenter
            btn.ImageAlign = ContentAlignment.MiddleCenter
            btn.Image = Image.FromFile(foundFile & ".png")

            FlowLayoutPanel1.Controls.Add(btn)
            btn.Visible = True

            AddHandler btn.Click, AddressOf execute_btn

        Next
    End Sub

    Private Sub principal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The handler must be detached first. Otherwise closeConsole would cancel this close and
        ' merely hide the form.
        RemoveHandler frm_consola.FormClosing, AddressOf closeConsole
        frm_consola.Close()
        frm_consola.Dispose()
    End Sub
    ''' <summary>
    ''' Load order matters. The buttons and the client grid are filled first, and the title shows
    ''' the stored user and branch. CAJA_START may then disable the form and start a process, and
    ''' only after that is the log box created and put in frm_consola.
    ''' </summary>
    Private Sub principal_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        carga_home()
        carga_clientes()
        Me.Text = GetSetting("prendario", "keys", "user", "")
        Me.Text = Me.Text & " | " & GetSetting("prendario", "keys", "sucursal", "")

        CAJA_START()

        clsUniversal.Consola = New RichTextBox
        clsUniversal.Consola.Visible = True
        clsUniversal.Consola.Dock = DockStyle.Fill
        frm_consola.Controls.Add(clsUniversal.Consola)

        AddHandler frm_consola.FormClosing, AddressOf closeConsole

        ' Each size change of the console window toggles the sync timer; see
        ' frm_consola_SizeChanged.
        AddHandler frm_consola.SizeChanged, AddressOf frm_consola_SizeChanged
    End Sub

    Private Sub closeConsole(sender As Object, e As FormClosingEventArgs)
        ' Cancelling keeps the console form and its RichTextBox alive, so PictureBox1_DoubleClick
        ' can show it again with its log intact.
        e.Cancel = True
        frm_consola.Hide()
    End Sub

    ''' <summary>
    ''' Runs the init_caja executable with "INICIO" unless the stored "inicio" setting equals
    ''' today's date as yyyy-MM-dd. This method only reads "inicio" and never writes it. If the
    ''' configured file doesn't exist, it returns with the form still enabled.
    ''' </summary>
    Private Sub CAJA_START()
        Dim inicio As String = GetSetting("prendario", "keys", "inicio", "")
        Dim pret As String
        If inicio <> Now.ToString("yyyy-MM-dd") Then
            pret = GetSetting("prendario", "keys", "init_caja", "")
            If Not IO.File.Exists(pret) Then Exit Sub
            ' The form stays disabled until TM_CAJA sees the process exit.
            Me.Enabled = False

            PP.StartInfo.FileName = pret
            PP.StartInfo.Arguments = "INICIO"
            PP.Start()
            TM_CAJA.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads vw_clientes_principal into a fresh table on each call, including after every
    ''' external process ends, so the grid shows that process's changes.
    ''' </summary>
    Private Sub carga_clientes()
        Dim tbl As New DataTable
        Dim tbs As String()

        tbs = { _
            "QTBLN", _
            "QTPAS" _
        }

        Using conn As New NpgsqlConnection(conexion.driver)
            Using da As New NpgsqlDataAdapter("select * from vw_clientes_principal", conn)
                Using stbl As New DataTable
                    conn.Open()
                    da.Fill(stbl)
                    ' Rows are merged into tbl because stbl is disposed at End Using, while tbl
                    ' must outlive this block as the binding source.
                    tbl.Merge(stbl)
                    conn.Close()
                End Using
            End Using
        End Using

        bds.DataSource = tbl

        ' The grid gets the same DataTable that bds wraps.
        GRID_CLIENTES.DataSource = bds.DataSource

        For Each col As DataGridViewColumn In GRID_CLIENTES.Columns
            ' NOMBRE takes the remaining width; every other column is sized to its content.
            If col.Name = "NOMBRE" Then
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Else
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End If
        Next
    End Sub

    ''' <summary>
    ''' sender is a button built by carga_home, and its Tag holds the command path. Every launcher
    ''' disables the form and enables TM_CAJA only after PP.Start returns.
    ''' </summary>
    Private Sub execute_btn(sender As Object, e As EventArgs)

        ' A path containing "close.exe" starts nothing and ends the application at once through
        ' the End statement.
        If sender.tag.ToString.Contains("close.exe") Then End
        PP.StartInfo.FileName = sender.tag
        PP.StartInfo.Arguments = ""
        PP.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

        PP.Start()


        Me.Enabled = False
        TM_CAJA.Enabled = True
    End Sub

    Private Sub txt_busca_cliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_busca_cliente.KeyPress
        Dim pContrato As String
        Dim pCodigo As String
        Dim pNumero As Integer

        ' Enter opens the client menu under the search box. Escape instead asks for a contract
        ' code: the first five characters are the branch and the rest is a hex number.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = False
            xx = txt_busca_cliente.Left
            yy = txt_busca_cliente.Top + txt_busca_cliente.Height
            ContextMenuStrip1.Show(main_text, New Point(xx, yy))
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = False
            pContrato = InputBox("contrato", , txt_busca_cliente.Text)

            ' A cancelled InputBox returns an empty string, which ends here along with any code
            ' shorter than six characters.
            If pContrato.Length < 6 Then
                Exit Sub
            End If
            pCodigo = pContrato.Substring(0, 5)
            pContrato = pContrato.Substring(5, pContrato.Length - 5)

            ' Example: "ABCDE1F" gives pCodigo "ABCDE" and pContrato "1F", and Val("&h1F") is 31.
            ' This reverses the CONTRATO column that the n_* queries build as branch plus
            ' upper-case hex.
            pNumero = Val("&h" & pContrato)
            abre_kardex(pNumero, pCodigo)
        End If


    End Sub

    Private Sub txt_busca_cliente_TextChanged(sender As Object, e As EventArgs) Handles txt_busca_cliente.TextChanged
        ' Apostrophes are doubled so a typed quote stays inside the filter's string literal. The
        ' like pattern '%text%' matches the text anywhere in nombre.
        bds.Filter = "nombre like '%" & txt_busca_cliente.Text.Replace("'", "''") & "%'"
    End Sub

    Private Sub KryptonButton1_Click(sender As Object, e As EventArgs) Handles KryptonButton1.Click
        ' Registry key names are case-insensitive, so the "Prendario" and "prendario" spellings
        ' used across this form read the same settings section.
        PP.StartInfo.FileName = GetSetting("Prendario", "keys", "pren_clientes", "")
        PP.StartInfo.Arguments = "add"
        PP.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        PP.Start()

        Me.Enabled = False
        TM_CAJA.Enabled = True
    End Sub



    Private Sub GRID_CLIENTES_MouseMove(sender As Object, e As MouseEventArgs) Handles GRID_CLIENTES.MouseMove
        ' Saved so that RowContextMenuStripNeeded can open the menu at the pointer.
        xx = e.X
        yy = e.Y
    End Sub

    Private Sub GRID_CLIENTES_RowContextMenuStripNeeded(sender As Object, e As DataGridViewRowContextMenuStripNeededEventArgs) Handles GRID_CLIENTES.RowContextMenuStripNeeded
        ' Selecting the row under the pointer makes SelectedRows(0) in the menu handlers refer to
        ' the row the user right-clicked.
        GRID_CLIENTES.Rows(e.RowIndex).Selected = True
        ContextMenuStrip1.Show(GRID_CLIENTES, New Point(xx, yy))
    End Sub

    Private Sub menu_nuevo_contrato_Click(sender As Object, e As EventArgs) Handles menu_nuevo_contrato.Click
        ' A client is required. A missing co-holder or beneficiary only needs the user's
        ' confirmation.
        If client = "ND" Then
            MsgBox("NO HAS SELECCIONADO UN CLIENTE")
            Exit Sub
        End If

        If cot = "ND" Then
            If MsgBox("NO HAS SELECCIONADO COTITULAR, DESEAS CONTINUAR?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        End If

        If ben = "ND" Then
            If MsgBox("NO HAS SELECCIONADO BENEFICIARIO, DESEAS CONTINUAR?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        End If

        n_contrato()
    End Sub

    Private Sub n_contrato()
        PP.StartInfo.FileName = GetSetting("Prendario", "keys", "pren_cont", "")

        ' Produces "new client|ben|cot", with "ND" in any empty slot, for example "new X|ND|Y".
        ' The pipe order puts ben before cot.
        PP.StartInfo.Arguments = "new " & client & "|" & ben & "|" & cot

        PP.Start()


        Me.Enabled = False
        TM_CAJA.Enabled = True
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Each time a tab is chosen, its grid is re-queried, so the lists show the current state.
        Select Case TabControl1.SelectedTab.Name
            Case "tb_empenios"
                n_empenios()
            Case "tb_refrendos"
                n_refrendos()
            Case "tb_liquidaciones"
                n_liquidacion()
            Case "tb_ventas"
                n_ventas()
            Case "tb_principal"
                txt_busca_cliente.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Lists today's contracts by the current user that have anterior = 0. CONTRATO is built by the
    ''' server as branch setting plus upper-case hex, so contract 255 becomes the branch followed by
    ''' "FF".
    ''' </summary>
    Private Sub n_empenios()

        Using DB As New NpgsqlConnection(conexion.driver)
            Using da As New NpgsqlDataAdapter("select @sucursal || upper(to_hex(contrato)) as ""CONTRATO"", nombre as ""CLIENTE"", prestamo as ""PRESTAMO"" ,vencimiento as ""VENCIMIENTO"" from contrato_cliente where fecha = current_date and anterior = 0 and usuario =@user", DB)
                da.SelectCommand.Parameters.AddWithValue("@sucursal", GetSetting("Prendario", "keys", "sucursal", ""))
                da.SelectCommand.Parameters.AddWithValue("@user", GetSetting("Prendario", "keys", "user", ""))

                Using tb As New DataTable
                    DB.Open()
                    da.Fill(tb)
                    GRID_EMPENIOS.DataSource = tb
                    DB.Close()
                End Using
            End Using
        End Using

        For Each col As DataGridViewColumn In GRID_EMPENIOS.Columns
            If col.Name = "CLIENTE" Then
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            Else
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End If
        Next
    End Sub

    Private Sub n_refrendos()

        Using DB As New NpgsqlConnection(conexion.driver)
            ' Same format as n_empenios, read from chistorico_cliente for today's REFRENDO moves
            ' by this user. SIGUIENTE formats the siguiente number the same way.
            Using da As New NpgsqlDataAdapter("select @sucursal || upper(to_hex(contrato)) as ""CONTRATO"", nombre as ""CLIENTE"", prestamo as ""PRESTAMO"" ,vencimiento as ""VENCIMIENTO"", @sucursal || upper(to_hex(siguiente)) as ""SIGUIENTE"" from chistorico_cliente where fecha_mov = current_date and mov_user = @user and n_estatus ='REFRENDO'", DB)
                da.SelectCommand.Parameters.AddWithValue("@sucursal", GetSetting("Prendario", "keys", "sucursal", ""))
                da.SelectCommand.Parameters.AddWithValue("@user", GetSetting("Prendario", "keys", "user", ""))

                Using tb As New DataTable
                    DB.Open()
                    da.Fill(tb)
                    GRID_REFRENDOS.DataSource = tb
                    DB.Close()
                End Using
            End Using
        End Using

        For Each col As DataGridViewColumn In GRID_REFRENDOS.Columns
            If col.Name = "CLIENTE" Then
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Else
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End If
        Next
    End Sub

    Private Sub n_ventas()
        Dim tbl As New DataTable

        Using DB As New NpgsqlConnection(conexion.driver)
            ' Items marked VENDIDO today by the current user. Only the user filters the rows, not
            ' the branch.
            Using cmd As New NpgsqlCommand("select numero as ""NUMERO"",familia as ""FAMILIA"",descripcion as ""DESCRIPCION"" from h_prendas_nv where n_estatus = 'VENDIDO' and fecha_mov = current_date and usuario = @user", DB)
                cmd.Parameters.AddWithValue("@user", GetSetting("Prendario", "keys", "user", ""))
                Using da As New NpgsqlDataAdapter(cmd)
                    DB.Open()
                    da.Fill(tbl)
                    DB.Close()
                End Using
            End Using
        End Using

        grid_ventas.DataSource = tbl
        For Each col As DataGridViewColumn In grid_ventas.Columns
            If col.Name = "DESCRIPCION" Then
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Else
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End If
        Next
    End Sub

    Private Sub n_liquidacion()
        Using DB As New NpgsqlConnection(conexion.driver)
            ' Mirrors n_refrendos, reading chistorico_cliente_liq with status DESEMPEÑO.
            Using da As New NpgsqlDataAdapter("select @sucursal || upper(to_hex(contrato)) as ""CONTRATO"", nombre as ""CLIENTE"", prestamo as ""PRESTAMO"" ,vencimiento as ""VENCIMIENTO"", @sucursal || upper(to_hex(siguiente)) as ""SIGUIENTE"" from chistorico_cliente_liq where fecha_mov = current_date and mov_user = @user and n_estatus ='DESEMPEÑO'", DB)
                da.SelectCommand.Parameters.AddWithValue("@sucursal", GetSetting("Prendario", "keys", "sucursal", ""))
                da.SelectCommand.Parameters.AddWithValue("@user", GetSetting("Prendario", "keys", "user", ""))

                Using tb As New DataTable
                    DB.Open()
                    da.Fill(tb)
                    GRID_LIQUIDACION.DataSource = tb
                    DB.Close()
                End Using
            End Using
        End Using

        For Each col As DataGridViewColumn In GRID_LIQUIDACION.Columns
            If col.Name = "CLIENTE" Then
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Else
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End If
        Next

    End Sub

    Private Sub mnu_kardex_Click(sender As Object, e As EventArgs) Handles mnu_kardex.Click
        Dim pCont As String = String.Empty
        Dim pSucu As String = String.Empty

        Dim tbl As New DataTable
        Using DB As New NpgsqlConnection(conexion.driver)
            ' For the CURP in column 0 of the selected row, returns the lowest contract number per
            ' branch, one row per branch.
            Using cmd As New NpgsqlCommand("select MIN(contrato) as cont, sucursal from contrato_cliente where curp = @curp GROUP BY SUCURSAL ", DB)
                cmd.Parameters.AddWithValue("@curp", GRID_CLIENTES.SelectedRows(0).Cells(0).Value)
                Using da As New NpgsqlDataAdapter(cmd)
                    DB.Open()
                    da.Fill(tbl)
                    DB.Close()
                End Using
            End Using
        End Using
        If tbl.Rows.Count <= 0 Then
            MsgBox("No hay Contratos")
            Exit Sub
        End If
        ' Only the first returned row is used. The query has no ORDER BY, so with contracts in
        ' several branches the row order from the database decides which one opens.
        pCont = tbl.Rows(0).Item("cont")
        pSucu = tbl.Rows(0).Item("sucursal")

        If pCont.Length <= 0 Then
            MsgBox("No hay datos del cliente")
        Else
            ' pCont is converted implicitly to the Integer parameter.
            abre_kardex(pCont, pSucu)
        End If
    End Sub

    ''' <summary>
    ''' Opens a contract's kardex in the pren_cont executable. Branches are compared upper-cased, so
    ''' "abcde" matches "ABCDE". A contract from another branch opens only after the user agrees to
    ''' import it, and the import replaces cont with the new local number.
    ''' </summary>
    Private Sub abre_kardex(cont As Integer, suc As String)
        Dim pSucursal As String = GetSetting("prendario", "keys", "sucursal", "").ToUpper
        suc = suc.ToUpper

        If pSucursal <> suc Then
            If MsgBox("Este Contrato Pertencece a otra sucursal, desea importarlo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                cont = importaContrato(suc, cont)
                ' The message shows the new number in hex, for example 31 as "-1F", while the
                ' argument below passes it in decimal as "kardex 31".
                If cont <> 0 Then MsgBox(String.Format("Su nuevo contrato es: {0}-{1}", pSucursal, Hex(cont)))
            Else
                Exit Sub
            End If
        End If


        ' Zero covers both a code whose number part parses as 0 and an import that returned 0.
        If cont = 0 Then
            MsgBox("contrato no encontrato")
        Else
            PP.StartInfo.FileName = GetSetting("Prendario", "keys", "pren_cont", "")

            PP.StartInfo.Arguments = "kardex " & cont

            PP.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

            PP.Start()

            Me.Enabled = False
            TM_CAJA.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Calls the realiza_traspaso database function with the source branch and contract number, and
    ''' returns its scalar result as an Integer. abre_kardex treats 0 as not found.
    ''' </summary>
    Private Function importaContrato(sucursal As String, contrato As Integer) As Integer
        Dim RSLT As Object
        Using DB As New NpgsqlConnection(conexion.driver)
            Using cmd As New NpgsqlCommand("select realiza_traspaso(@sucursal,@contrato)", DB)

                cmd.Parameters.AddWithValue("@sucursal", sucursal)
                cmd.Parameters.AddWithValue("@contrato", contrato)
                DB.Open()
                RSLT = cmd.ExecuteScalar
                DB.Close()
            End Using
        End Using
        Return CInt(RSLT)
    End Function

    Private Sub mnu_vender_Click(sender As Object, e As EventArgs) Handles mnu_vender.Click
        ' Unlike the other menu handlers, this one reads the "ID" and "Nombre" columns by name
        ' rather than column 0.
        Dim pCURP As String = GRID_CLIENTES.SelectedRows(0).Cells("ID").Value
        Dim pNOMBRE As String = GRID_CLIENTES.SelectedRows(0).Cells("Nombre").Value
        Abre_Venta(pCURP, pNOMBRE)

    End Sub

    Private Sub Abre_Venta(curp As String, nombre As String)
        PP.StartInfo.FileName = GetSetting("Prendario", "keys", "Venta", "")

        ' The name is wrapped in quotes so a name with spaces stays a single argument: VENTA
        ' "first last" curp.
        PP.StartInfo.Arguments = "VENTA """ & nombre & """ " & curp

        PP.Start()

        Me.Enabled = False
        TM_CAJA.Enabled = True
    End Sub

    ''' <summary>
    ''' Starts the Venta executable in "EDICION - -" mode, and only when the configured file exists.
    ''' </summary>
    Private Sub envio_venta()
        Dim pRUTA As String = GetSetting("prendario", "keys", "Venta", "")

        If Not IO.File.Exists(pRUTA) Then Exit Sub
        PP.StartInfo.FileName = pRUTA

        PP.StartInfo.Arguments = "EDICION - -"

        PP.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

        PP.Start()

        Me.Enabled = False
        TM_CAJA.Enabled = True

    End Sub

    ''' <summary>
    ''' Polls the running process. Once it has exited, the form is re-enabled, clients are reloaded
    ''' and the three selections and their captions are reset, so every launch starts with a clean
    ''' selection. The timer then stops, and the window is brought to the front through its own
    ''' process id.
    ''' </summary>
    Private Sub TM_CAJA_Tick(sender As Object, e As EventArgs) Handles TM_CAJA.Tick
        If PP.HasExited Then
            Me.Enabled = True
            txt_busca_cliente.Focus()
            carga_clientes()
            client = "ND"
            ben = "ND"
            cot = "ND"
            SeleccionaClienteToolStripMenuItem.Text = "Cliente"
            SeleccionaCotitularToolStripMenuItem.Text = "Cotitular"
            BeneficiarioToolStripMenuItem.Text = "Beneficiario"
            TM_CAJA.Enabled = False
            AppActivate(Process.GetCurrentProcess().Id)
        End If

    End Sub

    Private Sub KryptonButton2_Click(sender As Object, e As EventArgs) Handles KryptonButton2.Click
        ' Here the form is disabled before Start, while the other launchers disable it after.
        Me.Enabled = False
        PP.StartInfo.FileName = GetSetting("prendario", "keys", "init_caja", "")
        PP.StartInfo.Arguments = "DOTABOVEDA"
        PP.Start()
        TM_CAJA.Enabled = True
    End Sub

    Private Sub BeneficiarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BeneficiarioToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Returns the nombre for a CURP, reusing the parameter variable to hold the result. When no
    ''' row matches, ExecuteScalar yields Nothing, and the caption becomes the bare "Cliente -&gt;
    ''' ".
    ''' </summary>
    Private Function GetCliente(curp As String)


        Using DB As New NpgsqlConnection(conexion.driver)
            Using cmd As New NpgsqlCommand("select nombre from clientes where curp = @curp", DB)
                cmd.Parameters.AddWithValue("@curp", curp)
                DB.Open()
                curp = cmd.ExecuteScalar()
                DB.Close()
            End Using
        End Using
        Return curp
    End Function
    Private Sub SeleccionaClienteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SeleccionaClienteToolStripMenuItem.Click

    End Sub


    Private Sub SeleccionaCotitularToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SeleccionaCotitularToolStripMenuItem.Click

    End Sub

    Private Sub GRID_CLIENTES_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GRID_CLIENTES.CellContentClick

    End Sub

    Private Sub SeleccionarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SeleccionarToolStripMenuItem.Click
        ' Column 0 holds the CURP that GetCliente looks up. The same pattern fills cot and ben
        ' below.
        client = GRID_CLIENTES.SelectedRows(0).Cells(0).Value
        SeleccionaClienteToolStripMenuItem.Text = "Cliente -> " & GetCliente(client)
    End Sub

    Private Sub SeleccionarToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SeleccionarToolStripMenuItem1.Click
        cot = GRID_CLIENTES.SelectedRows(0).Cells(0).Value
        SeleccionaCotitularToolStripMenuItem.Text = "Cotitular -> " & GetCliente(cot)
    End Sub

    Private Sub SeleccionarToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles SeleccionarToolStripMenuItem2.Click
        ben = GRID_CLIENTES.SelectedRows(0).Cells(0).Value
        BeneficiarioToolStripMenuItem.Text = "Beneficiario -> " & GetCliente(ben)
    End Sub

    Private Sub EliminarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarToolStripMenuItem.Click
        ' Back to the "ND" sentinel, so menu_nuevo_contrato treats the client as not selected.
        client = "ND"
        SeleccionaClienteToolStripMenuItem.Text = "Cliente"
    End Sub

    Private Sub EliminarToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EliminarToolStripMenuItem1.Click
        cot = "ND"
        SeleccionaCotitularToolStripMenuItem.Text = "Cotitular"
    End Sub

    Private Sub EliminarToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles EliminarToolStripMenuItem2.Click
        ben = "ND"
        BeneficiarioToolStripMenuItem.Text = "Beneficiario"
    End Sub

    Private Sub TandaLanaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TandaLanaToolStripMenuItem.Click


        PP.StartInfo.FileName = "c:\dropbox\tandalana\SistemaPrendario.exe"
        ' client is passed even when it is still "ND".
        PP.StartInfo.Arguments = "NEW " & client

        PP.Start()
        Me.Enabled = False
        TM_CAJA.Enabled = True

    End Sub

    ''' <summary>
    ''' Metals sync first, then prices. Any exception from either is logged to the console as an
    ''' error, and a failure in the metals step skips the prices step for this tick.
    ''' </summary>
    Private Sub sincro_Tick(sender As Object, e As EventArgs) Handles sincro.Tick
        Try
            sincronizaMetales()
            sincronizaPrecios()
        Catch ex As Exception
            clsUniversal.PrintConsole(ex.Message, clsUniversal.typeOfLog.E)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches pending price changes for this Windows user and branch. Each price is applied to
    ''' h_prendas_nv before the REMOVE request is sent for that item. If the update throws, no
    ''' removal is sent and the item should come back on the next tick.
    ''' </summary>
    Private Sub sincronizaPrecios()
        Dim jsonPreciosResponseString As String
        Dim jsonPreciosResponse As List(Of PreciosNuevos)
        Dim wsurl As String = "http://intranet.example/class/PreciosNuevos/SELECT/"

        jsonPreciosResponseString = clsUniversal.WebRequestStringWithURL(wsurl, "{""usuario"":""" & Environment.UserName.ToUpper & """,""sucursal"":""" & GetSetting("Prendario", "keys", "sucursal", "") & """ }")
        jsonPreciosResponse = JsonConvert.DeserializeObject(Of List(Of PreciosNuevos))(jsonPreciosResponseString)

        ' A new connection is opened and closed for each item.
        For Each precio As PreciosNuevos In jsonPreciosResponse
            Using DB As New NpgsqlConnection(conexion.driver)
                Using cmd As New NpgsqlCommand("update h_prendas_nv set precio = @precio where numero = @prenda", DB)
                    cmd.Parameters.AddWithValue("@precio", precio.newprice)
                    cmd.Parameters.AddWithValue("@prenda", precio.prenda)
                    DB.Open()
                    cmd.ExecuteNonQuery()
                    DB.Close()
                End Using
            End Using
            Dim wsurlDEL As String = "http://intranet.example/class/PreciosNuevos/REMOVE/"
            Dim jsonPreciosDELResponseString As String = clsUniversal.WebRequestStringWithURL(wsurlDEL, "{""prenda"":""" & precio.prenda & """,""sucursal"":""" & GetSetting("Prendario", "keys", "sucursal", "") & """}")
            clsUniversal.PrintConsole(jsonPreciosDELResponseString & "->OK", clsUniversal.typeOfLog.N)
        Next

    End Sub
    ''' <summary>
    ''' Two requests are made: first a token, then spot prices using that token. A status of "error"
    ''' logs the service's value text. Otherwise each symbol is stored as a setting named after it.
    ''' </summary>
    Private Sub sincronizaMetales()
        Dim jsonTokenResponseString As String
        Dim jsonPriceResponseString As String
        Dim jsonTokenResponse As SPTokenResponse
        Dim jsonPriceResponse As SPPriceResponse
        Dim wsurl As String

        Dim spUsername As String = "USUARIO_DEMO"
        Dim spServiceId As String = "YOUR_SERVICE_ID"

        wsurl = "http://spotprices.example/spotprices-api/token.php?username=" & spUsername & "&service_id=" & spServiceId
        jsonTokenResponseString = clsUniversal.WebRequestStringWithURL(wsurl, Nothing)
        jsonTokenResponse = JsonConvert.DeserializeObject(Of SPTokenResponse)(jsonTokenResponseString)

        If jsonTokenResponse.status = "error" Then
            clsUniversal.PrintConsole(jsonTokenResponse.value, clsUniversal.typeOfLog.E)
        Else

            wsurl = "http://spotprices.example/spotprices-api/api_get.php?access_token=" & jsonTokenResponse.response.access_token & "&service_id=" & spServiceId

            jsonPriceResponseString = clsUniversal.WebRequestStringWithURL(wsurl, Nothing)
            jsonPriceResponse = JsonConvert.DeserializeObject(Of SPPriceResponse)(jsonPriceResponseString)

            ' The MXN entry is the divisor for every symbol. If it is absent, mxn_spot is Nothing
            ' and the first division throws, which sincro_Tick logs.
            Dim mxn_spot As SPPriceResponse.priceResponse = jsonPriceResponse.response.Find(Function(f As SPPriceResponse.priceResponse) f.symbol = "MXN")

            For Each metal As SPPriceResponse.priceResponse In jsonPriceResponse.response
                clsUniversal.PrintConsole(metal.value, clsUniversal.typeOfLog.N)
                ' Example: a value of 2.0 with MXN at 0.05 is saved as 2.0 / 0.05 * 1000 = 40000.
                ' MXN itself is always saved as 1000.
                SaveSetting("Prendario", "keys", metal.symbol, metal.value / mxn_spot.value * 1000)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Shape of the price JSON; Newtonsoft.Json maps the keys to these properties.
    ''' </summary>
    Public Class SPPriceResponse
        Public Property status As String
        Public Property response As List(Of priceResponse)
        Public Class priceResponse
            Public Property symbol As String
            Public Property value As Double
        End Class
    End Class
    ''' <summary>
    ''' Shape of the token JSON. value carries the message when status is "error", and
    ''' response.access_token feeds the price request.
    ''' </summary>
    Public Class SPTokenResponse
        Public Property status As String
        Public Property value As String
        Public Property response As tokenResponse
        Public Class tokenResponse
            Public Property fecha As DateTime
            Public Property vigencia As DateTime
            Public Property access_token As String
        End Class
    End Class

    ''' <summary>
    ''' One pending price change. sincronizaPrecios reads only newprice and prenda.
    ''' </summary>
    Public Class PreciosNuevos
        Public Property usuario As String
        Public Property newprice As Double
        Public Property prenda As String
    End Class

    Private Sub PictureBox1_DoubleClick(sender As Object, e As EventArgs) Handles PictureBox1.DoubleClick
        frm_consola.Show()
    End Sub

    ''' <summary>
    ''' Every size change flips sincro on or off. An even number of resizes therefore leaves the
    ''' sync timer as it was, and an odd number inverts it.
    ''' </summary>
    Private Sub frm_consola_SizeChanged(sender As Object, e As EventArgs)
        If sincro.Enabled Then
            sincro.Enabled = False
        Else
            sincro.Enabled = True
        End If


    End Sub
End Class
