<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWtqFwUpd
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
        Me.P_Botones = New System.Windows.Forms.Panel()
        Me.P_Top2 = New System.Windows.Forms.Panel()
        Me.B_Cancelar = New System.Windows.Forms.Button()
        Me.P_Top1 = New System.Windows.Forms.Panel()
        Me.PB_Progreso = New System.Windows.Forms.ProgressBar()
        Me.L_Progreso = New System.Windows.Forms.Label()
        Me.BW_Firmware = New System.ComponentModel.BackgroundWorker()
        Me.P_Botones.SuspendLayout()
        Me.SuspendLayout()
        '
        'P_Botones
        '
        Me.P_Botones.BackColor = System.Drawing.SystemColors.Control
        Me.P_Botones.Controls.Add(Me.P_Top2)
        Me.P_Botones.Controls.Add(Me.B_Cancelar)
        Me.P_Botones.Controls.Add(Me.P_Top1)
        Me.P_Botones.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_Botones.Location = New System.Drawing.Point(0, 74)
        Me.P_Botones.Name = "P_Botones"
        Me.P_Botones.Size = New System.Drawing.Size(384, 48)
        Me.P_Botones.TabIndex = 2
        '
        'P_Top2
        '
        Me.P_Top2.BackColor = System.Drawing.SystemColors.Window
        Me.P_Top2.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_Top2.Location = New System.Drawing.Point(0, 1)
        Me.P_Top2.Name = "P_Top2"
        Me.P_Top2.Size = New System.Drawing.Size(384, 1)
        Me.P_Top2.TabIndex = 1
        '
        'B_Cancelar
        '
        Me.B_Cancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Cancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_Cancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.B_Cancelar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_Cancelar.Location = New System.Drawing.Point(308, 12)
        Me.B_Cancelar.Name = "B_Cancelar"
        Me.B_Cancelar.Size = New System.Drawing.Size(64, 24)
        Me.B_Cancelar.TabIndex = 0
        Me.B_Cancelar.Text = "&Cancelar"
        '
        'P_Top1
        '
        Me.P_Top1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.P_Top1.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_Top1.Location = New System.Drawing.Point(0, 0)
        Me.P_Top1.Name = "P_Top1"
        Me.P_Top1.Size = New System.Drawing.Size(384, 1)
        Me.P_Top1.TabIndex = 2
        '
        'PB_Progreso
        '
        Me.PB_Progreso.Location = New System.Drawing.Point(12, 36)
        Me.PB_Progreso.Name = "PB_Progreso"
        Me.PB_Progreso.Size = New System.Drawing.Size(360, 19)
        Me.PB_Progreso.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PB_Progreso.TabIndex = 1
        '
        'L_Progreso
        '
        Me.L_Progreso.Location = New System.Drawing.Point(9, 14)
        Me.L_Progreso.Name = "L_Progreso"
        Me.L_Progreso.Size = New System.Drawing.Size(363, 19)
        Me.L_Progreso.TabIndex = 0
        Me.L_Progreso.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BW_Firmware
        '
        Me.BW_Firmware.WorkerReportsProgress = True
        Me.BW_Firmware.WorkerSupportsCancellation = True
        '
        'FormWtqFwUpd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 122)
        Me.Controls.Add(Me.L_Progreso)
        Me.Controls.Add(Me.PB_Progreso)
        Me.Controls.Add(Me.P_Botones)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWtqFwUpd"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Progreso de actualización del firmware de WiTraq"
        Me.P_Botones.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents P_Botones As System.Windows.Forms.Panel
    Private WithEvents P_Top2 As System.Windows.Forms.Panel
    Private WithEvents B_Cancelar As System.Windows.Forms.Button
    Private WithEvents P_Top1 As System.Windows.Forms.Panel
    Private WithEvents L_Progreso As System.Windows.Forms.Label
    Private WithEvents PB_Progreso As System.Windows.Forms.ProgressBar
    Private WithEvents BW_Firmware As System.ComponentModel.BackgroundWorker
End Class
