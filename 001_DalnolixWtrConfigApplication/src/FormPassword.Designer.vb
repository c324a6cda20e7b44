<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPassword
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
        Me.B_Aceptar = New System.Windows.Forms.Button()
        Me.P_Top2 = New System.Windows.Forms.Panel()
        Me.B_Cancelar = New System.Windows.Forms.Button()
        Me.P_Top1 = New System.Windows.Forms.Panel()
        Me.CB_Password = New System.Windows.Forms.CheckBox()
        Me.L_Password = New System.Windows.Forms.Label()
        Me.TB_Password = New SpecialTextBox()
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
        Me.P_Botones.Location = New System.Drawing.Point(0, 73)
        Me.P_Botones.Name = "P_Botones"
        Me.P_Botones.Size = New System.Drawing.Size(301, 48)
        Me.P_Botones.TabIndex = 3
        '
        'B_Aceptar
        '
        Me.B_Aceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Aceptar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.B_Aceptar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_Aceptar.Location = New System.Drawing.Point(155, 12)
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
        Me.P_Top2.Size = New System.Drawing.Size(301, 1)
        Me.P_Top2.TabIndex = 2
        '
        'B_Cancelar
        '
        Me.B_Cancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Cancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_Cancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.B_Cancelar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_Cancelar.Location = New System.Drawing.Point(225, 12)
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
        Me.P_Top1.Size = New System.Drawing.Size(301, 1)
        Me.P_Top1.TabIndex = 3
        '
        'CB_Password
        '
        Me.CB_Password.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CB_Password.Location = New System.Drawing.Point(237, 22)
        Me.CB_Password.Margin = New System.Windows.Forms.Padding(0)
        Me.CB_Password.Name = "CB_Password"
        Me.CB_Password.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_Password.Size = New System.Drawing.Size(35, 26)
        Me.CB_Password.TabIndex = 2
        Me.CB_Password.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_Password.UseVisualStyleBackColor = True
        '
        'L_Password
        '
        Me.L_Password.Location = New System.Drawing.Point(12, 28)
        Me.L_Password.Margin = New System.Windows.Forms.Padding(0)
        Me.L_Password.Name = "L_Password"
        Me.L_Password.Size = New System.Drawing.Size(118, 20)
        Me.L_Password.TabIndex = 0
        Me.L_Password.Text = "Contraseña:"
        '
        'TB_Password
        '
        Me.TB_Password.CeroLengthEnable = False
        Me.TB_Password.LetterValid = False
        Me.TB_Password.Location = New System.Drawing.Point(89, 25)
        Me.TB_Password.MaxLength = 8
        Me.TB_Password.MinLength = 1
        Me.TB_Password.Name = "TB_Password"
        Me.TB_Password.NumberValid = True
        Me.TB_Password.ShortcutsEnabled = False
        Me.TB_Password.Size = New System.Drawing.Size(161, 20)
        Me.TB_Password.TabIndex = 1
        Me.TB_Password.UseSystemPasswordChar = True
        Me.TB_Password.ValidChars = Nothing
        '
        'FormPassword
        '
        Me.AcceptButton = Me.B_Aceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.B_Cancelar
        Me.ClientSize = New System.Drawing.Size(301, 121)
        Me.Controls.Add(Me.TB_Password)
        Me.Controls.Add(Me.CB_Password)
        Me.Controls.Add(Me.L_Password)
        Me.Controls.Add(Me.P_Botones)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPassword"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Contraseña"
        Me.P_Botones.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents P_Botones As System.Windows.Forms.Panel
    Private WithEvents B_Aceptar As System.Windows.Forms.Button
    Private WithEvents P_Top2 As System.Windows.Forms.Panel
    Private WithEvents B_Cancelar As System.Windows.Forms.Button
    Private WithEvents P_Top1 As System.Windows.Forms.Panel
    Private WithEvents CB_Password As System.Windows.Forms.CheckBox
    Private WithEvents L_Password As System.Windows.Forms.Label
    Private WithEvents TB_Password As SpecialTextBox
End Class
