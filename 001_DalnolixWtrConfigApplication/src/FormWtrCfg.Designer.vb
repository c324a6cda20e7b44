<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWtrCfg
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWtrCfg))
        Me.P_Botones = New System.Windows.Forms.Panel()
        Me.B_Guardar = New System.Windows.Forms.Button()
        Me.B_Cargar = New System.Windows.Forms.Button()
        Me.B_Aceptar = New System.Windows.Forms.Button()
        Me.P_Top2 = New System.Windows.Forms.Panel()
        Me.B_Cancelar = New System.Windows.Forms.Button()
        Me.P_Top1 = New System.Windows.Forms.Panel()
        Me.B_Cerrar = New System.Windows.Forms.Button()
        Me.TP_Pwd = New System.Windows.Forms.TabPage()
        Me.GB_Seguridad = New System.Windows.Forms.GroupBox()
        Me.CB_Password = New System.Windows.Forms.CheckBox()
        Me.CB_PwdEnable = New System.Windows.Forms.CheckBox()
        Me.L_Password = New System.Windows.Forms.Label()
        Me.TP_Wtq = New System.Windows.Forms.TabPage()
        Me.LV_WiTraq = New System.Windows.Forms.ListView()
        Me.CH_Canal = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.CH_NumSerie = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.CH_Nombre = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.CM_WiTraq = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MI_Agregar = New System.Windows.Forms.ToolStripMenuItem()
        Me.MI_Editar = New System.Windows.Forms.ToolStripMenuItem()
        Me.MI_Quitar = New System.Windows.Forms.ToolStripMenuItem()
        Me.IL_Toolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.TP_Eth = New System.Windows.Forms.TabPage()
        Me.GB_NetName = New System.Windows.Forms.GroupBox()
        Me.L_NetName = New System.Windows.Forms.Label()
        Me.P_Dns = New System.Windows.Forms.Panel()
        Me.RB_DnsAuto = New System.Windows.Forms.RadioButton()
        Me.RB_DnsManual = New System.Windows.Forms.RadioButton()
        Me.GB_Dns = New System.Windows.Forms.GroupBox()
        Me.L_Dns3 = New System.Windows.Forms.Label()
        Me.L_Dns2 = New System.Windows.Forms.Label()
        Me.L_Dns1 = New System.Windows.Forms.Label()
        Me.P_Ip = New System.Windows.Forms.Panel()
        Me.RB_IpAuto = New System.Windows.Forms.RadioButton()
        Me.RB_IpManual = New System.Windows.Forms.RadioButton()
        Me.GB_Ip = New System.Windows.Forms.GroupBox()
        Me.L_DftGwy = New System.Windows.Forms.Label()
        Me.L_SubNetMask = New System.Windows.Forms.Label()
        Me.L_Ip = New System.Windows.Forms.Label()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.BW_CfgWrite = New System.ComponentModel.BackgroundWorker()
        Me.SFD_Guardar = New System.Windows.Forms.SaveFileDialog()
        Me.OFD_Cargar = New System.Windows.Forms.OpenFileDialog()
        Me.TB_NetName = New Dalnolix.Wtr.Config.Application.SpecialTextBox()
        Me.IB_Dns3 = New Dalnolix.Wtr.Config.Application.IPBox()
        Me.IB_Dns2 = New Dalnolix.Wtr.Config.Application.IPBox()
        Me.IB_Dns1 = New Dalnolix.Wtr.Config.Application.IPBox()
        Me.IB_DftGwy = New Dalnolix.Wtr.Config.Application.IPBox()
        Me.IB_SubNetMask = New Dalnolix.Wtr.Config.Application.IPBox()
        Me.IB_IpAddress = New Dalnolix.Wtr.Config.Application.IPBox()
        Me.TB_WiTraq = New Dalnolix.Wtr.Config.Application.FixedToolBar()
        Me.TBB_Agregar = New System.Windows.Forms.ToolBarButton()
        Me.TBB_Editar = New System.Windows.Forms.ToolBarButton()
        Me.TBB_Quitar = New System.Windows.Forms.ToolBarButton()
        Me.TB_Password = New Dalnolix.Wtr.Config.Application.SpecialTextBox()
        Me.P_Botones.SuspendLayout
        Me.TP_Pwd.SuspendLayout
        Me.GB_Seguridad.SuspendLayout
        Me.TP_Wtq.SuspendLayout
        Me.CM_WiTraq.SuspendLayout
        Me.TP_Eth.SuspendLayout
        Me.GB_NetName.SuspendLayout
        Me.P_Dns.SuspendLayout
        Me.GB_Dns.SuspendLayout
        Me.P_Ip.SuspendLayout
        Me.GB_Ip.SuspendLayout
        Me.TabControl.SuspendLayout
        Me.SuspendLayout
        '
        'P_Botones
        '
        Me.P_Botones.BackColor = System.Drawing.SystemColors.Control
        Me.P_Botones.Controls.Add(Me.B_Guardar)
        Me.P_Botones.Controls.Add(Me.B_Cargar)
        Me.P_Botones.Controls.Add(Me.B_Aceptar)
        Me.P_Botones.Controls.Add(Me.P_Top2)
        Me.P_Botones.Controls.Add(Me.B_Cancelar)
        Me.P_Botones.Controls.Add(Me.P_Top1)
        Me.P_Botones.Controls.Add(Me.B_Cerrar)
        Me.P_Botones.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_Botones.Location = New System.Drawing.Point(0, 364)
        Me.P_Botones.Name = "P_Botones"
        Me.P_Botones.Size = New System.Drawing.Size(434, 48)
        Me.P_Botones.TabIndex = 1
        '
        'B_Guardar
        '
        Me.B_Guardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.B_Guardar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.B_Guardar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_Guardar.Location = New System.Drawing.Point(12, 12)
        Me.B_Guardar.Name = "B_Guardar"
        Me.B_Guardar.Size = New System.Drawing.Size(64, 24)
        Me.B_Guardar.TabIndex = 3
        Me.B_Guardar.Text = "&Guardar"
        '
        'B_Cargar
        '
        Me.B_Cargar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.B_Cargar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.B_Cargar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_Cargar.Location = New System.Drawing.Point(82, 12)
        Me.B_Cargar.Name = "B_Cargar"
        Me.B_Cargar.Size = New System.Drawing.Size(64, 24)
        Me.B_Cargar.TabIndex = 4
        Me.B_Cargar.Text = "&Cargar"
        '
        'B_Aceptar
        '
        Me.B_Aceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.B_Aceptar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.B_Aceptar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_Aceptar.Location = New System.Drawing.Point(288, 12)
        Me.B_Aceptar.Name = "B_Aceptar"
        Me.B_Aceptar.Size = New System.Drawing.Size(64, 24)
        Me.B_Aceptar.TabIndex = 0
        Me.B_Aceptar.Text = "&Aceptar"
        '
        'P_Top2
        '
        Me.P_Top2.BackColor = System.Drawing.SystemColors.Window
        Me.P_Top2.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_Top2.Location = New System.Drawing.Point(0, 1)
        Me.P_Top2.Name = "P_Top2"
        Me.P_Top2.Size = New System.Drawing.Size(434, 1)
        Me.P_Top2.TabIndex = 5
        '
        'B_Cancelar
        '
        Me.B_Cancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.B_Cancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_Cancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.B_Cancelar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_Cancelar.Location = New System.Drawing.Point(358, 12)
        Me.B_Cancelar.Name = "B_Cancelar"
        Me.B_Cancelar.Size = New System.Drawing.Size(64, 24)
        Me.B_Cancelar.TabIndex = 1
        Me.B_Cancelar.Text = "&Cancelar"
        '
        'P_Top1
        '
        Me.P_Top1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.P_Top1.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_Top1.Location = New System.Drawing.Point(0, 0)
        Me.P_Top1.Name = "P_Top1"
        Me.P_Top1.Size = New System.Drawing.Size(434, 1)
        Me.P_Top1.TabIndex = 6
        '
        'B_Cerrar
        '
        Me.B_Cerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.B_Cerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_Cerrar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.B_Cerrar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_Cerrar.Location = New System.Drawing.Point(358, 12)
        Me.B_Cerrar.Name = "B_Cerrar"
        Me.B_Cerrar.Size = New System.Drawing.Size(64, 24)
        Me.B_Cerrar.TabIndex = 2
        Me.B_Cerrar.Text = "&Cerrar"
        Me.B_Cerrar.Visible = false
        '
        'TP_Pwd
        '
        Me.TP_Pwd.Controls.Add(Me.GB_Seguridad)
        Me.TP_Pwd.Location = New System.Drawing.Point(4, 28)
        Me.TP_Pwd.Name = "TP_Pwd"
        Me.TP_Pwd.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Pwd.Size = New System.Drawing.Size(426, 332)
        Me.TP_Pwd.TabIndex = 4
        Me.TP_Pwd.Text = "Seguridad"
        Me.TP_Pwd.UseVisualStyleBackColor = true
        '
        'GB_Seguridad
        '
        Me.GB_Seguridad.Controls.Add(Me.CB_Password)
        Me.GB_Seguridad.Controls.Add(Me.TB_Password)
        Me.GB_Seguridad.Controls.Add(Me.CB_PwdEnable)
        Me.GB_Seguridad.Controls.Add(Me.L_Password)
        Me.GB_Seguridad.Location = New System.Drawing.Point(10, 20)
        Me.GB_Seguridad.Name = "GB_Seguridad"
        Me.GB_Seguridad.Size = New System.Drawing.Size(404, 115)
        Me.GB_Seguridad.TabIndex = 0
        Me.GB_Seguridad.TabStop = false
        '
        'CB_Password
        '
        Me.CB_Password.Enabled = false
        Me.CB_Password.Location = New System.Drawing.Point(15, 81)
        Me.CB_Password.Name = "CB_Password"
        Me.CB_Password.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_Password.Size = New System.Drawing.Size(201, 20)
        Me.CB_Password.TabIndex = 3
        Me.CB_Password.Text = "Mostrar contraseña"
        Me.CB_Password.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_Password.UseVisualStyleBackColor = true
        '
        'CB_PwdEnable
        '
        Me.CB_PwdEnable.Location = New System.Drawing.Point(15, 22)
        Me.CB_PwdEnable.Name = "CB_PwdEnable"
        Me.CB_PwdEnable.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_PwdEnable.Size = New System.Drawing.Size(201, 20)
        Me.CB_PwdEnable.TabIndex = 0
        Me.CB_PwdEnable.Text = "Utilizar contraseña"
        Me.CB_PwdEnable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_PwdEnable.UseVisualStyleBackColor = true
        '
        'L_Password
        '
        Me.L_Password.Enabled = false
        Me.L_Password.Location = New System.Drawing.Point(16, 53)
        Me.L_Password.Name = "L_Password"
        Me.L_Password.Size = New System.Drawing.Size(200, 20)
        Me.L_Password.TabIndex = 1
        Me.L_Password.Text = "Contraseña:"
        '
        'TP_Wtq
        '
        Me.TP_Wtq.Controls.Add(Me.LV_WiTraq)
        Me.TP_Wtq.Controls.Add(Me.TB_WiTraq)
        Me.TP_Wtq.Location = New System.Drawing.Point(4, 28)
        Me.TP_Wtq.Margin = New System.Windows.Forms.Padding(0)
        Me.TP_Wtq.Name = "TP_Wtq"
        Me.TP_Wtq.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Wtq.Size = New System.Drawing.Size(426, 332)
        Me.TP_Wtq.TabIndex = 1
        Me.TP_Wtq.Text = "Sensores"
        Me.TP_Wtq.UseVisualStyleBackColor = true
        '
        'LV_WiTraq
        '
        Me.LV_WiTraq.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CH_Canal, Me.CH_NumSerie, Me.CH_Nombre})
        Me.LV_WiTraq.ContextMenuStrip = Me.CM_WiTraq
        Me.LV_WiTraq.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LV_WiTraq.FullRowSelect = true
        Me.LV_WiTraq.Location = New System.Drawing.Point(3, 35)
        Me.LV_WiTraq.Margin = New System.Windows.Forms.Padding(0)
        Me.LV_WiTraq.Name = "LV_WiTraq"
        Me.LV_WiTraq.Size = New System.Drawing.Size(420, 294)
        Me.LV_WiTraq.TabIndex = 2
        Me.LV_WiTraq.UseCompatibleStateImageBehavior = false
        Me.LV_WiTraq.View = System.Windows.Forms.View.Details
        '
        'CH_Canal
        '
        Me.CH_Canal.Text = "Canal"
        '
        'CH_NumSerie
        '
        Me.CH_NumSerie.Text = "WiTraq"
        Me.CH_NumSerie.Width = 90
        '
        'CH_Nombre
        '
        Me.CH_Nombre.Text = "Nombre"
        Me.CH_Nombre.Width = 240
        '
        'CM_WiTraq
        '
        Me.CM_WiTraq.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_Agregar, Me.MI_Editar, Me.MI_Quitar})
        Me.CM_WiTraq.Name = "CM_WiTraq"
        Me.CM_WiTraq.Size = New System.Drawing.Size(117, 70)
        '
        'MI_Agregar
        '
        Me.MI_Agregar.Name = "MI_Agregar"
        Me.MI_Agregar.Size = New System.Drawing.Size(116, 22)
        Me.MI_Agregar.Text = "&Agregar"
        '
        'MI_Editar
        '
        Me.MI_Editar.Name = "MI_Editar"
        Me.MI_Editar.Size = New System.Drawing.Size(116, 22)
        Me.MI_Editar.Text = "&Editar"
        '
        'MI_Quitar
        '
        Me.MI_Quitar.Name = "MI_Quitar"
        Me.MI_Quitar.Size = New System.Drawing.Size(116, 22)
        Me.MI_Quitar.Text = "&Quitar"
        '
        'IL_Toolbar
        '
        Me.IL_Toolbar.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.IL_Toolbar.ImageSize = New System.Drawing.Size(1, 23)
        Me.IL_Toolbar.TransparentColor = System.Drawing.Color.Transparent
        '
        'TP_Eth
        '
        Me.TP_Eth.Controls.Add(Me.GB_NetName)
        Me.TP_Eth.Controls.Add(Me.P_Dns)
        Me.TP_Eth.Controls.Add(Me.P_Ip)
        Me.TP_Eth.Location = New System.Drawing.Point(4, 28)
        Me.TP_Eth.Name = "TP_Eth"
        Me.TP_Eth.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Eth.Size = New System.Drawing.Size(426, 332)
        Me.TP_Eth.TabIndex = 0
        Me.TP_Eth.Text = "Red Ethernet"
        Me.TP_Eth.UseVisualStyleBackColor = true
        '
        'GB_NetName
        '
        Me.GB_NetName.Controls.Add(Me.TB_NetName)
        Me.GB_NetName.Controls.Add(Me.L_NetName)
        Me.GB_NetName.Location = New System.Drawing.Point(10, 3)
        Me.GB_NetName.Name = "GB_NetName"
        Me.GB_NetName.Size = New System.Drawing.Size(404, 45)
        Me.GB_NetName.TabIndex = 0
        Me.GB_NetName.TabStop = false
        '
        'L_NetName
        '
        Me.L_NetName.AutoSize = true
        Me.L_NetName.Location = New System.Drawing.Point(7, 18)
        Me.L_NetName.Name = "L_NetName"
        Me.L_NetName.Size = New System.Drawing.Size(85, 13)
        Me.L_NetName.TabIndex = 0
        Me.L_NetName.Text = "Nombre de Red:"
        '
        'P_Dns
        '
        Me.P_Dns.Controls.Add(Me.RB_DnsAuto)
        Me.P_Dns.Controls.Add(Me.RB_DnsManual)
        Me.P_Dns.Controls.Add(Me.GB_Dns)
        Me.P_Dns.Location = New System.Drawing.Point(0, 194)
        Me.P_Dns.Name = "P_Dns"
        Me.P_Dns.Size = New System.Drawing.Size(426, 136)
        Me.P_Dns.TabIndex = 2
        Me.P_Dns.Visible = false
        '
        'RB_DnsAuto
        '
        Me.RB_DnsAuto.AutoSize = true
        Me.RB_DnsAuto.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.RB_DnsAuto.Location = New System.Drawing.Point(20, 3)
        Me.RB_DnsAuto.Name = "RB_DnsAuto"
        Me.RB_DnsAuto.Size = New System.Drawing.Size(287, 17)
        Me.RB_DnsAuto.TabIndex = 0
        Me.RB_DnsAuto.TabStop = true
        Me.RB_DnsAuto.Text = "Obtener la dirección del servidor DNS automáticamente"
        Me.RB_DnsAuto.UseVisualStyleBackColor = false
        '
        'RB_DnsManual
        '
        Me.RB_DnsManual.AutoSize = true
        Me.RB_DnsManual.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.RB_DnsManual.Location = New System.Drawing.Point(20, 26)
        Me.RB_DnsManual.Name = "RB_DnsManual"
        Me.RB_DnsManual.Size = New System.Drawing.Size(254, 17)
        Me.RB_DnsManual.TabIndex = 1
        Me.RB_DnsManual.TabStop = true
        Me.RB_DnsManual.Text = "Usar las siguientes direcciones de servidor DNS:"
        Me.RB_DnsManual.UseVisualStyleBackColor = false
        '
        'GB_Dns
        '
        Me.GB_Dns.Controls.Add(Me.IB_Dns3)
        Me.GB_Dns.Controls.Add(Me.IB_Dns2)
        Me.GB_Dns.Controls.Add(Me.IB_Dns1)
        Me.GB_Dns.Controls.Add(Me.L_Dns3)
        Me.GB_Dns.Controls.Add(Me.L_Dns2)
        Me.GB_Dns.Controls.Add(Me.L_Dns1)
        Me.GB_Dns.Enabled = false
        Me.GB_Dns.Location = New System.Drawing.Point(10, 28)
        Me.GB_Dns.Name = "GB_Dns"
        Me.GB_Dns.Size = New System.Drawing.Size(404, 104)
        Me.GB_Dns.TabIndex = 2
        Me.GB_Dns.TabStop = false
        '
        'L_Dns3
        '
        Me.L_Dns3.AutoSize = true
        Me.L_Dns3.Location = New System.Drawing.Point(32, 74)
        Me.L_Dns3.Name = "L_Dns3"
        Me.L_Dns3.Size = New System.Drawing.Size(136, 13)
        Me.L_Dns3.TabIndex = 4
        Me.L_Dns3.Text = "Servidor DNS alternativo 2:"
        '
        'L_Dns2
        '
        Me.L_Dns2.AutoSize = true
        Me.L_Dns2.Location = New System.Drawing.Point(32, 48)
        Me.L_Dns2.Name = "L_Dns2"
        Me.L_Dns2.Size = New System.Drawing.Size(136, 13)
        Me.L_Dns2.TabIndex = 2
        Me.L_Dns2.Text = "Servidor DNS alternativo 1:"
        '
        'L_Dns1
        '
        Me.L_Dns1.AutoSize = true
        Me.L_Dns1.Location = New System.Drawing.Point(32, 22)
        Me.L_Dns1.Name = "L_Dns1"
        Me.L_Dns1.Size = New System.Drawing.Size(119, 13)
        Me.L_Dns1.TabIndex = 0
        Me.L_Dns1.Text = "Servidor DNS preferido:"
        '
        'P_Ip
        '
        Me.P_Ip.Controls.Add(Me.RB_IpAuto)
        Me.P_Ip.Controls.Add(Me.RB_IpManual)
        Me.P_Ip.Controls.Add(Me.GB_Ip)
        Me.P_Ip.Location = New System.Drawing.Point(0, 54)
        Me.P_Ip.Name = "P_Ip"
        Me.P_Ip.Size = New System.Drawing.Size(426, 136)
        Me.P_Ip.TabIndex = 1
        '
        'RB_IpAuto
        '
        Me.RB_IpAuto.AutoSize = true
        Me.RB_IpAuto.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.RB_IpAuto.Location = New System.Drawing.Point(20, 3)
        Me.RB_IpAuto.Name = "RB_IpAuto"
        Me.RB_IpAuto.Size = New System.Drawing.Size(227, 17)
        Me.RB_IpAuto.TabIndex = 0
        Me.RB_IpAuto.TabStop = true
        Me.RB_IpAuto.Text = "Obtener una dirección IP automáticamente"
        Me.RB_IpAuto.UseVisualStyleBackColor = false
        '
        'RB_IpManual
        '
        Me.RB_IpManual.AutoSize = true
        Me.RB_IpManual.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.RB_IpManual.Location = New System.Drawing.Point(20, 26)
        Me.RB_IpManual.Name = "RB_IpManual"
        Me.RB_IpManual.Size = New System.Drawing.Size(165, 17)
        Me.RB_IpManual.TabIndex = 1
        Me.RB_IpManual.TabStop = true
        Me.RB_IpManual.Text = "Usar la siguiente dirección IP:"
        Me.RB_IpManual.UseVisualStyleBackColor = false
        '
        'GB_Ip
        '
        Me.GB_Ip.Controls.Add(Me.IB_DftGwy)
        Me.GB_Ip.Controls.Add(Me.IB_SubNetMask)
        Me.GB_Ip.Controls.Add(Me.IB_IpAddress)
        Me.GB_Ip.Controls.Add(Me.L_DftGwy)
        Me.GB_Ip.Controls.Add(Me.L_SubNetMask)
        Me.GB_Ip.Controls.Add(Me.L_Ip)
        Me.GB_Ip.Enabled = false
        Me.GB_Ip.Location = New System.Drawing.Point(10, 28)
        Me.GB_Ip.Name = "GB_Ip"
        Me.GB_Ip.Size = New System.Drawing.Size(404, 104)
        Me.GB_Ip.TabIndex = 2
        Me.GB_Ip.TabStop = false
        '
        'L_DftGwy
        '
        Me.L_DftGwy.AutoSize = true
        Me.L_DftGwy.Location = New System.Drawing.Point(32, 74)
        Me.L_DftGwy.Name = "L_DftGwy"
        Me.L_DftGwy.Size = New System.Drawing.Size(167, 13)
        Me.L_DftGwy.TabIndex = 4
        Me.L_DftGwy.Text = "Puerta de enlace predeterminada:"
        '
        'L_SubNetMask
        '
        Me.L_SubNetMask.AutoSize = true
        Me.L_SubNetMask.Location = New System.Drawing.Point(32, 48)
        Me.L_SubNetMask.Name = "L_SubNetMask"
        Me.L_SubNetMask.Size = New System.Drawing.Size(101, 13)
        Me.L_SubNetMask.TabIndex = 2
        Me.L_SubNetMask.Text = "Máscara de subred:"
        '
        'L_Ip
        '
        Me.L_Ip.AutoSize = true
        Me.L_Ip.Location = New System.Drawing.Point(32, 22)
        Me.L_Ip.Name = "L_Ip"
        Me.L_Ip.Size = New System.Drawing.Size(68, 13)
        Me.L_Ip.TabIndex = 0
        Me.L_Ip.Text = "Dirección IP:"
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TP_Eth)
        Me.TabControl.Controls.Add(Me.TP_Wtq)
        Me.TabControl.Controls.Add(Me.TP_Pwd)
        Me.TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl.Location = New System.Drawing.Point(0, 0)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Padding = New System.Drawing.Point(6, 6)
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(434, 364)
        Me.TabControl.TabIndex = 0
        '
        'BW_CfgWrite
        '
        '
        'SFD_Guardar
        '
        Me.SFD_Guardar.Filter = "Archivo de configuración (*.cfx) |*.cfx|Todos los Archivos (*.*)|*.*"
        Me.SFD_Guardar.Title = "Guardar configuración de Telemaq"
        '
        'OFD_Cargar
        '
        Me.OFD_Cargar.Filter = "Archivo de configuración (*.cfx) |*.cfx|Todos los Archivos (*.*)|*.*"
        Me.OFD_Cargar.Title = "Cargar configuración de Telemaq"
        '
        'TB_NetName
        '
        Me.TB_NetName.CeroLengthEnable = false
        Me.TB_NetName.LetterValid = true
        Me.TB_NetName.Location = New System.Drawing.Point(212, 15)
        Me.TB_NetName.MaxLength = 15
        Me.TB_NetName.MinLength = 1
        Me.TB_NetName.Name = "TB_NetName"
        Me.TB_NetName.NumberValid = true
        Me.TB_NetName.Size = New System.Drawing.Size(140, 20)
        Me.TB_NetName.TabIndex = 1
        Me.TB_NetName.ValidChars = New Char() {Global.Microsoft.VisualBasic.ChrW(45), Global.Microsoft.VisualBasic.ChrW(95)}
        '
        'IB_Dns3
        '
        Me.IB_Dns3.IP0_Maximo = 255
        Me.IB_Dns3.IP0_Minimo = 0
        Me.IB_Dns3.IP1_Maximo = 255
        Me.IB_Dns3.IP1_Minimo = 0
        Me.IB_Dns3.IP2_Maximo = 255
        Me.IB_Dns3.IP2_Minimo = 0
        Me.IB_Dns3.IP3_Maximo = 253
        Me.IB_Dns3.IP3_Minimo = 1
        Me.IB_Dns3.IpAddr = CType(0,UInteger)
        Me.IB_Dns3.Location = New System.Drawing.Point(212, 71)
        Me.IB_Dns3.Name = "IB_Dns3"
        Me.IB_Dns3.Size = New System.Drawing.Size(140, 20)
        Me.IB_Dns3.TabIndex = 5
        '
        'IB_Dns2
        '
        Me.IB_Dns2.IP0_Maximo = 255
        Me.IB_Dns2.IP0_Minimo = 0
        Me.IB_Dns2.IP1_Maximo = 255
        Me.IB_Dns2.IP1_Minimo = 0
        Me.IB_Dns2.IP2_Maximo = 255
        Me.IB_Dns2.IP2_Minimo = 0
        Me.IB_Dns2.IP3_Maximo = 253
        Me.IB_Dns2.IP3_Minimo = 1
        Me.IB_Dns2.IpAddr = CType(0,UInteger)
        Me.IB_Dns2.Location = New System.Drawing.Point(212, 45)
        Me.IB_Dns2.Name = "IB_Dns2"
        Me.IB_Dns2.Size = New System.Drawing.Size(140, 20)
        Me.IB_Dns2.TabIndex = 3
        '
        'IB_Dns1
        '
        Me.IB_Dns1.IP0_Maximo = 255
        Me.IB_Dns1.IP0_Minimo = 0
        Me.IB_Dns1.IP1_Maximo = 255
        Me.IB_Dns1.IP1_Minimo = 0
        Me.IB_Dns1.IP2_Maximo = 255
        Me.IB_Dns1.IP2_Minimo = 0
        Me.IB_Dns1.IP3_Maximo = 253
        Me.IB_Dns1.IP3_Minimo = 1
        Me.IB_Dns1.IpAddr = CType(0,UInteger)
        Me.IB_Dns1.Location = New System.Drawing.Point(212, 19)
        Me.IB_Dns1.Name = "IB_Dns1"
        Me.IB_Dns1.Size = New System.Drawing.Size(140, 20)
        Me.IB_Dns1.TabIndex = 1
        '
        'IB_DftGwy
        '
        Me.IB_DftGwy.IP0_Maximo = 255
        Me.IB_DftGwy.IP0_Minimo = 0
        Me.IB_DftGwy.IP1_Maximo = 255
        Me.IB_DftGwy.IP1_Minimo = 0
        Me.IB_DftGwy.IP2_Maximo = 255
        Me.IB_DftGwy.IP2_Minimo = 0
        Me.IB_DftGwy.IP3_Maximo = 253
        Me.IB_DftGwy.IP3_Minimo = 1
        Me.IB_DftGwy.IpAddr = CType(0,UInteger)
        Me.IB_DftGwy.Location = New System.Drawing.Point(212, 71)
        Me.IB_DftGwy.Name = "IB_DftGwy"
        Me.IB_DftGwy.Size = New System.Drawing.Size(140, 20)
        Me.IB_DftGwy.TabIndex = 5
        '
        'IB_SubNetMask
        '
        Me.IB_SubNetMask.IP0_Maximo = 255
        Me.IB_SubNetMask.IP0_Minimo = 0
        Me.IB_SubNetMask.IP1_Maximo = 255
        Me.IB_SubNetMask.IP1_Minimo = 0
        Me.IB_SubNetMask.IP2_Maximo = 255
        Me.IB_SubNetMask.IP2_Minimo = 0
        Me.IB_SubNetMask.IP3_Maximo = 255
        Me.IB_SubNetMask.IP3_Minimo = 0
        Me.IB_SubNetMask.IpAddr = CType(0,UInteger)
        Me.IB_SubNetMask.Location = New System.Drawing.Point(212, 45)
        Me.IB_SubNetMask.Name = "IB_SubNetMask"
        Me.IB_SubNetMask.Size = New System.Drawing.Size(140, 20)
        Me.IB_SubNetMask.TabIndex = 3
        '
        'IB_IpAddress
        '
        Me.IB_IpAddress.IP0_Maximo = 255
        Me.IB_IpAddress.IP0_Minimo = 0
        Me.IB_IpAddress.IP1_Maximo = 255
        Me.IB_IpAddress.IP1_Minimo = 0
        Me.IB_IpAddress.IP2_Maximo = 255
        Me.IB_IpAddress.IP2_Minimo = 0
        Me.IB_IpAddress.IP3_Maximo = 253
        Me.IB_IpAddress.IP3_Minimo = 1
        Me.IB_IpAddress.IpAddr = CType(0,UInteger)
        Me.IB_IpAddress.Location = New System.Drawing.Point(212, 19)
        Me.IB_IpAddress.Name = "IB_IpAddress"
        Me.IB_IpAddress.Size = New System.Drawing.Size(140, 20)
        Me.IB_IpAddress.TabIndex = 1
        '
        'TB_WiTraq
        '
        Me.TB_WiTraq.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.TB_WiTraq.AutoSize = false
        Me.TB_WiTraq.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.TBB_Agregar, Me.TBB_Editar, Me.TBB_Quitar})
        Me.TB_WiTraq.ButtonSize = New System.Drawing.Size(49, 29)
        Me.TB_WiTraq.Divider = false
        Me.TB_WiTraq.DropDownArrows = true
        Me.TB_WiTraq.ImageList = Me.IL_Toolbar
        Me.TB_WiTraq.Location = New System.Drawing.Point(3, 3)
        Me.TB_WiTraq.Name = "TB_WiTraq"
        Me.TB_WiTraq.ShowToolTips = true
        Me.TB_WiTraq.Size = New System.Drawing.Size(420, 32)
        Me.TB_WiTraq.TabIndex = 1
        Me.TB_WiTraq.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'TBB_Agregar
        '
        Me.TBB_Agregar.Name = "TBB_Agregar"
        Me.TBB_Agregar.Text = "Agregar"
        Me.TBB_Agregar.ToolTipText = "Agregar un sensor WiTraq"
        '
        'TBB_Editar
        '
        Me.TBB_Editar.Enabled = false
        Me.TBB_Editar.Name = "TBB_Editar"
        Me.TBB_Editar.Text = "Editar"
        Me.TBB_Editar.ToolTipText = "Editar las propiedades del sensor seleccionado"
        '
        'TBB_Quitar
        '
        Me.TBB_Quitar.Enabled = false
        Me.TBB_Quitar.Name = "TBB_Quitar"
        Me.TBB_Quitar.Text = "Quitar"
        Me.TBB_Quitar.ToolTipText = "Quitar el sensor seleccionado"
        '
        'TB_Password
        '
        Me.TB_Password.CeroLengthEnable = false
        Me.TB_Password.Enabled = false
        Me.TB_Password.LetterValid = false
        Me.TB_Password.Location = New System.Drawing.Point(202, 50)
        Me.TB_Password.MaxLength = 8
        Me.TB_Password.MinLength = 4
        Me.TB_Password.Name = "TB_Password"
        Me.TB_Password.NumberValid = true
        Me.TB_Password.Size = New System.Drawing.Size(192, 20)
        Me.TB_Password.TabIndex = 2
        Me.TB_Password.UseSystemPasswordChar = true
        Me.TB_Password.ValidChars = Nothing
        '
        'FormWtrCfg
        '
        Me.AcceptButton = Me.B_Aceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96!, 96!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.B_Cancelar
        Me.ClientSize = New System.Drawing.Size(434, 412)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.P_Botones)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "FormWtrCfg"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Propiedades de WiTraq ROUTER #"
        Me.P_Botones.ResumeLayout(false)
        Me.TP_Pwd.ResumeLayout(false)
        Me.GB_Seguridad.ResumeLayout(false)
        Me.GB_Seguridad.PerformLayout
        Me.TP_Wtq.ResumeLayout(false)
        Me.CM_WiTraq.ResumeLayout(false)
        Me.TP_Eth.ResumeLayout(false)
        Me.GB_NetName.ResumeLayout(false)
        Me.GB_NetName.PerformLayout
        Me.P_Dns.ResumeLayout(false)
        Me.P_Dns.PerformLayout
        Me.GB_Dns.ResumeLayout(false)
        Me.GB_Dns.PerformLayout
        Me.P_Ip.ResumeLayout(false)
        Me.P_Ip.PerformLayout
        Me.GB_Ip.ResumeLayout(false)
        Me.GB_Ip.PerformLayout
        Me.TabControl.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Private WithEvents P_Botones As System.Windows.Forms.Panel
    Private WithEvents P_Top2 As System.Windows.Forms.Panel
    Private WithEvents B_Cancelar As System.Windows.Forms.Button
    Private WithEvents P_Top1 As System.Windows.Forms.Panel
    Private WithEvents B_Aceptar As System.Windows.Forms.Button
    Private WithEvents TP_Eth As System.Windows.Forms.TabPage
    Private WithEvents TB_NetName As Dalnolix.Wtr.Config.Application.SpecialTextBox
    Private WithEvents L_NetName As System.Windows.Forms.Label
    Private WithEvents P_Dns As System.Windows.Forms.Panel
    Private WithEvents GB_Dns As System.Windows.Forms.GroupBox
    Private WithEvents P_Ip As System.Windows.Forms.Panel
    Private WithEvents GB_Ip As System.Windows.Forms.GroupBox
    Private WithEvents TabControl As System.Windows.Forms.TabControl
    Private WithEvents TP_Pwd As System.Windows.Forms.TabPage
    Private WithEvents TP_Wtq As System.Windows.Forms.TabPage
    Private WithEvents GB_NetName As System.Windows.Forms.GroupBox
    Private WithEvents RB_DnsAuto As System.Windows.Forms.RadioButton
    Private WithEvents RB_DnsManual As System.Windows.Forms.RadioButton
    Private WithEvents IB_Dns3 As Dalnolix.Wtr.Config.Application.IPBox
    Private WithEvents IB_Dns2 As Dalnolix.Wtr.Config.Application.IPBox
    Private WithEvents IB_Dns1 As Dalnolix.Wtr.Config.Application.IPBox
    Private WithEvents L_Dns3 As System.Windows.Forms.Label
    Private WithEvents L_Dns2 As System.Windows.Forms.Label
    Private WithEvents L_Dns1 As System.Windows.Forms.Label
    Private WithEvents RB_IpManual As System.Windows.Forms.RadioButton
    Private WithEvents IB_DftGwy As Dalnolix.Wtr.Config.Application.IPBox
    Private WithEvents IB_SubNetMask As Dalnolix.Wtr.Config.Application.IPBox
    Private WithEvents IB_IpAddress As Dalnolix.Wtr.Config.Application.IPBox
    Private WithEvents L_DftGwy As System.Windows.Forms.Label
    Private WithEvents L_SubNetMask As System.Windows.Forms.Label
    Private WithEvents L_Ip As System.Windows.Forms.Label
    Private WithEvents RB_IpAuto As System.Windows.Forms.RadioButton
    Private WithEvents BW_CfgWrite As System.ComponentModel.BackgroundWorker
    Private WithEvents GB_Seguridad As System.Windows.Forms.GroupBox
    Private WithEvents CB_Password As System.Windows.Forms.CheckBox
    Private WithEvents TB_Password As Dalnolix.Wtr.Config.Application.SpecialTextBox
    Private WithEvents CB_PwdEnable As System.Windows.Forms.CheckBox
    Private WithEvents L_Password As System.Windows.Forms.Label
    Private WithEvents B_Guardar As System.Windows.Forms.Button
    Private WithEvents B_Cargar As System.Windows.Forms.Button
    Private WithEvents SFD_Guardar As System.Windows.Forms.SaveFileDialog
    Private WithEvents OFD_Cargar As System.Windows.Forms.OpenFileDialog
    Private WithEvents B_Cerrar As System.Windows.Forms.Button
    Private WithEvents IL_Toolbar As System.Windows.Forms.ImageList
    Private WithEvents LV_WiTraq As System.Windows.Forms.ListView
    Private WithEvents CH_NumSerie As System.Windows.Forms.ColumnHeader
    Private WithEvents CH_Nombre As System.Windows.Forms.ColumnHeader
    Private WithEvents TB_WiTraq As Dalnolix.Wtr.Config.Application.FixedToolBar
    Private WithEvents TBB_Agregar As System.Windows.Forms.ToolBarButton
    Private WithEvents TBB_Editar As System.Windows.Forms.ToolBarButton
    Private WithEvents TBB_Quitar As System.Windows.Forms.ToolBarButton
    Private WithEvents CM_WiTraq As System.Windows.Forms.ContextMenuStrip
    Private WithEvents MI_Agregar As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MI_Editar As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MI_Quitar As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents CH_Canal As System.Windows.Forms.ColumnHeader

End Class
