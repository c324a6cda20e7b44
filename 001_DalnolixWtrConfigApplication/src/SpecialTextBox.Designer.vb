Partial Friend Class SpecialTextBox
    Inherits System.Windows.Forms.TextBox

    ' Dispose reemplaza al método Dispose del componente base
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        ' Limpia los componentes del proyecto
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)

    End Sub

    Private components As System.ComponentModel.IContainer

    ' Requerido por el Diseñador de Windows Forms
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'SpecialTextBox
        '
        Me.Size = New System.Drawing.Size(208, 20)
        Me.ResumeLayout(False)
    End Sub

End Class
