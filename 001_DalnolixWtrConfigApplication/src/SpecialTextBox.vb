''' <summary>
''' Limits a text box to ASCII digits, ASCII letters and any extra characters in ValidChars, each
''' switchable. KeyPress drops typed characters that ValidChar rejects, while control keys pass.
''' TextChanged catches text that arrives any other way, such as pasting, and rolls it back to the
''' last accepted text. ValidText is a separate check run on demand: it adds the MinLength and
''' CeroLengthEnable rules and lets ValidateText handlers reject the text.
''' </summary>
Friend Class SpecialTextBox

    ''' <summary>
    ''' Last text that passed ValidString, restored by TextChanged when new text fails.
    ''' </summary>
    Private m_Text As String

    Public Sub New()
        MyBase.New()

        NumberValid = True
        LetterValid = True
        MinLength = 0
        CeroLengthEnable = True

        ' Llamada requerida por el Diseñador de Windows Forms
        InitializeComponent()
    End Sub

    Private Sub SpecialTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles Me.KeyPress

        If Not ValidKey(e.KeyChar) Then e.Handled = True

    End Sub

    Private Sub SpecialTextBox_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        If ValidString(Text) Then
            m_Text = Text
        ElseIf ValidString(m_Text) Then
            ' Setting Text here raises TextChanged again, but the restored text passes, so it
            ' stops after one step; the empty string below also passes.
            Text = m_Text
        Else
            Text = ""
        End If
    End Sub

    Private Function ValidKey(ByVal Value As Char) As Boolean

        If Char.IsControl(Value) Then
            Return True
        Else
            Return ValidChar(Value)
        End If

    End Function

    ' La longitud del texto es válida
    Private Function ValidString(ByVal Str As String) As Boolean

        If Str Is Nothing Then Return False
        If Str.Length > MaxLength Then Return False
        For Each ch As Char In Str
            If Not ValidChar(ch) Then Return False
        Next ch

        Return True
    End Function

    ' Devuelve si un carácter es válido según las opciones habilitadas al ya configurar el control
    Private Function ValidChar(ByVal Value As Char) As Boolean
        If NumberValid AndAlso (Value >= "0"c And Value <= "9"c) Then Return True

        If LetterValid Then
            If Value >= "A"c And Value <= "Z"c Then Return True
            If Value >= "a"c And Value <= "z"c Then Return True
        End If

        If Not ValidChars Is Nothing Then
            If ValidChars.Contains(Value) Then Return True
        End If

        Return False
    End Function

    <System.ComponentModel.Category("Behavior")>
    Public Property ValidChars As Char()

    <System.ComponentModel.Category("Behavior")>
    Public Property NumberValid As Boolean

    <System.ComponentModel.Category("Behavior")>
    Public Property LetterValid As Boolean

    <System.ComponentModel.Category("Behavior")>
    Public Property MinLength As Integer

    <System.ComponentModel.Category("Behavior")>
    Public Property CeroLengthEnable As Boolean

    Public Event ValidateText(ByVal Text As String, ByRef valid As Boolean)

    Public Function ValidText() As Boolean
        Dim valid As Boolean

        If Text Is Nothing Then
            If CeroLengthEnable Then
                Return True
            ElseIf MinLength <= 0 Then
                Return True
            Else
                Return False
            End If
        End If

        ' The empty-text allowance comes before the length checks: with MinLength 3, "" returns
        ' True but "ab" returns False.
        If CeroLengthEnable And Text.Length = 0 Then Return True

        If Text.Length > MaxLength Then Return False

        If Text.Length < MinLength Then Return False

        For Each ch As Char In Text
            If Not ValidChar(ch) Then Return False
        Next ch

        ' es en este momento cuando procedería la comprobación del texto gracias al evento ValidateText
        valid = True
        ' valid starts True, so with no handlers the result stands; a handler rejects by setting
        ' the ByRef flag to False.
        RaiseEvent ValidateText(Text, valid)

        Return valid

    End Function

End Class
