<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormWtqList
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWtqList))
        Me.P_Botones = New System.Windows.Forms.Panel()
        Me.P_Top2 = New System.Windows.Forms.Panel()
        Me.P_Top1 = New System.Windows.Forms.Panel()
        Me.B_Cerrar = New System.Windows.Forms.Button()
        Me.LV_WiTraq = New Dalnolix.Wtr.Config.Application.FormWtqList.WtqListView()
        Me.CH_Canal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_NumSerie = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_Nombre = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_Hardware = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_Firmware = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_Estado = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_Link = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_Rx = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_Signal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_Battery = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CM_WiTraq = New System.Windows.Forms.ContextMenu()
        Me.MI_Firmware = New System.Windows.Forms.MenuItem()
        Me.BW_WtqList = New System.ComponentModel.BackgroundWorker()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.OFD_Firmware = New System.Windows.Forms.OpenFileDialog()
        Me.P_Botones.SuspendLayout()
        Me.SuspendLayout()
        '
        'P_Botones
        '
        Me.P_Botones.BackColor = System.Drawing.SystemColors.Control
        Me.P_Botones.Controls.Add(Me.P_Top2)
        Me.P_Botones.Controls.Add(Me.P_Top1)
        Me.P_Botones.Controls.Add(Me.B_Cerrar)
        Me.P_Botones.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_Botones.Location = New System.Drawing.Point(0, 514)
        Me.P_Botones.Name = "P_Botones"
        Me.P_Botones.Size = New System.Drawing.Size(784, 48)
        Me.P_Botones.TabIndex = 1
        '
        'P_Top2
        '
        Me.P_Top2.BackColor = System.Drawing.SystemColors.Window
        Me.P_Top2.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_Top2.Location = New System.Drawing.Point(0, 1)
        Me.P_Top2.Name = "P_Top2"
        Me.P_Top2.Size = New System.Drawing.Size(784, 1)
        Me.P_Top2.TabIndex = 1
        '
        'P_Top1
        '
        Me.P_Top1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.P_Top1.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_Top1.Location = New System.Drawing.Point(0, 0)
        Me.P_Top1.Name = "P_Top1"
        Me.P_Top1.Size = New System.Drawing.Size(784, 1)
        Me.P_Top1.TabIndex = 2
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
        'LV_WiTraq
        '
        Me.LV_WiTraq.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CH_Canal, Me.CH_NumSerie, Me.CH_Nombre, Me.CH_Hardware, Me.CH_Firmware, Me.CH_Estado, Me.CH_Link, Me.CH_Rx, Me.CH_Signal, Me.CH_Battery})
        Me.LV_WiTraq.ContextMenu = Me.CM_WiTraq
        Me.LV_WiTraq.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LV_WiTraq.FullRowSelect = True
        Me.LV_WiTraq.LabelWrap = False
        Me.LV_WiTraq.Location = New System.Drawing.Point(0, 0)
        Me.LV_WiTraq.MultiSelect = False
        Me.LV_WiTraq.Name = "LV_WiTraq"
        Me.LV_WiTraq.OwnerDraw = True
        Me.LV_WiTraq.Size = New System.Drawing.Size(784, 514)
        Me.LV_WiTraq.TabIndex = 0
        Me.LV_WiTraq.UseCompatibleStateImageBehavior = False
        Me.LV_WiTraq.View = System.Windows.Forms.View.Details
        '
        'CH_Canal
        '
        Me.CH_Canal.Text = "Canal"
        Me.CH_Canal.Width = 56
        '
        'CH_NumSerie
        '
        Me.CH_NumSerie.Text = "WiTraq"
        Me.CH_NumSerie.Width = 72
        '
        'CH_Nombre
        '
        Me.CH_Nombre.Text = "Nombre"
        Me.CH_Nombre.Width = 180
        '
        'CH_Hardware
        '
        Me.CH_Hardware.Text = "Hardware"
        Me.CH_Hardware.Width = 80
        '
        'CH_Firmware
        '
        Me.CH_Firmware.Text = "Firmware"
        Me.CH_Firmware.Width = 72
        '
        'CH_Estado
        '
        Me.CH_Estado.Text = "Estado"
        Me.CH_Estado.Width = 120
        '
        'CH_Link
        '
        Me.CH_Link.Text = "Link"
        Me.CH_Link.Width = 36
        '
        'CH_Rx
        '
        Me.CH_Rx.Text = "Rx"
        Me.CH_Rx.Width = 36
        '
        'CH_Signal
        '
        Me.CH_Signal.Text = "Señal"
        Me.CH_Signal.Width = 48
        '
        'CH_Battery
        '
        Me.CH_Battery.Text = "Batería"
        Me.CH_Battery.Width = 56
        '
        'CM_WiTraq
        '
        Me.CM_WiTraq.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MI_Firmware})
        '
        'MI_Firmware
        '
        Me.MI_Firmware.Index = 0
        Me.MI_Firmware.Text = "Actualizar &Firmware"
        '
        'BW_WtqList
        '
        Me.BW_WtqList.WorkerReportsProgress = True
        Me.BW_WtqList.WorkerSupportsCancellation = True
        '
        'OFD_Firmware
        '
        Me.OFD_Firmware.Filter = "Archivo de firmware (*.fir)|*.fir|Todos los Archivos (*.*)|*.*"
        Me.OFD_Firmware.Title = "Actualizar firmware"
        '
        'FormWtqList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.B_Cerrar
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.LV_WiTraq)
        Me.Controls.Add(Me.P_Botones)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWtqList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sensores de WiTraq ROUTER #"
        Me.P_Botones.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents P_Botones As System.Windows.Forms.Panel
    Private WithEvents P_Top2 As System.Windows.Forms.Panel
    Private WithEvents P_Top1 As System.Windows.Forms.Panel
    Private WithEvents B_Cerrar As System.Windows.Forms.Button
    Private WithEvents LV_WiTraq As WtqListView
    Private WithEvents CH_NumSerie As System.Windows.Forms.ColumnHeader
    Private WithEvents CH_Nombre As System.Windows.Forms.ColumnHeader
    Private WithEvents CH_Hardware As System.Windows.Forms.ColumnHeader
    Private WithEvents CH_Firmware As System.Windows.Forms.ColumnHeader
    Private WithEvents CH_Link As System.Windows.Forms.ColumnHeader
    Private WithEvents CH_Rx As System.Windows.Forms.ColumnHeader
    Private WithEvents CH_Signal As System.Windows.Forms.ColumnHeader
    Private WithEvents CH_Battery As System.Windows.Forms.ColumnHeader
    Private WithEvents BW_WtqList As System.ComponentModel.BackgroundWorker
    Private WithEvents ToolTip As System.Windows.Forms.ToolTip
    Private WithEvents CH_Canal As ColumnHeader
    Private WithEvents CH_Estado As ColumnHeader
    Private WithEvents CM_WiTraq As ContextMenu
    Private WithEvents MI_Firmware As MenuItem
    Private WithEvents OFD_Firmware As OpenFileDialog
End Class
