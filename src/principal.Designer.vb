<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class principal
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(principal))
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tb_principal = New System.Windows.Forms.TabPage()
        Me.GRID_CLIENTES = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.main_text = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonButton2 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonButton1 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txt_busca_cliente = New System.Windows.Forms.TextBox()
        Me.tb_empenios = New System.Windows.Forms.TabPage()
        Me.GRID_EMPENIOS = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.tb_refrendos = New System.Windows.Forms.TabPage()
        Me.GRID_REFRENDOS = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.tb_liquidaciones = New System.Windows.Forms.TabPage()
        Me.GRID_LIQUIDACION = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.tb_ventas = New System.Windows.Forms.TabPage()
        Me.grid_ventas = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.tb_abonos = New System.Windows.Forms.TabPage()
        Me.GRID_ABONOS = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.tb_opciones = New System.Windows.Forms.TabPage()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SeleccionaClienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeleccionarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeleccionaCotitularToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeleccionarToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminarToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeneficiarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeleccionarToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminarToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_nuevo_contrato = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_kardex = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_vender = New System.Windows.Forms.ToolStripMenuItem()
        Me.TandaLanaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TM_CAJA = New System.Windows.Forms.Timer(Me.components)
        Me.sincro = New System.Windows.Forms.Timer(Me.components)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tb_principal.SuspendLayout()
        CType(Me.GRID_CLIENTES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.main_text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.main_text.SuspendLayout()
        Me.tb_empenios.SuspendLayout()
        CType(Me.GRID_EMPENIOS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tb_refrendos.SuspendLayout()
        CType(Me.GRID_REFRENDOS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tb_liquidaciones.SuspendLayout()
        CType(Me.GRID_LIQUIDACION, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tb_ventas.SuspendLayout()
        CType(Me.grid_ventas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tb_abonos.SuspendLayout()
        CType(Me.GRID_ABONOS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tb_opciones.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.Panel2)
        Me.KryptonPanel1.Controls.Add(Me.Panel1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Padding = New System.Windows.Forms.Padding(15)
        Me.KryptonPanel1.Size = New System.Drawing.Size(1181, 565)
        Me.KryptonPanel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TabControl1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(15, 115)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1151, 435)
        Me.Panel2.TabIndex = 5
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tb_principal)
        Me.TabControl1.Controls.Add(Me.tb_empenios)
        Me.TabControl1.Controls.Add(Me.tb_refrendos)
        Me.TabControl1.Controls.Add(Me.tb_liquidaciones)
        Me.TabControl1.Controls.Add(Me.tb_ventas)
        Me.TabControl1.Controls.Add(Me.tb_abonos)
        Me.TabControl1.Controls.Add(Me.tb_opciones)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ImageList = Me.ImageList1
        Me.TabControl1.ItemSize = New System.Drawing.Size(174, 64)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1151, 435)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabControl1.TabIndex = 0
        '
        'tb_principal
        '
        Me.tb_principal.Controls.Add(Me.GRID_CLIENTES)
        Me.tb_principal.Controls.Add(Me.main_text)
        Me.tb_principal.ImageKey = "home.png"
        Me.tb_principal.Location = New System.Drawing.Point(4, 68)
        Me.tb_principal.Name = "tb_principal"
        Me.tb_principal.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_principal.Size = New System.Drawing.Size(1143, 363)
        Me.tb_principal.TabIndex = 5
        Me.tb_principal.Text = "PRINCIPAL"
        Me.tb_principal.UseVisualStyleBackColor = True
        '
        'GRID_CLIENTES
        '
        Me.GRID_CLIENTES.AllowUserToAddRows = False
        Me.GRID_CLIENTES.AllowUserToDeleteRows = False
        Me.GRID_CLIENTES.AllowUserToResizeColumns = False
        Me.GRID_CLIENTES.AllowUserToResizeRows = False
        Me.GRID_CLIENTES.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRID_CLIENTES.Location = New System.Drawing.Point(3, 64)
        Me.GRID_CLIENTES.MultiSelect = False
        Me.GRID_CLIENTES.Name = "GRID_CLIENTES"
        Me.GRID_CLIENTES.ReadOnly = True
        Me.GRID_CLIENTES.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GRID_CLIENTES.Size = New System.Drawing.Size(1137, 296)
        Me.GRID_CLIENTES.StateCommon.Background.Color1 = System.Drawing.Color.White
        Me.GRID_CLIENTES.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.GRID_CLIENTES.TabIndex = 3
        '
        'main_text
        '
        Me.main_text.Controls.Add(Me.KryptonButton2)
        Me.main_text.Controls.Add(Me.KryptonButton1)
        Me.main_text.Controls.Add(Me.txt_busca_cliente)
        Me.main_text.Dock = System.Windows.Forms.DockStyle.Top
        Me.main_text.Location = New System.Drawing.Point(3, 3)
        Me.main_text.Name = "main_text"
        Me.main_text.Padding = New System.Windows.Forms.Padding(10)
        Me.main_text.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom3
        Me.main_text.Size = New System.Drawing.Size(1137, 61)
        Me.main_text.TabIndex = 0
        '
        'KryptonButton2
        '
        Me.KryptonButton2.Dock = System.Windows.Forms.DockStyle.Right
        Me.KryptonButton2.Location = New System.Drawing.Point(992, 10)
        Me.KryptonButton2.Name = "KryptonButton2"
        Me.KryptonButton2.Size = New System.Drawing.Size(135, 41)
        Me.KryptonButton2.TabIndex = 2
        Me.KryptonButton2.Values.Image = My.Resources.Resources._1328296019_cur_dollar
        Me.KryptonButton2.Values.Text = ""
        '
        'KryptonButton1
        '
        Me.KryptonButton1.Location = New System.Drawing.Point(431, 10)
        Me.KryptonButton1.Name = "KryptonButton1"
        Me.KryptonButton1.Size = New System.Drawing.Size(41, 40)
        Me.KryptonButton1.TabIndex = 1
        Me.KryptonButton1.Values.Image = My.Resources.Resources.add_32
        Me.KryptonButton1.Values.Text = ""
        '
        'txt_busca_cliente
        '
        Me.txt_busca_cliente.BackColor = System.Drawing.Color.White
        Me.txt_busca_cliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_busca_cliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_busca_cliente.Location = New System.Drawing.Point(20, 16)
        Me.txt_busca_cliente.Name = "txt_busca_cliente"
        Me.txt_busca_cliente.Size = New System.Drawing.Size(405, 29)
        Me.txt_busca_cliente.TabIndex = 0
        '
        'tb_empenios
        '
        Me.tb_empenios.Controls.Add(Me.GRID_EMPENIOS)
        Me.tb_empenios.ImageKey = "money.png"
        Me.tb_empenios.Location = New System.Drawing.Point(4, 68)
        Me.tb_empenios.Name = "tb_empenios"
        Me.tb_empenios.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_empenios.Size = New System.Drawing.Size(1143, 363)
        Me.tb_empenios.TabIndex = 0
        Me.tb_empenios.Text = "EMPEÑOS"
        Me.tb_empenios.UseVisualStyleBackColor = True
        '
        'GRID_EMPENIOS
        '
        Me.GRID_EMPENIOS.AllowUserToAddRows = False
        Me.GRID_EMPENIOS.AllowUserToDeleteRows = False
        Me.GRID_EMPENIOS.AllowUserToResizeColumns = False
        Me.GRID_EMPENIOS.AllowUserToResizeRows = False
        Me.GRID_EMPENIOS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRID_EMPENIOS.Location = New System.Drawing.Point(3, 3)
        Me.GRID_EMPENIOS.MultiSelect = False
        Me.GRID_EMPENIOS.Name = "GRID_EMPENIOS"
        Me.GRID_EMPENIOS.ReadOnly = True
        Me.GRID_EMPENIOS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GRID_EMPENIOS.Size = New System.Drawing.Size(1137, 357)
        Me.GRID_EMPENIOS.StateCommon.Background.Color1 = System.Drawing.Color.White
        Me.GRID_EMPENIOS.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.GRID_EMPENIOS.TabIndex = 4
        '
        'tb_refrendos
        '
        Me.tb_refrendos.Controls.Add(Me.GRID_REFRENDOS)
        Me.tb_refrendos.ImageKey = "receipt.png"
        Me.tb_refrendos.Location = New System.Drawing.Point(4, 68)
        Me.tb_refrendos.Name = "tb_refrendos"
        Me.tb_refrendos.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_refrendos.Size = New System.Drawing.Size(1143, 363)
        Me.tb_refrendos.TabIndex = 1
        Me.tb_refrendos.Text = "REFRENDOS"
        Me.tb_refrendos.UseVisualStyleBackColor = True
        '
        'GRID_REFRENDOS
        '
        Me.GRID_REFRENDOS.AllowUserToAddRows = False
        Me.GRID_REFRENDOS.AllowUserToDeleteRows = False
        Me.GRID_REFRENDOS.AllowUserToResizeColumns = False
        Me.GRID_REFRENDOS.AllowUserToResizeRows = False
        Me.GRID_REFRENDOS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRID_REFRENDOS.Location = New System.Drawing.Point(3, 3)
        Me.GRID_REFRENDOS.MultiSelect = False
        Me.GRID_REFRENDOS.Name = "GRID_REFRENDOS"
        Me.GRID_REFRENDOS.ReadOnly = True
        Me.GRID_REFRENDOS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GRID_REFRENDOS.Size = New System.Drawing.Size(1137, 357)
        Me.GRID_REFRENDOS.StateCommon.Background.Color1 = System.Drawing.Color.White
        Me.GRID_REFRENDOS.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.GRID_REFRENDOS.TabIndex = 5
        '
        'tb_liquidaciones
        '
        Me.tb_liquidaciones.Controls.Add(Me.GRID_LIQUIDACION)
        Me.tb_liquidaciones.ImageKey = "check.png"
        Me.tb_liquidaciones.Location = New System.Drawing.Point(4, 68)
        Me.tb_liquidaciones.Name = "tb_liquidaciones"
        Me.tb_liquidaciones.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_liquidaciones.Size = New System.Drawing.Size(1143, 363)
        Me.tb_liquidaciones.TabIndex = 2
        Me.tb_liquidaciones.Text = "LIQUIDACIONES"
        Me.tb_liquidaciones.UseVisualStyleBackColor = True
        '
        'GRID_LIQUIDACION
        '
        Me.GRID_LIQUIDACION.AllowUserToAddRows = False
        Me.GRID_LIQUIDACION.AllowUserToDeleteRows = False
        Me.GRID_LIQUIDACION.AllowUserToResizeColumns = False
        Me.GRID_LIQUIDACION.AllowUserToResizeRows = False
        Me.GRID_LIQUIDACION.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRID_LIQUIDACION.Location = New System.Drawing.Point(3, 3)
        Me.GRID_LIQUIDACION.MultiSelect = False
        Me.GRID_LIQUIDACION.Name = "GRID_LIQUIDACION"
        Me.GRID_LIQUIDACION.ReadOnly = True
        Me.GRID_LIQUIDACION.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GRID_LIQUIDACION.Size = New System.Drawing.Size(1137, 357)
        Me.GRID_LIQUIDACION.StateCommon.Background.Color1 = System.Drawing.Color.White
        Me.GRID_LIQUIDACION.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.GRID_LIQUIDACION.TabIndex = 6
        '
        'tb_ventas
        '
        Me.tb_ventas.Controls.Add(Me.grid_ventas)
        Me.tb_ventas.ImageKey = "credit.png"
        Me.tb_ventas.Location = New System.Drawing.Point(4, 68)
        Me.tb_ventas.Name = "tb_ventas"
        Me.tb_ventas.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_ventas.Size = New System.Drawing.Size(1143, 363)
        Me.tb_ventas.TabIndex = 3
        Me.tb_ventas.Text = "VENTAS"
        Me.tb_ventas.UseVisualStyleBackColor = True
        '
        'grid_ventas
        '
        Me.grid_ventas.AllowUserToAddRows = False
        Me.grid_ventas.AllowUserToDeleteRows = False
        Me.grid_ventas.AllowUserToResizeColumns = False
        Me.grid_ventas.AllowUserToResizeRows = False
        Me.grid_ventas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grid_ventas.Location = New System.Drawing.Point(3, 3)
        Me.grid_ventas.MultiSelect = False
        Me.grid_ventas.Name = "grid_ventas"
        Me.grid_ventas.ReadOnly = True
        Me.grid_ventas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid_ventas.Size = New System.Drawing.Size(1137, 357)
        Me.grid_ventas.StateCommon.Background.Color1 = System.Drawing.Color.White
        Me.grid_ventas.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.grid_ventas.TabIndex = 7
        '
        'tb_abonos
        '
        Me.tb_abonos.Controls.Add(Me.GRID_ABONOS)
        Me.tb_abonos.ImageKey = "abono.png"
        Me.tb_abonos.Location = New System.Drawing.Point(4, 68)
        Me.tb_abonos.Name = "tb_abonos"
        Me.tb_abonos.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_abonos.Size = New System.Drawing.Size(1143, 363)
        Me.tb_abonos.TabIndex = 4
        Me.tb_abonos.Text = "ABONOS"
        Me.tb_abonos.UseVisualStyleBackColor = True
        '
        'GRID_ABONOS
        '
        Me.GRID_ABONOS.AllowUserToAddRows = False
        Me.GRID_ABONOS.AllowUserToDeleteRows = False
        Me.GRID_ABONOS.AllowUserToResizeColumns = False
        Me.GRID_ABONOS.AllowUserToResizeRows = False
        Me.GRID_ABONOS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRID_ABONOS.Location = New System.Drawing.Point(3, 3)
        Me.GRID_ABONOS.MultiSelect = False
        Me.GRID_ABONOS.Name = "GRID_ABONOS"
        Me.GRID_ABONOS.ReadOnly = True
        Me.GRID_ABONOS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GRID_ABONOS.Size = New System.Drawing.Size(1137, 357)
        Me.GRID_ABONOS.StateCommon.Background.Color1 = System.Drawing.Color.White
        Me.GRID_ABONOS.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.GRID_ABONOS.TabIndex = 6
        '
        'tb_opciones
        '
        Me.tb_opciones.Controls.Add(Me.FlowLayoutPanel1)
        Me.tb_opciones.ImageKey = "options.png"
        Me.tb_opciones.Location = New System.Drawing.Point(4, 68)
        Me.tb_opciones.Name = "tb_opciones"
        Me.tb_opciones.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_opciones.Size = New System.Drawing.Size(1143, 363)
        Me.tb_opciones.TabIndex = 6
        Me.tb_opciones.Text = "OPCIONES"
        Me.tb_opciones.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1137, 357)
        Me.FlowLayoutPanel1.TabIndex = 2
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "money.png")
        Me.ImageList1.Images.SetKeyName(1, "receipt.png")
        Me.ImageList1.Images.SetKeyName(2, "check.png")
        Me.ImageList1.Images.SetKeyName(3, "home.png")
        Me.ImageList1.Images.SetKeyName(4, "credit.png")
        Me.ImageList1.Images.SetKeyName(5, "abono.png")
        Me.ImageList1.Images.SetKeyName(6, "options.png")
        Me.ImageList1.Images.SetKeyName(7, "1328296019_cur_dollar.png")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(15, 15)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1151, 100)
        Me.Panel1.TabIndex = 3
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox1.Image = My.Resources.Resources.LM
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(353, 100)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeleccionaClienteToolStripMenuItem, Me.SeleccionaCotitularToolStripMenuItem, Me.BeneficiarioToolStripMenuItem, Me.menu_nuevo_contrato, Me.mnu_kardex, Me.mnu_vender, Me.TandaLanaToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(204, 270)
        '
        'SeleccionaClienteToolStripMenuItem
        '
        Me.SeleccionaClienteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeleccionarToolStripMenuItem, Me.EliminarToolStripMenuItem})
        Me.SeleccionaClienteToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeleccionaClienteToolStripMenuItem.Name = "SeleccionaClienteToolStripMenuItem"
        Me.SeleccionaClienteToolStripMenuItem.Size = New System.Drawing.Size(203, 38)
        Me.SeleccionaClienteToolStripMenuItem.Text = "Cliente"
        '
        'SeleccionarToolStripMenuItem
        '
        Me.SeleccionarToolStripMenuItem.Name = "SeleccionarToolStripMenuItem"
        Me.SeleccionarToolStripMenuItem.Size = New System.Drawing.Size(161, 24)
        Me.SeleccionarToolStripMenuItem.Text = "Seleccionar"
        '
        'EliminarToolStripMenuItem
        '
        Me.EliminarToolStripMenuItem.Name = "EliminarToolStripMenuItem"
        Me.EliminarToolStripMenuItem.Size = New System.Drawing.Size(161, 24)
        Me.EliminarToolStripMenuItem.Text = "Eliminar"
        '
        'SeleccionaCotitularToolStripMenuItem
        '
        Me.SeleccionaCotitularToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeleccionarToolStripMenuItem1, Me.EliminarToolStripMenuItem1})
        Me.SeleccionaCotitularToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeleccionaCotitularToolStripMenuItem.Name = "SeleccionaCotitularToolStripMenuItem"
        Me.SeleccionaCotitularToolStripMenuItem.Size = New System.Drawing.Size(203, 38)
        Me.SeleccionaCotitularToolStripMenuItem.Text = "Cotitular"
        '
        'SeleccionarToolStripMenuItem1
        '
        Me.SeleccionarToolStripMenuItem1.Name = "SeleccionarToolStripMenuItem1"
        Me.SeleccionarToolStripMenuItem1.Size = New System.Drawing.Size(161, 24)
        Me.SeleccionarToolStripMenuItem1.Text = "Seleccionar"
        '
        'EliminarToolStripMenuItem1
        '
        Me.EliminarToolStripMenuItem1.Name = "EliminarToolStripMenuItem1"
        Me.EliminarToolStripMenuItem1.Size = New System.Drawing.Size(161, 24)
        Me.EliminarToolStripMenuItem1.Text = "Eliminar"
        '
        'BeneficiarioToolStripMenuItem
        '
        Me.BeneficiarioToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeleccionarToolStripMenuItem2, Me.EliminarToolStripMenuItem2})
        Me.BeneficiarioToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BeneficiarioToolStripMenuItem.Name = "BeneficiarioToolStripMenuItem"
        Me.BeneficiarioToolStripMenuItem.Size = New System.Drawing.Size(203, 38)
        Me.BeneficiarioToolStripMenuItem.Text = "Beneficiario"
        '
        'SeleccionarToolStripMenuItem2
        '
        Me.SeleccionarToolStripMenuItem2.Name = "SeleccionarToolStripMenuItem2"
        Me.SeleccionarToolStripMenuItem2.Size = New System.Drawing.Size(161, 24)
        Me.SeleccionarToolStripMenuItem2.Text = "Seleccionar"
        '
        'EliminarToolStripMenuItem2
        '
        Me.EliminarToolStripMenuItem2.Name = "EliminarToolStripMenuItem2"
        Me.EliminarToolStripMenuItem2.Size = New System.Drawing.Size(161, 24)
        Me.EliminarToolStripMenuItem2.Text = "Eliminar"
        '
        'menu_nuevo_contrato
        '
        Me.menu_nuevo_contrato.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.menu_nuevo_contrato.Image = My.Resources.Resources._1328295919_doc_new
        Me.menu_nuevo_contrato.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.menu_nuevo_contrato.Name = "menu_nuevo_contrato"
        Me.menu_nuevo_contrato.Size = New System.Drawing.Size(203, 38)
        Me.menu_nuevo_contrato.Text = "Nuevo Contrato"
        '
        'mnu_kardex
        '
        Me.mnu_kardex.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnu_kardex.Image = My.Resources.Resources._1328637306_doc_export
        Me.mnu_kardex.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu_kardex.Name = "mnu_kardex"
        Me.mnu_kardex.Size = New System.Drawing.Size(203, 38)
        Me.mnu_kardex.Text = "Kardex"
        '
        'mnu_vender
        '
        Me.mnu_vender.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnu_vender.Image = My.Resources.Resources._1328637360_shop_cart
        Me.mnu_vender.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu_vender.Name = "mnu_vender"
        Me.mnu_vender.Size = New System.Drawing.Size(203, 38)
        Me.mnu_vender.Text = "Vender"
        '
        'TandaLanaToolStripMenuItem
        '
        Me.TandaLanaToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TandaLanaToolStripMenuItem.ForeColor = System.Drawing.Color.Green
        Me.TandaLanaToolStripMenuItem.Name = "TandaLanaToolStripMenuItem"
        Me.TandaLanaToolStripMenuItem.Size = New System.Drawing.Size(203, 38)
        Me.TandaLanaToolStripMenuItem.Text = "TandaLana"
        '
        'TM_CAJA
        '
        Me.TM_CAJA.Interval = 5000
        '
        'sincro
        '
        Me.sincro.Enabled = True
        Me.sincro.Interval = 120000
        '
        'principal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1181, 565)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "principal"
        Me.Text = " "
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tb_principal.ResumeLayout(False)
        CType(Me.GRID_CLIENTES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.main_text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.main_text.ResumeLayout(False)
        Me.main_text.PerformLayout()
        Me.tb_empenios.ResumeLayout(False)
        CType(Me.GRID_EMPENIOS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tb_refrendos.ResumeLayout(False)
        CType(Me.GRID_REFRENDOS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tb_liquidaciones.ResumeLayout(False)
        CType(Me.GRID_LIQUIDACION, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tb_ventas.ResumeLayout(False)
        CType(Me.grid_ventas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tb_abonos.ResumeLayout(False)
        CType(Me.GRID_ABONOS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tb_opciones.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tb_empenios As System.Windows.Forms.TabPage
    Friend WithEvents tb_refrendos As System.Windows.Forms.TabPage
    Friend WithEvents tb_liquidaciones As System.Windows.Forms.TabPage
    Friend WithEvents tb_ventas As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tb_abonos As System.Windows.Forms.TabPage
    Friend WithEvents tb_principal As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tb_opciones As System.Windows.Forms.TabPage
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents txt_busca_cliente As System.Windows.Forms.TextBox
    Friend WithEvents GRID_CLIENTES As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menu_nuevo_contrato As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_kardex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_vender As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GRID_EMPENIOS As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents GRID_REFRENDOS As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents GRID_LIQUIDACION As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents grid_ventas As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents TM_CAJA As System.Windows.Forms.Timer
    Friend WithEvents BeneficiarioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeleccionaClienteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeleccionaCotitularToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeleccionarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeleccionarToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminarToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeleccionarToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminarToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GRID_ABONOS As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents TandaLanaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sincro As System.Windows.Forms.Timer
    Private WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents main_text As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonButton1 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Private WithEvents KryptonButton2 As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
