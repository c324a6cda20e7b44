<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormFirmware
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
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

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.P_Botones = New System.Windows.Forms.Panel()
		Me.B_Aceptar = New System.Windows.Forms.Button()
		Me.P_Top2 = New System.Windows.Forms.Panel()
		Me.B_Cancelar = New System.Windows.Forms.Button()
		Me.P_Top1 = New System.Windows.Forms.Panel()
		Me.L_Descripcion = New System.Windows.Forms.Label()
		Me.L_Version = New System.Windows.Forms.Label()
		Me.L_Nombre = New System.Windows.Forms.Label()
		Me.TB_Nombre = New System.Windows.Forms.TextBox()
		Me.TB_Version = New System.Windows.Forms.TextBox()
		Me.TB_Descripcion = New System.Windows.Forms.TextBox()
		Me.P_Botones.SuspendLayout()
		Me.SuspendLayout()
		'
		'P_Botones
		'
		Me.P_Botones.BackColor = System.Drawing.SystemColors.Control
		Me.P_Botones.Controls.Add(Me.B_Aceptar)
		Me.P_Botones.Controls.Add(Me.P_Top2)
		Me.P_Botones.Controls.Add(Me.B_Cancelar)
		Me.P_Botones.Controls.Add(Me.P_Top1)
		Me.P_Botones.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.P_Botones.Location = New System.Drawing.Point(0, 214)
		Me.P_Botones.Name = "P_Botones"
		Me.P_Botones.Size = New System.Drawing.Size(384, 48)
		Me.P_Botones.TabIndex = 6
		'
		'B_Aceptar
		'
		Me.B_Aceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.B_Aceptar.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.B_Aceptar.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.B_Aceptar.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.B_Aceptar.Location = New System.Drawing.Point(238, 12)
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
		Me.P_Top2.Size = New System.Drawing.Size(384, 1)
		Me.P_Top2.TabIndex = 2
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
		Me.B_Cancelar.TabIndex = 1
		Me.B_Cancelar.Text = "&Cancelar"
		'
		'P_Top1
		'
		Me.P_Top1.BackColor = System.Drawing.SystemColors.ControlDark
		Me.P_Top1.Dock = System.Windows.Forms.DockStyle.Top
		Me.P_Top1.Location = New System.Drawing.Point(0, 0)
		Me.P_Top1.Name = "P_Top1"
		Me.P_Top1.Size = New System.Drawing.Size(384, 1)
		Me.P_Top1.TabIndex = 3
		'
		'L_Descripcion
		'
		Me.L_Descripcion.Location = New System.Drawing.Point(12, 67)
		Me.L_Descripcion.Name = "L_Descripcion"
		Me.L_Descripcion.Size = New System.Drawing.Size(80, 16)
		Me.L_Descripcion.TabIndex = 4
		Me.L_Descripcion.Text = "Descripción:"
		'
		'L_Version
		'
		Me.L_Version.Location = New System.Drawing.Point(12, 41)
		Me.L_Version.Name = "L_Version"
		Me.L_Version.Size = New System.Drawing.Size(80, 16)
		Me.L_Version.TabIndex = 2
		Me.L_Version.Text = "Versión:"
		'
		'L_Nombre
		'
		Me.L_Nombre.Location = New System.Drawing.Point(12, 15)
		Me.L_Nombre.Name = "L_Nombre"
		Me.L_Nombre.Size = New System.Drawing.Size(80, 16)
		Me.L_Nombre.TabIndex = 0
		Me.L_Nombre.Text = "Nombre:"
		'
		'TB_Nombre
		'
		Me.TB_Nombre.BackColor = System.Drawing.SystemColors.Window
		Me.TB_Nombre.Location = New System.Drawing.Point(98, 12)
		Me.TB_Nombre.Name = "TB_Nombre"
		Me.TB_Nombre.ReadOnly = True
		Me.TB_Nombre.Size = New System.Drawing.Size(274, 20)
		Me.TB_Nombre.TabIndex = 1
		'
		'TB_Version
		'
		Me.TB_Version.BackColor = System.Drawing.SystemColors.Window
		Me.TB_Version.Location = New System.Drawing.Point(98, 38)
		Me.TB_Version.Name = "TB_Version"
		Me.TB_Version.ReadOnly = True
		Me.TB_Version.Size = New System.Drawing.Size(274, 20)
		Me.TB_Version.TabIndex = 3
		'
		'TB_Descripcion
		'
		Me.TB_Descripcion.BackColor = System.Drawing.SystemColors.Window
		Me.TB_Descripcion.Location = New System.Drawing.Point(98, 64)
		Me.TB_Descripcion.Multiline = True
		Me.TB_Descripcion.Name = "TB_Descripcion"
		Me.TB_Descripcion.ReadOnly = True
		Me.TB_Descripcion.Size = New System.Drawing.Size(274, 145)
		Me.TB_Descripcion.TabIndex = 5
		'
		'FormFirmware
		'
		Me.AcceptButton = Me.B_Aceptar
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.B_Cancelar
		Me.ClientSize = New System.Drawing.Size(384, 262)
		Me.Controls.Add(Me.TB_Descripcion)
		Me.Controls.Add(Me.TB_Version)
		Me.Controls.Add(Me.TB_Nombre)
		Me.Controls.Add(Me.L_Descripcion)
		Me.Controls.Add(Me.L_Version)
		Me.Controls.Add(Me.L_Nombre)
		Me.Controls.Add(Me.P_Botones)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormFirmware"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Detalle del Firmware"
		Me.P_Botones.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Private WithEvents P_Botones As Panel
	Private WithEvents B_Aceptar As Button
	Private WithEvents P_Top2 As Panel
	Private WithEvents B_Cancelar As Button
	Private WithEvents P_Top1 As Panel
	Private WithEvents L_Descripcion As Label
	Private WithEvents L_Version As Label
	Private WithEvents L_Nombre As Label
	Private WithEvents TB_Nombre As TextBox
	Private WithEvents TB_Version As TextBox
	Private WithEvents TB_Descripcion As TextBox
End Class
