<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    Private WithEvents TB_Cfg As FixedToolBar
    Private WithEvents TBB_Buscar As System.Windows.Forms.ToolBarButton
    Private WithEvents TBB_Configurar As System.Windows.Forms.ToolBarButton
    Private WithEvents TBB_Separador As System.Windows.Forms.ToolBarButton
    Private WithEvents TBB_Vistas As System.Windows.Forms.ToolBarButton
    Private WithEvents CM_Equipos As System.Windows.Forms.ContextMenu
    Private WithEvents MI_Buscar As System.Windows.Forms.MenuItem
    Private WithEvents MI_Configurar As System.Windows.Forms.MenuItem
    Private WithEvents P_Botones As System.Windows.Forms.Panel
    Private WithEvents P_Top2 As System.Windows.Forms.Panel
    Private WithEvents B_Cerrar As System.Windows.Forms.Button
    Private WithEvents P_Top1 As System.Windows.Forms.Panel
    Private WithEvents MainMenu As System.Windows.Forms.MainMenu
    Private WithEvents MI_Equipos As System.Windows.Forms.MenuItem
    Private WithEvents MI_Eqp_Buscar As System.Windows.Forms.MenuItem
    Private WithEvents MI_Eqp_Configurar As System.Windows.Forms.MenuItem
    Private WithEvents LV_Equipos As System.Windows.Forms.ListView
    Private WithEvents CH_Nombre As System.Windows.Forms.ColumnHeader
    Private WithEvents CH_Equipo As System.Windows.Forms.ColumnHeader
    Private WithEvents CH_NumeroDeSerie As System.Windows.Forms.ColumnHeader
    Private WithEvents CH_Firmware As System.Windows.Forms.ColumnHeader
    Private WithEvents CH_IP As System.Windows.Forms.ColumnHeader
    Private WithEvents MI_Arv_Salir As System.Windows.Forms.MenuItem
    Private WithEvents IL_Toolbar As System.Windows.Forms.ImageList
    Private WithEvents IL_Equipos As System.Windows.Forms.ImageList
    Private WithEvents BW_Buscar As System.ComponentModel.BackgroundWorker
    Private WithEvents BW_CfgRead As System.ComponentModel.BackgroundWorker
    Private WithEvents BW_InspWrite As System.ComponentModel.BackgroundWorker
    Private WithEvents CH_Estado As System.Windows.Forms.ColumnHeader
    Private WithEvents MI_Separador As System.Windows.Forms.MenuItem
    Private WithEvents MI_SerialNumber As System.Windows.Forms.MenuItem
    Private components As System.ComponentModel.IContainer
    Private WithEvents MI_Arv_Nueva As System.Windows.Forms.MenuItem
    Private WithEvents MI_Arv_Abrir As System.Windows.Forms.MenuItem
    Private WithEvents MI_Arv_Separador As System.Windows.Forms.MenuItem
    Private WithEvents OFD_CfgAbrir As OpenFileDialog
    Private WithEvents MI_Eqp_Separador As System.Windows.Forms.MenuItem
    Private WithEvents MI_Eqp_Firmware As System.Windows.Forms.MenuItem
    Private WithEvents MI_Firmware As System.Windows.Forms.MenuItem
    Private WithEvents MI_Archivo As System.Windows.Forms.MenuItem
    Private WithEvents OFD_Firmware As OpenFileDialog
    Private WithEvents MI_Sensores As System.Windows.Forms.MenuItem
    Private WithEvents TBB_Sensores As System.Windows.Forms.ToolBarButton
    Private WithEvents MI_Eqp_Sensores As System.Windows.Forms.MenuItem

    Private WithEvents MI_Eqp_Buscar_Por_IP As MenuItem

    ''' <summary>
    ''' Procedimiento de liberación de recursos.
    ''' </summary>
    ''' <param name="disposing">Es <c>True</c> si los recursos administrados deben liberarse.</param>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso Not components Is Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Es necesario para la compatibilidad con el Diseñador de Windows Forms
    ''' No debe ser modificado utilizando el editor de código.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.IL_Toolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.P_Botones = New System.Windows.Forms.Panel
        Me.P_Top2 = New System.Windows.Forms.Panel
        Me.B_Cerrar = New System.Windows.Forms.Button
        Me.P_Top1 = New System.Windows.Forms.Panel
        Me.MainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.MI_Archivo = New System.Windows.Forms.MenuItem
        Me.MI_Arv_Nueva = New System.Windows.Forms.MenuItem
        Me.MI_Arv_Abrir = New System.Windows.Forms.MenuItem
        Me.MI_Arv_Separador = New System.Windows.Forms.MenuItem
        Me.MI_Arv_Salir = New System.Windows.Forms.MenuItem
        Me.MI_Equipos = New System.Windows.Forms.MenuItem
        Me.MI_Eqp_Buscar_Por_IP = New System.Windows.Forms.MenuItem
        Me.MI_Eqp_Buscar = New System.Windows.Forms.MenuItem
        Me.MI_Eqp_Configurar = New System.Windows.Forms.MenuItem
        Me.MI_Eqp_Sensores = New System.Windows.Forms.MenuItem
        Me.MI_Eqp_Separador = New System.Windows.Forms.MenuItem
        Me.MI_Eqp_Firmware = New System.Windows.Forms.MenuItem
        Me.CM_Equipos = New System.Windows.Forms.ContextMenu
        Me.MI_Buscar = New System.Windows.Forms.MenuItem
        Me.MI_Configurar = New System.Windows.Forms.MenuItem
        Me.MI_Sensores = New System.Windows.Forms.MenuItem
        Me.MI_Separador = New System.Windows.Forms.MenuItem
        Me.MI_Firmware = New System.Windows.Forms.MenuItem
        Me.MI_SerialNumber = New System.Windows.Forms.MenuItem
        Me.LV_Equipos = New System.Windows.Forms.ListView
        Me.CH_Nombre = New System.Windows.Forms.ColumnHeader
        Me.CH_Equipo = New System.Windows.Forms.ColumnHeader
        Me.CH_NumeroDeSerie = New System.Windows.Forms.ColumnHeader
        Me.CH_Firmware = New System.Windows.Forms.ColumnHeader
        Me.CH_IP = New System.Windows.Forms.ColumnHeader
        Me.CH_Estado = New System.Windows.Forms.ColumnHeader
        Me.IL_Equipos = New System.Windows.Forms.ImageList(Me.components)
        Me.BW_Buscar = New System.ComponentModel.BackgroundWorker
        Me.BW_CfgRead = New System.ComponentModel.BackgroundWorker
        Me.BW_InspWrite = New System.ComponentModel.BackgroundWorker
        Me.OFD_CfgAbrir = New System.Windows.Forms.OpenFileDialog
        Me.OFD_Firmware = New System.Windows.Forms.OpenFileDialog
        Me.TB_Cfg = New Dalnolix.Wtr.Config.Application.FixedToolBar
        Me.TBB_Buscar = New System.Windows.Forms.ToolBarButton
        Me.TBB_Configurar = New System.Windows.Forms.ToolBarButton
        Me.TBB_Sensores = New System.Windows.Forms.ToolBarButton
        Me.TBB_Separador = New System.Windows.Forms.ToolBarButton
        Me.TBB_Vistas = New System.Windows.Forms.ToolBarButton
        Me.P_Botones.SuspendLayout()
        Me.SuspendLayout()
        '
        'IL_Toolbar
        '
        Me.IL_Toolbar.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.IL_Toolbar.ImageSize = New System.Drawing.Size(1, 23)
        Me.IL_Toolbar.TransparentColor = System.Drawing.Color.Transparent
        '
        'P_Botones
        '
        Me.P_Botones.BackColor = System.Drawing.SystemColors.Control
        Me.P_Botones.Controls.Add(Me.P_Top2)
        Me.P_Botones.Controls.Add(Me.B_Cerrar)
        Me.P_Botones.Controls.Add(Me.P_Top1)
        Me.P_Botones.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_Botones.Location = New System.Drawing.Point(0, 360)
        Me.P_Botones.Name = "P_Botones"
        Me.P_Botones.Size = New System.Drawing.Size(784, 48)
        Me.P_Botones.TabIndex = 2
        '
        'P_Top2
        '
        Me.P_Top2.BackColor = System.Drawing.SystemColors.Window
        Me.P_Top2.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_Top2.Location = New System.Drawing.Point(0, 1)
        Me.P_Top2.Name = "P_Top2"
        Me.P_Top2.Size = New System.Drawing.Size(784, 1)
        Me.P_Top2.TabIndex = 2
        '
        'B_Cerrar
        '
        Me.B_Cerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Cerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_Cerrar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.B_Cerrar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_Cerrar.Location = New System.Drawing.Point(708, 12)
        Me.B_Cerrar.Name = "B_Cerrar"
        Me.B_Cerrar.Size = New System.Drawing.Size(64, 24)
        Me.B_Cerrar.TabIndex = 0
        Me.B_Cerrar.Text = "&Cerrar"
        '
        'P_Top1
        '
        Me.P_Top1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.P_Top1.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_Top1.Location = New System.Drawing.Point(0, 0)
        Me.P_Top1.Name = "P_Top1"
        Me.P_Top1.Size = New System.Drawing.Size(784, 1)
        Me.P_Top1.TabIndex = 0
        '
        'MainMenu
        '
        Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MI_Archivo, Me.MI_Equipos})
        '
        'MI_Archivo
        '
        Me.MI_Archivo.Index = 0
        Me.MI_Archivo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MI_Arv_Nueva, Me.MI_Arv_Abrir, Me.MI_Arv_Separador, Me.MI_Arv_Salir})
        Me.MI_Archivo.Text = "&Archivos"
        '
        'MI_Arv_Nueva
        '
        Me.MI_Arv_Nueva.Index = 0
        Me.MI_Arv_Nueva.Text = "&Nueva configuración"
        '
        'MI_Arv_Abrir
        '
        Me.MI_Arv_Abrir.Index = 1
        Me.MI_Arv_Abrir.Text = "&Abrir configuración"
        '
        'MI_Arv_Separador
        '
        Me.MI_Arv_Separador.Index = 2
        Me.MI_Arv_Separador.Text = "-"
        '
        'MI_Arv_Salir
        '
        Me.MI_Arv_Salir.Index = 3
        Me.MI_Arv_Salir.Text = "&Salir"
        '
        'MI_Equipos
        '
        Me.MI_Equipos.Index = 1
        Me.MI_Equipos.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MI_Eqp_Buscar_Por_IP, Me.MI_Eqp_Buscar, Me.MI_Eqp_Configurar, Me.MI_Eqp_Sensores, Me.MI_Eqp_Separador, Me.MI_Eqp_Firmware})
        Me.MI_Equipos.Text = "&Equipos"
        '
        'MI_Eqp_Buscar_Por_IP
        '
        Me.MI_Eqp_Buscar_Por_IP.Index = 0
        Me.MI_Eqp_Buscar_Por_IP.Shortcut = System.Windows.Forms.Shortcut.F2
        Me.MI_Eqp_Buscar_Por_IP.Text = "Buscar por &IP"
        '
        'MI_Eqp_Buscar
        '
        Me.MI_Eqp_Buscar.Index = 1
        Me.MI_Eqp_Buscar.Shortcut = System.Windows.Forms.Shortcut.F3
        Me.MI_Eqp_Buscar.Text = "&Buscar"
        '
        'MI_Eqp_Configurar
        '
        Me.MI_Eqp_Configurar.Index = 2
        Me.MI_Eqp_Configurar.Shortcut = System.Windows.Forms.Shortcut.F4
        Me.MI_Eqp_Configurar.Text = "&Configurar"
        '
        'MI_Eqp_Sensores
        '
        Me.MI_Eqp_Sensores.Index = 3
        Me.MI_Eqp_Sensores.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.MI_Eqp_Sensores.Text = "&Sensores"
        '
        'MI_Eqp_Separador
        '
        Me.MI_Eqp_Separador.Index = 4
        Me.MI_Eqp_Separador.Text = "-"
        '
        'MI_Eqp_Firmware
        '
        Me.MI_Eqp_Firmware.Index = 5
        Me.MI_Eqp_Firmware.Text = "Actualizar &Firmware"
        '
        'CM_Equipos
        '
        Me.CM_Equipos.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MI_Buscar, Me.MI_Configurar, Me.MI_Sensores, Me.MI_Separador, Me.MI_Firmware, Me.MI_SerialNumber})
        '
        'MI_Buscar
        '
        Me.MI_Buscar.Index = 0
        Me.MI_Buscar.Text = "Buscar"
        '
        'MI_Configurar
        '
        Me.MI_Configurar.Index = 1
        Me.MI_Configurar.Text = "Configurar"
        '
        'MI_Sensores
        '
        Me.MI_Sensores.Index = 2
        Me.MI_Sensores.Text = "Sensores"
        '
        'MI_Separador
        '
        Me.MI_Separador.Index = 3
        Me.MI_Separador.Text = "-"
        '
        'MI_Firmware
        '
        Me.MI_Firmware.Index = 4
        Me.MI_Firmware.Text = "Actualizar &Firmware"
        '
        'MI_SerialNumber
        '
        Me.MI_SerialNumber.Index = 5
        Me.MI_SerialNumber.Text = "Establecer el Número de Serie"
        '
        'LV_Equipos
        '
        Me.LV_Equipos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CH_Nombre, Me.CH_Equipo, Me.CH_NumeroDeSerie, Me.CH_Firmware, Me.CH_IP, Me.CH_Estado})
        Me.LV_Equipos.ContextMenu = Me.CM_Equipos
        Me.LV_Equipos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LV_Equipos.FullRowSelect = True
        Me.LV_Equipos.HideSelection = False
        Me.LV_Equipos.LabelWrap = False
        Me.LV_Equipos.Location = New System.Drawing.Point(0, 38)
        Me.LV_Equipos.MultiSelect = False
        Me.LV_Equipos.Name = "LV_Equipos"
        Me.LV_Equipos.Size = New System.Drawing.Size(784, 322)
        Me.LV_Equipos.SmallImageList = Me.IL_Equipos
        Me.LV_Equipos.TabIndex = 1
        Me.LV_Equipos.UseCompatibleStateImageBehavior = False
        Me.LV_Equipos.View = System.Windows.Forms.View.Details
        '
        'CH_Nombre
        '
        Me.CH_Nombre.Text = "Nombre"
        Me.CH_Nombre.Width = 200
        '
        'CH_Equipo
        '
        Me.CH_Equipo.Text = "Equipo"
        Me.CH_Equipo.Width = 140
        '
        'CH_NumeroDeSerie
        '
        Me.CH_NumeroDeSerie.Text = "Número de Serie"
        Me.CH_NumeroDeSerie.Width = 100
        '
        'CH_Firmware
        '
        Me.CH_Firmware.Text = "Firmware"
        Me.CH_Firmware.Width = 120
        '
        'CH_IP
        '
        Me.CH_IP.Text = "IP"
        Me.CH_IP.Width = 100
        '
        'CH_Estado
        '
        Me.CH_Estado.Text = "Estado"
        Me.CH_Estado.Width = 100
        '
        'IL_Equipos
        '
        Me.IL_Equipos.ImageStream = CType(resources.GetObject("IL_Equipos.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL_Equipos.TransparentColor = System.Drawing.Color.Transparent
        Me.IL_Equipos.Images.SetKeyName(0, "soltania 25x27.png")
        '
        'BW_InspWrite
        '
        Me.BW_InspWrite.WorkerReportsProgress = True
        '
        'OFD_CfgAbrir
        '
        Me.OFD_CfgAbrir.Filter = "Archivo de configuración (*.cfx) |*.cfx|Todos los Archivos (*.*)|*.*"
        Me.OFD_CfgAbrir.Title = "Abrir configuración"
        '
        'OFD_Firmware
        '
        Me.OFD_Firmware.Filter = "Archivo de firmware (*.fir)|*.fir|Todos los Archivos (*.*)|*.*"
        Me.OFD_Firmware.Title = "Actualizar firmware"
        '
        'TB_Cfg
        '
        Me.TB_Cfg.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.TB_Cfg.AutoSize = False
        Me.TB_Cfg.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.TBB_Buscar, Me.TBB_Configurar, Me.TBB_Sensores, Me.TBB_Separador, Me.TBB_Vistas})
        Me.TB_Cfg.ButtonSize = New System.Drawing.Size(66, 37)
        Me.TB_Cfg.Divider = False
        Me.TB_Cfg.DropDownArrows = True
        Me.TB_Cfg.ImageList = Me.IL_Toolbar
        Me.TB_Cfg.Location = New System.Drawing.Point(0, 0)
        Me.TB_Cfg.Name = "TB_Cfg"
        Me.TB_Cfg.ShowToolTips = True
        Me.TB_Cfg.Size = New System.Drawing.Size(784, 38)
        Me.TB_Cfg.TabIndex = 0
        Me.TB_Cfg.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'TBB_Buscar
        '
        Me.TBB_Buscar.Name = "TBB_Buscar"
        Me.TBB_Buscar.Text = "Buscar"
        Me.TBB_Buscar.ToolTipText = "Busca los equipos en la red"
        '
        'TBB_Configurar
        '
        Me.TBB_Configurar.Enabled = False
        Me.TBB_Configurar.Name = "TBB_Configurar"
        Me.TBB_Configurar.Text = "Configurar"
        Me.TBB_Configurar.ToolTipText = "Configurar el equipo seleccionado"
        '
        'TBB_Sensores
        '
        Me.TBB_Sensores.Enabled = False
        Me.TBB_Sensores.Name = "TBB_Sensores"
        Me.TBB_Sensores.Text = "Sensores"
        Me.TBB_Sensores.ToolTipText = "Muestra la lista de sensores del equipo seleccionado"
        '
        'TBB_Separador
        '
        Me.TBB_Separador.Name = "TBB_Separador"
        Me.TBB_Separador.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.TBB_Separador.Visible = False
        '
        'TBB_Vistas
        '
        Me.TBB_Vistas.Name = "TBB_Vistas"
        Me.TBB_Vistas.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.TBB_Vistas.Text = "Vistas"
        Me.TBB_Vistas.Visible = False
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.B_Cerrar
        Me.ClientSize = New System.Drawing.Size(784, 408)
        Me.Controls.Add(Me.LV_Equipos)
        Me.Controls.Add(Me.TB_Cfg)
        Me.Controls.Add(Me.P_Botones)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 297)
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WiTraq ROUTER Config 1.2"
        Me.P_Botones.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
