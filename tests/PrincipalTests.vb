''' <summary>The main window's jobs, as a user runs them.</summary>
Public Class PrincipalTests
    Private Const JUAN As String = "PEGJ800101HDFRRN01"
    Private Const MARIA As String = "ONEM900202MDFRRR02"

    Public Sub New()
        Prepara()
        Cliente(JUAN, "JUAN PEREZ GARCIA")
        ' The apostrophe in this name is what the filter test searches for.
        Cliente(MARIA, "MARIA O'NEIL")
    End Sub

    Private Shared Sub Contrato(numero As Integer, sucursal As String, curp As String, Optional fecha As String = "today", Optional anterior As Integer = 0, Optional usuario As String = Nothing)
        ' Copies curp and nombre from clientes, so a curp with no client inserts nothing; fecha is
        ' cast to date, so PostgreSQL words such as today and yesterday work, and usuario defaults
        ' to the Windows user.
        Sql("insert into contrato_cliente (contrato, sucursal, curp, nombre, prestamo, vencimiento, fecha, anterior, usuario) " &
            "select @p0, @p1, curp, nombre, 1500, current_date + 30, @p2::date, @p3, @p4 from clientes where curp = @p5",
            numero, sucursal, fecha, anterior, If(usuario, Ayuda.Usuario), curp)
    End Sub

    Private Shared Sub Selecciona(f As principal, fila As Integer)
        ' Only marks the row as selected; the menu items then act on the selection, as the tests
        ' below show.
        f.GRID_CLIENTES.Rows(fila).Selected = True
    End Sub

    ''' <summary>The row of the client shown in the grid under that curp.</summary>
    Private Shared Function Fila(f As principal, curp As String) As Integer
        ' Searches by the ID cell (column 0), so no test depends on the grid's row order.
        Return f.GRID_CLIENTES.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value = curp).Index
    End Function

    <Fact>
    Public Sub Abre_la_ventana_con_titulo_clientes_opciones_y_consola()
        ' Prepara deletes this opt folder, so each test starts without option buttons; a .CMD file
        ' with a .png of the same name should give a button named after the file, with its text in
        ' upper case and that image.
        Dim opt As String = Path.Combine(Application.StartupPath, "opt")
        Directory.CreateDirectory(opt)
        File.WriteAllText(Path.Combine(opt, "corte.CMD"), "")
        Call New Drawing.Bitmap(8, 8).Save(Path.Combine(opt, "corte.CMD.png"))
        Using f As principal = Abre()
            Assert.Equal(Usuario & " | SUC01", f.Text)
            Assert.Equal(2, f.GRID_CLIENTES.Rows.Count)
            Assert.Equal("ID", f.GRID_CLIENTES.Columns(0).Name)
            Assert.Equal(DataGridViewAutoSizeColumnMode.Fill, f.GRID_CLIENTES.Columns("NOMBRE").AutoSizeMode)
            Assert.Equal("CORTE", f.FlowLayoutPanel1.Controls("corte").Text)
            Assert.Equal(8, CType(f.FlowLayoutPanel1.Controls("corte"), Button).Image.Width)
            Assert.False(clsUniversal.Consola.FindForm().Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Filtra_clientes_por_nombre_con_comillas()
        Using f As principal = Abre()
            ' Lower-case text with an apostrophe still matches exactly one client, so the filter
            ' ignores case and copes with the quote.
            f.txt_busca_cliente.Text = "o'ne"
            Assert.Equal(1, f.GRID_CLIENTES.Rows.Count)
            Assert.Equal("MARIA O'NEIL", f.GRID_CLIENTES.Rows(0).Cells("NOMBRE").Value)
        End Using
    End Sub

    <Fact>
    Public Sub Enter_y_clic_derecho_abren_el_menu_del_cliente()
        Using f As principal = Abre()
            Tecla(f, ChrW(Keys.Enter))
            Assert.True(f.ContextMenuStrip1.Visible)
            f.ContextMenuStrip1.Close()
            ' Cell in column 1 of row 1; the right click 5 pixels inside it goes through the
            ' KryptonDataGridView override, which raises the row's context-menu request, and the
            ' row must end up selected with the menu shown.
            Dim celda As Drawing.Rectangle = f.GRID_CLIENTES.GetCellDisplayRectangle(1, 1, False)
            Dispara(f.GRID_CLIENTES, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, celda.X + 5, celda.Y + 5, 0))
            Assert.True(f.GRID_CLIENTES.Rows(1).Selected)
            Assert.True(f.ContextMenuStrip1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Contrato_por_codigo_de_esta_sucursal_abre_su_kardex()
        ' Contract codes are the branch plus the number in hexadecimal: SUC01 followed by 1A gives
        ' contract 26, whose kardex pren_cont opens while the window stays disabled.
        Using f As principal = Abre(), d As New Dialogos("SUC011A")
            Tecla(f, ChrW(Keys.Escape))
            Assert.Equal({"contrato"}, d.Mensajes)
            Assert.True(Espera(Function() Corridas().Length > 0))
            Assert.Equal({"pren_cont [kardex] [26]"}, Corridas())
            Assert.False(f.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Contrato_por_codigo_corto_no_hace_nada()
        ' A code that is only the branch has no number after it, so there is one prompt, no run,
        ' and the window stays enabled.
        Using f As principal = Abre(), d As New Dialogos("SUC01")
            Tecla(f, ChrW(Keys.Escape))
            Assert.Single(d.Mensajes)
            Assert.True(f.Enabled)
            Assert.Empty(Corridas())
        End Using
    End Sub

    <Fact>
    Public Sub Contrato_de_otra_sucursal_se_importa_y_abre_el_nuevo()
        ' Contract 255 of SUC02 is the one that the code suc02ff names (FF is 255); contract 7 of
        ' SUC01 already exists.
        Contrato(7, "SUC01", JUAN)
        Contrato(255, "SUC02", MARIA)
        ' The answers are the code in lower case, Yes to importing, then OK to the notice; the
        ' imported contract becomes 256, shown as SUC01-100 (100 in hexadecimal) and opened in the
        ' kardex.
        Using f As principal = Abre(), d As New Dialogos("suc02ff", "Yes", "")
            Tecla(f, ChrW(Keys.Escape))
            Assert.Equal({"contrato", "Este Contrato Pertencece a otra sucursal, desea importarlo?", "Su nuevo contrato es: SUC01-100"}, d.Mensajes)
            Assert.True(Espera(Function() Corridas().Length > 0))
            Assert.Equal({"pren_cont [kardex] [256]"}, Corridas())
        End Using
    End Sub

    <Fact>
    Public Sub Contrato_de_otra_sucursal_que_no_existe_no_se_encuentra()
        ' No contract 255 exists in SUC02 here, so after Yes the import reports it as not found
        ' and nothing runs.
        Using f As principal = Abre(), d As New Dialogos("SUC02FF", "Yes", "", "")
            Tecla(f, ChrW(Keys.Escape))
            Assert.Equal({"contrato", "Este Contrato Pertencece a otra sucursal, desea importarlo?", "contrato no encontrato"}, d.Mensajes)
            Assert.True(f.Enabled)
            Assert.Empty(Corridas())
        End Using
    End Sub

    <Fact>
    Public Sub Selecciona_y_elimina_cliente_cotitular_y_beneficiario()
        Using f As principal = Abre()
            Selecciona(f, Fila(f, JUAN))
            ' The first two items set JUAN as client and as cotitular; the third, after MARIA is
            ' selected, sets her as beneficiary, and each menu label then shows the chosen name.
            f.SeleccionarToolStripMenuItem.PerformClick()
            f.SeleccionarToolStripMenuItem1.PerformClick()
            Selecciona(f, Fila(f, MARIA))
            f.SeleccionarToolStripMenuItem2.PerformClick()
            Assert.Equal("Cliente -> JUAN PEREZ GARCIA", f.SeleccionaClienteToolStripMenuItem.Text)
            Assert.Equal("Cotitular -> JUAN PEREZ GARCIA", f.SeleccionaCotitularToolStripMenuItem.Text)
            Assert.Equal("Beneficiario -> MARIA O'NEIL", f.BeneficiarioToolStripMenuItem.Text)
            ' Removing the cotitular puts its label back to the bare word.
            f.EliminarToolStripMenuItem1.PerformClick()
            Assert.Equal("Cotitular", f.SeleccionaCotitularToolStripMenuItem.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Nuevo_contrato_pregunta_por_lo_que_falta_y_corre_pren_cont()
        Using f As principal = Abre(), d As New Dialogos("Yes")
            Selecciona(f, Fila(f, JUAN))
            f.SeleccionarToolStripMenuItem.PerformClick()
            Selecciona(f, Fila(f, MARIA))
            f.SeleccionarToolStripMenuItem2.PerformClick()
            ' Only the cotitular is missing, so one question comes up; after Yes, pren_cont gets
            ' the client's curp, the beneficiary's curp and ND for the missing cotitular.
            f.menu_nuevo_contrato.PerformClick()
            Assert.Equal({"NO HAS SELECCIONADO COTITULAR, DESEAS CONTINUAR?"}, d.Mensajes)
            Assert.True(Espera(Function() Corridas().Length > 0))
            Assert.Equal({"pren_cont [new] [" & JUAN & "|" & MARIA & "|ND]"}, Corridas())
        End Using
    End Sub

    <Fact>
    Public Sub Nuevo_contrato_sin_cliente_o_sin_seguir_no_corre_nada()
        ' The answers in order are OK to the no-client notice, Yes to going on without a
        ' cotitular, and No to going on without a beneficiary, which stops the run.
        Using f As principal = Abre(), d As New Dialogos("", "Yes", "No")
            f.menu_nuevo_contrato.PerformClick()
            Selecciona(f, 0)
            f.SeleccionarToolStripMenuItem.PerformClick()
            f.menu_nuevo_contrato.PerformClick()
            Assert.Equal({"NO HAS SELECCIONADO UN CLIENTE", "NO HAS SELECCIONADO COTITULAR, DESEAS CONTINUAR?", "NO HAS SELECCIONADO BENEFICIARIO, DESEAS CONTINUAR?"}, d.Mensajes)
            Assert.True(f.Enabled)
            Assert.Empty(Corridas())
        End Using
    End Sub

    <Fact>
    Public Sub Kardex_del_cliente_abre_su_primer_contrato()
        Contrato(12, "SUC01", JUAN)
        ' Inserted after contract 12, yet the kardex must open 10, so the lowest number is taken
        ' rather than the first one inserted.
        Contrato(10, "SUC01", JUAN)
        Using f As principal = Abre()
            Selecciona(f, Fila(f, JUAN))
            f.mnu_kardex.PerformClick()
            Assert.True(Espera(Function() Corridas().Length > 0))
            Assert.Equal({"pren_cont [kardex] [10]"}, Corridas())
        End Using
    End Sub

    <Fact>
    Public Sub Kardex_de_cliente_sin_contratos_lo_dice()
        ' No answers are queued, so the notice is simply closed with OK and its text is kept.
        Using f As principal = Abre(), d As New Dialogos()
            Selecciona(f, Fila(f, MARIA))
            f.mnu_kardex.PerformClick()
            Assert.Equal({"No hay Contratos"}, d.Mensajes)
            Assert.True(f.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Vender_corre_Venta_con_nombre_y_curp()
        Using f As principal = Abre()
            Selecciona(f, Fila(f, JUAN))
            f.mnu_vender.PerformClick()
            Assert.True(Espera(Function() Corridas().Length > 0))
            Assert.Equal({"Venta [VENTA] [JUAN PEREZ GARCIA] [" & JUAN & "]"}, Corridas())
            Assert.False(f.Enabled)
        End Using
    End Sub

    <Theory>
    <InlineData("KryptonButton1", "pren_clientes [add]")>
    <InlineData("KryptonButton2", "init_caja [DOTABOVEDA]")>
    Public Sub Botones_de_cliente_nuevo_y_de_dotacion_corren_su_programa(boton As String, corrida As String)
        Using f As principal = Abre()
            ' Find with True searches child controls at every depth.
            CType(f.Controls.Find(boton, True)(0), Button).PerformClick()
            Assert.False(f.Enabled)
            Assert.True(Espera(Function() Corridas().Length > 0))
            Assert.Equal({corrida}, Corridas())
        End Using
    End Sub

    <Fact>
    Public Sub Inicio_del_dia_corre_init_caja_una_vez_al_dia()
        ' A start date of yesterday makes opening the window run init_caja INICIO with the window
        ' disabled; the second opening, with init_caja pointed at a missing file, must leave the
        ' window enabled.
        SaveSetting("Prendario", "keys", "inicio", Now.AddDays(-1).ToString("yyyy-MM-dd"))
        Using f As principal = Abre()
            Assert.False(f.Enabled)
            Assert.True(Espera(Function() Corridas().Length > 0))
            Assert.Equal({"init_caja [INICIO]"}, Corridas())
        End Using
        SaveSetting("Prendario", "keys", "init_caja", Path.Combine(Carpeta, "no_existe"))
        Using f As principal = Abre()
            Assert.True(f.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Al_terminar_el_programa_vuelve_la_ventana_y_se_limpia()
        Using f As principal = Abre()
            Selecciona(f, Fila(f, JUAN))
            f.SeleccionarToolStripMenuItem.PerformClick()
            f.mnu_vender.PerformClick()
            Assert.False(f.Enabled)
            ' Added while Venta runs; when the run ends, the window must re-enable, reload the
            ' grid to three clients and clear the chosen client.
            Cliente("NUEV010101HDFRRR03", "NUEVO CLIENTE")
            ' Waits up to 10 seconds, longer than Espera's default of 8.
            Assert.True(Espera(Function() f.Enabled, 10))
            Assert.Equal(3, f.GRID_CLIENTES.Rows.Count)
            Assert.Equal("Cliente", f.SeleccionaClienteToolStripMenuItem.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Listas_del_dia_solo_de_hoy_de_este_usuario_y_estatus()
        Contrato(26, "SUC01", JUAN)
        Contrato(27, "SUC01", JUAN, "yesterday")
        ' Each contract tests one filter of the empeños list: 26 is today's and this user's, 27 is
        ' yesterday's, 28 renews 26 (anterior is set) and 29 belongs to another user; only 26,
        ' code SUC011A, is listed.
        Contrato(28, "SUC01", JUAN, anterior:=26)
        Contrato(29, "SUC01", JUAN, usuario:="OTRO")
        Dim historico As String = "insert into {0} (contrato, nombre, prestamo, vencimiento, siguiente, fecha_mov, mov_user, n_estatus) values (@p0, 'JUAN', 1, current_date, @p1, current_date + @p2, @p3, @p4)"
        For Each tabla As String In {"chistorico_cliente", "chistorico_cliente_liq"}
            ' Both history tables get the same rows, and each list must keep only today's moves by
            ' this user with its status: 26 REFRENDO shows with next contract 42 (SUC012A), 27
            ' DESEMPEÑO goes to liquidations with 43 (SUC012B), and 28, moved yesterday, and 29,
            ' moved by OTRO, are left out.
            Sql(String.Format(historico, tabla), 26, 42, 0, Usuario, "REFRENDO")
            Sql(String.Format(historico, tabla), 27, 43, 0, Usuario, "DESEMPEÑO")
            Sql(String.Format(historico, tabla), 28, 44, -1, Usuario, "REFRENDO")
            Sql(String.Format(historico, tabla), 29, 45, 0, "OTRO", "DESEMPEÑO")
        Next
        ' Only P1 was sold today; P2 was sold yesterday and P3 is still available.
        Sql("insert into h_prendas_nv values ('P1', 'ORO', 'ANILLO', 'VENDIDO', current_date, @p0), ('P2', 'ORO', 'ARETES', 'VENDIDO', current_date - 1, @p0), ('P3', 'ORO', 'CADENA', 'DISPONIBLE', current_date, @p0)", Usuario)
        Using f As principal = Abre()
            ' Each tab is selected in turn, and the grids are checked only after all four
            ' selections.
            f.TabControl1.SelectedTab = f.tb_empenios
            f.TabControl1.SelectedTab = f.tb_refrendos
            f.TabControl1.SelectedTab = f.tb_liquidaciones
            f.TabControl1.SelectedTab = f.tb_ventas
            Assert.Equal({"SUC011A"}, f.GRID_EMPENIOS.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("CONTRATO").Value))
            Assert.Equal({"SUC011A|SUC012A"}, f.GRID_REFRENDOS.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("CONTRATO").Value & "|" & r.Cells("SIGUIENTE").Value))
            Assert.Equal({"SUC011B|SUC012B"}, f.GRID_LIQUIDACION.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("CONTRATO").Value & "|" & r.Cells("SIGUIENTE").Value))
            Assert.Equal({"P1"}, f.grid_ventas.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("NUMERO").Value))
        End Using
    End Sub

    <Fact>
    Public Sub Boton_de_opcion_corre_su_CMD()
        Dim opt As String = Path.Combine(Application.StartupPath, "opt")
        Dim cmd As String = Path.Combine(opt, "respaldo.CMD")
        Directory.CreateDirectory(opt)
        ' A shell script that appends respaldo to programa.log, so Corridas records its run; chmod
        ' makes it executable.
        File.WriteAllText(cmd, "#!/bin/sh" & vbLf & "echo respaldo >> " & Path.Combine(Carpeta, "programa.log") & vbLf)
        Process.Start("chmod", "+x " & cmd).WaitForExit()
        Using f As principal = Abre()
            f.TabControl1.SelectedTab = f.tb_opciones
            CType(f.FlowLayoutPanel1.Controls("respaldo"), Button).PerformClick()
            Assert.False(f.Enabled)
            Assert.True(Espera(Function() Corridas().Length > 0))
            Assert.Equal({"respaldo"}, Corridas())
        End Using
    End Sub

    <Fact>
    Public Sub TandaLana_con_ruta_de_Windows_falla_y_la_ventana_sigue()
        Using f As principal = Abre()
            ' The item's Windows path can't be started here, so PerformClick passes the
            ' Win32Exception out, and the window must stay enabled.
            Assert.Throws(Of ComponentModel.Win32Exception)(Sub() f.TandaLanaToolStripMenuItem.PerformClick())
            Assert.True(f.Enabled)
        End Using
    End Sub
End Class
