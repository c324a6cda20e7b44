<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class FormIP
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
        Me.B_Aceptar = New System.Windows.Forms.Button()
        Me.B_Cancelar = New System.Windows.Forms.Button()
        Me.IB_IpAddress = New Dalnolix.Wtr.Config.Application.IPBox()
        Me.L_Ip = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'B_Aceptar
        '
        Me.B_Aceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Aceptar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.B_Aceptar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_Aceptar.Location = New System.Drawing.Point(90, 57)
        Me.B_Aceptar.Name = "B_Aceptar"
        Me.B_Aceptar.Size = New System.Drawing.Size(64, 24)
        Me.B_Aceptar.TabIndex = 2
        Me.B_Aceptar.Text = "&Aceptar"
        '
        'B_Cancelar
        '
        Me.B_Cancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Cancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_Cancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.B_Cancelar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_Cancelar.Location = New System.Drawing.Point(166, 57)
        Me.B_Cancelar.Name = "B_Cancelar"
        Me.B_Cancelar.Size = New System.Drawing.Size(64, 24)
        Me.B_Cancelar.TabIndex = 3
        Me.B_Cancelar.Text = "&Cancelar"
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
        Me.IB_IpAddress.IpAddr = CType(0UI, UInteger)
        Me.IB_IpAddress.Location = New System.Drawing.Point(91, 12)
        Me.IB_IpAddress.Name = "IB_IpAddress"
        Me.IB_IpAddress.Size = New System.Drawing.Size(140, 20)
        Me.IB_IpAddress.TabIndex = 1
        '
        'L_Ip
        '
        Me.L_Ip.AutoSize = True
        Me.L_Ip.Location = New System.Drawing.Point(17, 19)
        Me.L_Ip.Name = "L_Ip"
        Me.L_Ip.Size = New System.Drawing.Size(68, 13)
        Me.L_Ip.TabIndex = 4
        Me.L_Ip.Text = "Dirección IP:"
        '
        'FormIP
        '
        Me.AcceptButton = Me.B_Aceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.B_Cancelar
        Me.ClientSize = New System.Drawing.Size(277, 93)
        Me.Controls.Add(Me.L_Ip)
        Me.Controls.Add(Me.IB_IpAddress)
        Me.Controls.Add(Me.B_Cancelar)
        Me.Controls.Add(Me.B_Aceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormIP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Buscar por direccion IP"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents B_Aceptar As System.Windows.Forms.Button
    Private WithEvents B_Cancelar As System.Windows.Forms.Button
    Private WithEvents IB_IpAddress As Dalnolix.Wtr.Config.Application.IPBox
    Private WithEvents L_Ip As System.Windows.Forms.Label
End Class
