''' <summary>
''' Asks for a numeric password and, when the user accepts, exposes it through PswdValue as a UInt32
''' between 1 and 99999999. Each check in the accept handler shows an error, selects the text and
''' returns focus to the box, so the dialog stays open until a valid value is entered. Only a fully
''' valid entry sets DialogResult to OK, and callers read PswdValue only after that. A checkbox
''' switches the box between masked and plain text.
''' </summary>
Public Class FormPassword
    '
    ' Constructor
    '
    Public Sub New()
        ' llamada exigida por el diseñador
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub
    '
    ' Atributos privados
    '
    Private m_PswdValue As UInt32
    '
    ' Properties
    '
    Public ReadOnly Property PswdValue As UInt32
        Get
            Return m_PswdValue
        End Get
    End Property
    '
    ' B_Aceptar
    '
    Private Sub B_Aceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_Aceptar.Click
        ' ValidText is checked first, before the length and character checks below.
        If Not (Me.TB_Password.ValidText) Then
            MsgService.Show("Ingrese una contraseña válida", MsgBoxStyle.Critical)
            Me.TB_Password.SelectAll()
            Me.TB_Password.Focus()
            Exit Sub
        End If
        Dim pswdText As String = Me.TB_Password.Text
        ' Eight digits at most keeps the value at or below 99999999, so the conversion below
        ' cannot overflow a UInt32.
        If pswdText Is Nothing OrElse pswdText.Length < 1 OrElse pswdText.Length > 8 Then
            MsgService.Show("Ingrese una contraseña válida" & vbCrLf & "La contraseña debe ser un número entre 1 y 99999999", MsgBoxStyle.Critical)
            Me.TB_Password.SelectAll()
            Me.TB_Password.Focus()
            Exit Sub
        End If
        '
        ' Verifica que solo haya numeros en el texto ingresado para el password
        '
        For Each number As Char In pswdText
            ' Char.IsNumber also accepts non-ASCII numerals. Those pass this loop and are left to
            ' the conversion below to reject through its Catch.
            If Not Char.IsNumber(number) Then
                MsgService.Show("La contraseña ingresada es inválida", MsgBoxStyle.Critical)
                Me.TB_Password.SelectAll()
                Me.TB_Password.Focus()
                Exit Sub
            End If
        Next
        '
        'Convierte a UInt32 el texto ingresado para el password
        '
        Try
            ' The text is read again from the box rather than from pswdText, but it holds the same
            ' string.
            Me.m_PswdValue = Convert.ToUInt32(Me.TB_Password.Text)
        Catch ex As Exception
            MsgService.Show("La contraseña ingresada es inválida", MsgBoxStyle.Critical)
            Me.TB_Password.SelectAll()
            Me.TB_Password.Focus()
            Exit Sub
        End Try
        '
        ' Compueba que el password numerico convertido no sea 0
        '
        If (Me.m_PswdValue = 0) Then
            ' Zero can still arrive here from text such as "00000000", which passes the length and
            ' digit checks.
            MsgService.Show("Ingrese una contraseña válida" & vbCrLf & "La contraseña debe ser un número entre 1 y 99999999", MsgBoxStyle.Critical)
            Me.TB_Password.SelectAll()
            Me.TB_Password.Focus()
            Exit Sub
        End If
        ' Setting DialogResult closes the modal dialog, and the caller can then read PswdValue.
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub CB_Password_CheckedChanged(sender As Object, e As EventArgs) Handles CB_Password.CheckedChanged
        ' When the box is checked the password is shown in plain text; when unchecked it is
        ' masked.
        If (Me.CB_Password.Checked) Then
            Me.TB_Password.UseSystemPasswordChar = False
        Else
            Me.TB_Password.UseSystemPasswordChar = True
        End If
    End Sub
End Class
