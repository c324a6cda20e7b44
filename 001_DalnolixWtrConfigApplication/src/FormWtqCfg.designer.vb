<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWtqCfg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWtqCfg))
        Me.P_Botones = New System.Windows.Forms.Panel()
        Me.B_Aceptar = New System.Windows.Forms.Button()
        Me.P_Top2 = New System.Windows.Forms.Panel()
        Me.B_Cancelar = New System.Windows.Forms.Button()
        Me.P_Top1 = New System.Windows.Forms.Panel()
        Me.BW_SetWrite = New System.ComponentModel.BackgroundWorker()
        Me.L_NumSerie = New System.Windows.Forms.Label()
        Me.L_Name = New System.Windows.Forms.Label()
        Me.TB_Nombre = New System.Windows.Forms.TextBox()
        Me.TB_NumSerie = New System.Windows.Forms.TextBox()
        Me.L_Header = New System.Windows.Forms.Label()
        Me.CB_Canal = New System.Windows.Forms.ComboBox()
        Me.L_Channel = New System.Windows.Forms.Label()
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
        Me.P_Botones.Location = New System.Drawing.Point(0, 108)
        Me.P_Botones.Name = "P_Botones"
        Me.P_Botones.Size = New System.Drawing.Size(378, 48)
        Me.P_Botones.TabIndex = 7
        '
        'B_Aceptar
        '
        Me.B_Aceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Aceptar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.B_Aceptar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_Aceptar.Location = New System.Drawing.Point(232, 12)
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
        Me.P_Top2.Size = New System.Drawing.Size(378, 1)
        Me.P_Top2.TabIndex = 3
        '
        'B_Cancelar
        '
        Me.B_Cancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Cancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_Cancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.B_Cancelar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_Cancelar.Location = New System.Drawing.Point(302, 12)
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
        Me.P_Top1.Size = New System.Drawing.Size(378, 1)
        Me.P_Top1.TabIndex = 2
        '
        'L_NumSerie
        '
        Me.L_NumSerie.Location = New System.Drawing.Point(12, 45)
        Me.L_NumSerie.Name = "L_NumSerie"
        Me.L_NumSerie.Size = New System.Drawing.Size(120, 20)
        Me.L_NumSerie.TabIndex = 2
        Me.L_NumSerie.Text = "Número de Serie:"
        '
        'L_Name
        '
        Me.L_Name.Location = New System.Drawing.Point(12, 75)
        Me.L_Name.Name = "L_Name"
        Me.L_Name.Size = New System.Drawing.Size(120, 20)
        Me.L_Name.TabIndex = 5
        Me.L_Name.Text = "Nombre:"
        '
        'TB_Nombre
        '
        Me.TB_Nombre.BackColor = System.Drawing.SystemColors.Window
        Me.TB_Nombre.Location = New System.Drawing.Point(138, 72)
        Me.TB_Nombre.MaxLength = 23
        Me.TB_Nombre.Name = "TB_Nombre"
        Me.TB_Nombre.Size = New System.Drawing.Size(229, 20)
        Me.TB_Nombre.TabIndex = 6
        '
        'TB_NumSerie
        '
        Me.TB_NumSerie.BackColor = System.Drawing.SystemColors.Window
        Me.TB_NumSerie.Location = New System.Drawing.Point(184, 42)
        Me.TB_NumSerie.MaxLength = 5
        Me.TB_NumSerie.Name = "TB_NumSerie"
        Me.TB_NumSerie.Size = New System.Drawing.Size(183, 20)
        Me.TB_NumSerie.TabIndex = 4
        '
        'L_Header
        '
        Me.L_Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_Header.Location = New System.Drawing.Point(135, 41)
        Me.L_Header.Name = "L_Header"
        Me.L_Header.Size = New System.Drawing.Size(59, 20)
        Me.L_Header.TabIndex = 3
        Me.L_Header.Text = "5420 - "
        Me.L_Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Canal
        '
        Me.CB_Canal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Canal.FormattingEnabled = True
        Me.CB_Canal.Location = New System.Drawing.Point(138, 12)
        Me.CB_Canal.Name = "CB_Canal"
        Me.CB_Canal.Size = New System.Drawing.Size(228, 21)
        Me.CB_Canal.TabIndex = 1
        '
        'L_Channel
        '
        Me.L_Channel.Location = New System.Drawing.Point(12, 15)
        Me.L_Channel.Name = "L_Channel"
        Me.L_Channel.Size = New System.Drawing.Size(120, 20)
        Me.L_Channel.TabIndex = 0
        Me.L_Channel.Text = "Canal:"
        '
        'FormWtqCfg
        '
        Me.AcceptButton = Me.B_Aceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.B_Cancelar
        Me.ClientSize = New System.Drawing.Size(378, 156)
        Me.Controls.Add(Me.L_Channel)
        Me.Controls.Add(Me.CB_Canal)
        Me.Controls.Add(Me.TB_NumSerie)
        Me.Controls.Add(Me.TB_Nombre)
        Me.Controls.Add(Me.L_Name)
        Me.Controls.Add(Me.L_NumSerie)
        Me.Controls.Add(Me.P_Botones)
        Me.Controls.Add(Me.L_Header)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWtqCfg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Propiedades del WiTraq"
        Me.P_Botones.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents P_Botones As System.Windows.Forms.Panel
    Private WithEvents P_Top2 As System.Windows.Forms.Panel
    Private WithEvents B_Cancelar As System.Windows.Forms.Button
    Private WithEvents P_Top1 As System.Windows.Forms.Panel
    Private WithEvents B_Aceptar As System.Windows.Forms.Button
    Private WithEvents BW_SetWrite As System.ComponentModel.BackgroundWorker
    Private WithEvents L_NumSerie As System.Windows.Forms.Label
    Private WithEvents L_Name As System.Windows.Forms.Label
    Private WithEvents TB_Nombre As System.Windows.Forms.TextBox
    Private WithEvents TB_NumSerie As System.Windows.Forms.TextBox
    Private WithEvents L_Header As System.Windows.Forms.Label
    Private WithEvents CB_Canal As System.Windows.Forms.ComboBox
    Private WithEvents L_Channel As System.Windows.Forms.Label
End Class
