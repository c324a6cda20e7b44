<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormEqpSet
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEqpSet))
        Me.P_Botones = New System.Windows.Forms.Panel()
        Me.B_Aceptar = New System.Windows.Forms.Button()
        Me.P_Top2 = New System.Windows.Forms.Panel()
        Me.B_Cancelar = New System.Windows.Forms.Button()
        Me.P_Top1 = New System.Windows.Forms.Panel()
        Me.BW_SetWrite = New System.ComponentModel.BackgroundWorker()
        Me.L_HwName = New System.Windows.Forms.Label()
        Me.L_HwVersion = New System.Windows.Forms.Label()
        Me.L_SerialNumber = New System.Windows.Forms.Label()
        Me.TB_HwName = New System.Windows.Forms.TextBox()
        Me.TB_HwVersion = New System.Windows.Forms.TextBox()
        Me.L_Prefijo = New System.Windows.Forms.Label()
        Me.NB_SerialNumber = New Dalnolix.Wtr.Config.Application.SpecialTextBox()
        Me.TB_HwRevision = New System.Windows.Forms.TextBox()
        Me.L_HwRevision = New System.Windows.Forms.Label()
        Me.NB_PcbIdent = New Dalnolix.Wtr.Config.Application.SpecialTextBox()
        Me.L_PcbIdent = New System.Windows.Forms.Label()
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
        Me.P_Botones.Location = New System.Drawing.Point(0, 172)
        Me.P_Botones.Name = "P_Botones"
        Me.P_Botones.Size = New System.Drawing.Size(389, 48)
        Me.P_Botones.TabIndex = 11
        '
        'B_Aceptar
        '
        Me.B_Aceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Aceptar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.B_Aceptar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_Aceptar.Location = New System.Drawing.Point(243, 12)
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
        Me.P_Top2.Size = New System.Drawing.Size(389, 1)
        Me.P_Top2.TabIndex = 2
        '
        'B_Cancelar
        '
        Me.B_Cancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Cancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_Cancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.B_Cancelar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_Cancelar.Location = New System.Drawing.Point(313, 12)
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
        Me.P_Top1.Size = New System.Drawing.Size(389, 1)
        Me.P_Top1.TabIndex = 3
        '
        'BW_SetWrite
        '
        '
        'L_HwName
        '
        Me.L_HwName.Location = New System.Drawing.Point(12, 15)
        Me.L_HwName.Name = "L_HwName"
        Me.L_HwName.Size = New System.Drawing.Size(120, 20)
        Me.L_HwName.TabIndex = 0
        Me.L_HwName.Text = "Nombre del Hardware:"
        '
        'L_HwVersion
        '
        Me.L_HwVersion.Location = New System.Drawing.Point(12, 45)
        Me.L_HwVersion.Name = "L_HwVersion"
        Me.L_HwVersion.Size = New System.Drawing.Size(120, 20)
        Me.L_HwVersion.TabIndex = 2
        Me.L_HwVersion.Text = "Versión de Hardware:"
        '
        'L_SerialNumber
        '
        Me.L_SerialNumber.Location = New System.Drawing.Point(12, 107)
        Me.L_SerialNumber.Name = "L_SerialNumber"
        Me.L_SerialNumber.Size = New System.Drawing.Size(120, 20)
        Me.L_SerialNumber.TabIndex = 6
        Me.L_SerialNumber.Text = "Número de Serie:"
        '
        'TB_HwName
        '
        Me.TB_HwName.BackColor = System.Drawing.SystemColors.Window
        Me.TB_HwName.Location = New System.Drawing.Point(138, 12)
        Me.TB_HwName.Name = "TB_HwName"
        Me.TB_HwName.ReadOnly = True
        Me.TB_HwName.Size = New System.Drawing.Size(229, 20)
        Me.TB_HwName.TabIndex = 1
        Me.TB_HwName.TabStop = False
        '
        'TB_HwVersion
        '
        Me.TB_HwVersion.BackColor = System.Drawing.SystemColors.Window
        Me.TB_HwVersion.Location = New System.Drawing.Point(138, 42)
        Me.TB_HwVersion.Name = "TB_HwVersion"
        Me.TB_HwVersion.ReadOnly = True
        Me.TB_HwVersion.Size = New System.Drawing.Size(229, 20)
        Me.TB_HwVersion.TabIndex = 3
        Me.TB_HwVersion.TabStop = False
        '
        'L_Prefijo
        '
        Me.L_Prefijo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_Prefijo.Location = New System.Drawing.Point(135, 105)
        Me.L_Prefijo.Name = "L_Prefijo"
        Me.L_Prefijo.Size = New System.Drawing.Size(57, 20)
        Me.L_Prefijo.TabIndex = 7
        Me.L_Prefijo.Text = "54XX -"
        '
        'NB_SerialNumber
        '
        Me.NB_SerialNumber.CeroLengthEnable = True
        Me.NB_SerialNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NB_SerialNumber.LetterValid = True
        Me.NB_SerialNumber.Location = New System.Drawing.Point(190, 102)
        Me.NB_SerialNumber.MaxLength = 5
        Me.NB_SerialNumber.MinLength = 0
        Me.NB_SerialNumber.Name = "NB_SerialNumber"
        Me.NB_SerialNumber.NumberValid = True
        Me.NB_SerialNumber.Size = New System.Drawing.Size(177, 22)
        Me.NB_SerialNumber.TabIndex = 8
        Me.NB_SerialNumber.ValidChars = Nothing
        '
        'TB_HwRevision
        '
        Me.TB_HwRevision.BackColor = System.Drawing.SystemColors.Window
        Me.TB_HwRevision.Location = New System.Drawing.Point(138, 72)
        Me.TB_HwRevision.Name = "TB_HwRevision"
        Me.TB_HwRevision.ReadOnly = True
        Me.TB_HwRevision.Size = New System.Drawing.Size(229, 20)
        Me.TB_HwRevision.TabIndex = 5
        Me.TB_HwRevision.TabStop = False
        '
        'L_HwRevision
        '
        Me.L_HwRevision.Location = New System.Drawing.Point(12, 75)
        Me.L_HwRevision.Name = "L_HwRevision"
        Me.L_HwRevision.Size = New System.Drawing.Size(120, 20)
        Me.L_HwRevision.TabIndex = 4
        Me.L_HwRevision.Text = "Revisión de Hardware:"
        '
        'NB_PcbIdent
        '
        Me.NB_PcbIdent.CeroLengthEnable = True
        Me.NB_PcbIdent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NB_PcbIdent.LetterValid = True
        Me.NB_PcbIdent.Location = New System.Drawing.Point(191, 135)
        Me.NB_PcbIdent.MaxLength = 5
        Me.NB_PcbIdent.MinLength = 0
        Me.NB_PcbIdent.Name = "NB_PcbIdent"
        Me.NB_PcbIdent.NumberValid = True
        Me.NB_PcbIdent.Size = New System.Drawing.Size(177, 22)
        Me.NB_PcbIdent.TabIndex = 10
        Me.NB_PcbIdent.ValidChars = Nothing
        '
        'L_PcbIdent
        '
        Me.L_PcbIdent.Location = New System.Drawing.Point(12, 140)
        Me.L_PcbIdent.Name = "L_PcbIdent"
        Me.L_PcbIdent.Size = New System.Drawing.Size(120, 20)
        Me.L_PcbIdent.TabIndex = 9
        Me.L_PcbIdent.Text = "Número de Placa:"
        '
        'FormEqpSet
        '
        Me.AcceptButton = Me.B_Aceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.B_Cancelar
        Me.ClientSize = New System.Drawing.Size(389, 220)
        Me.Controls.Add(Me.NB_PcbIdent)
        Me.Controls.Add(Me.L_PcbIdent)
        Me.Controls.Add(Me.TB_HwRevision)
        Me.Controls.Add(Me.L_HwRevision)
        Me.Controls.Add(Me.NB_SerialNumber)
        Me.Controls.Add(Me.L_Prefijo)
        Me.Controls.Add(Me.TB_HwVersion)
        Me.Controls.Add(Me.TB_HwName)
        Me.Controls.Add(Me.L_SerialNumber)
        Me.Controls.Add(Me.L_HwVersion)
        Me.Controls.Add(Me.L_HwName)
        Me.Controls.Add(Me.P_Botones)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormEqpSet"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Seteos de Fábrica"
        Me.P_Botones.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents P_Botones As Panel
    Private WithEvents P_Top2 As Panel
    Private WithEvents B_Cancelar As Button
    Private WithEvents P_Top1 As Panel
    Private WithEvents B_Aceptar As Button
    Private WithEvents BW_SetWrite As System.ComponentModel.BackgroundWorker

    Private WithEvents L_HwName As Windows.Forms.Label

    Private WithEvents L_HwVersion As Windows.Forms.Label

    Private WithEvents L_SerialNumber As Windows.Forms.Label

    Private WithEvents TB_HwName As Windows.Forms.TextBox

    Private WithEvents TB_HwVersion As Windows.Forms.TextBox

    Private WithEvents NB_SerialNumber As SpecialTextBox

    Private WithEvents L_Prefijo As Windows.Forms.Label

    Private WithEvents TB_HwRevision As Windows.Forms.TextBox

    Private WithEvents L_HwRevision As Windows.Forms.Label

    Private WithEvents NB_PcbIdent As SpecialTextBox
    Private WithEvents L_PcbIdent As Windows.Forms.Label
End Class
