''' <summary>
''' TextBox that holds a Decimal in Value, kept between Minimum and Maximum. It has an optional null
''' state shown as NullText, stepping by arrow keys and mouse wheel, and a display precision that
''' can shrink as the number grows.
''' </summary>
Friend Class NumericBox

    Private m_NullEnable As Boolean
    Private m_NullValue As Decimal
    Private m_NullText As String
    Private m_Increment As Decimal
    Private m_DecimalPlaces As Integer
    Private m_DecimalSeparator As String
    Private m_NegativeSign As String
    Private m_Minimum As Decimal
    Private m_Maximum As Decimal
    Private m_ValidKeyDown As Boolean
    Private m_Value As Decimal
    Private m_UpDownEnable As Boolean
    Private m_DigSigEnable As Boolean
    Private m_DigSigCount As Integer

    Public Event ValueChange(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        MyBase.New()

        ' Inicialización de los valores
        m_NullEnable = False
        ' Defaults are a range of 0 to 100, a step of 1 and no decimals. The null value -1 lies
        ' outside the default range.
        m_NullValue = -1
        m_NullText = ""
        m_Increment = 1
        m_DecimalPlaces = 0
        ' Separator and sign are read once, from the current culture at construction.
        ' Convert.ToDecimal in TextChanged uses the current culture at parse time, so both must
        ' agree.
        m_DecimalSeparator = System.Windows.Forms.Application.CurrentCulture.NumberFormat.NumberDecimalSeparator
        m_NegativeSign = System.Windows.Forms.Application.CurrentCulture.NumberFormat.NegativeSign
        m_Minimum = 0
        m_Maximum = 100
        m_UpDownEnable = True
        m_DigSigEnable = True
        m_DigSigCount = 4

        ' Llamada requerida por el Diseñador de Windows Forms
        InitializeComponent()
    End Sub

    Private Sub NumericBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles Me.KeyDown

        ' Comprobamos si la tecla pulsada es de gran utilidad a la hora de generar el evento KeyPress.
        ' La tecla SUPR y algunas secuencias de teclas al no provocar el evento KeyPress se tienen que
        ' comprobar en el evento KeyDown

        If e.KeyCode = Keys.Delete Then ' Tecla SUPR
            ' Delete on the null text empties the box first, so no part of NullText is left as
            ' input.
            If m_NullEnable Then
                If String.Compare(Text, m_NullText) = 0 Then
                    Text = ""
                End If
            End If
            Return
        End If

        ' Añadimos el Decimal del KeyPad al control ya que produce un punto cuando debe ser
        ' un separador decimal 
        If e.KeyData = Keys.Decimal Then
            e.Handled = True
            ' The keypad key is replaced by the culture separator. The sent character then goes
            ' through KeyPress and ValidKey like a typed one.
            SendKeys.Send(m_DecimalSeparator)
            Return
        End If

        If m_UpDownEnable = True And e.KeyCode = Keys.Down Then
            e.Handled = True
            ' From null or empty text, Down starts at Maximum instead of stepping.
            If IsNull Or Not PresentString(Me.Text) Then
                Value = m_Maximum
                Return
            End If
            ' The Value setter clamps the result. With NullEnable an out-of-range result becomes
            ' the null value instead, so stepping below Minimum shows NullText.
            Value -= m_Increment
            Return
        End If

        If m_UpDownEnable = True And e.KeyCode = Keys.Up Then
            e.Handled = True
            If IsNull Or Not PresentString(Me.Text) Then
                ' From null or empty text, Up starts at Increment when that exceeds Minimum,
                ' otherwise at Minimum. Minimum 0 with step 5 gives 5, and Minimum 10 with step 5
                ' gives 10.
                If m_Increment > m_Minimum Then
                    Value = m_Increment
                Else
                    Value = m_Minimum
                End If
                Return
            End If
            Value += m_Increment
            Return
        End If
    End Sub

    Private Sub NumericBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles Me.KeyPress

        ' Comprobamos si al pulsar una tecla se debe modificar el texto del control

        If ValidKey(e.KeyChar) Then
            ' Clearing NullText before the key is inserted makes the first typed digit replace it
            ' instead of being appended.
            If m_NullEnable Then
                If String.Compare(Text, m_NullText) = 0 Then
                    Text = ""
                End If
            End If
        Else
            ' A False from ValidKey also covers separator and sign keys that it has already
            ' applied to Text itself.
            e.Handled = True
        End If

    End Sub

    Private Sub NumericBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.TextChanged

        ' No utilizamos la propiedad Value ya que no queremos modificar el texto del control y como esta propiedad
        ' modifica el texto del control, se evita usarla

        Dim New_Value As Decimal

        ' Text is not rewritten here. Out-of-range text stays visible until focus leaves, while
        ' m_Value already holds the clamped or null value.
        If ValidString(Text, True) Then
            ' A parse failure, such as overflow from too many digits, is swallowed and m_Value
            ' keeps its previous value.
            Try
                New_Value = Convert.ToDecimal(Text)
                ' The round trip rounds to the decimals ValueToString would show, so 1.234 with
                ' two places stores 1.23.
                New_Value = Convert.ToDecimal(ValueToString(New_Value))
                If New_Value >= m_Minimum And New_Value <= m_Maximum Then
                    m_Value = New_Value
                ElseIf m_NullEnable Then
                    m_Value = m_NullValue
                ElseIf New_Value < m_Minimum Then
                    m_Value = m_Minimum
                ElseIf New_Value > m_Maximum Then
                    m_Value = m_Maximum
                End If
            Catch
            End Try
        Else
            ' Text that is not a number, such as "" or a lone sign, leaves m_Value unchanged
            ' unless nulls are allowed.
            If m_NullEnable Then
                m_Value = m_NullValue
            End If
        End If

        ' Raised on every text change, including changes that leave m_Value the same and the
        ' change made by the Value setter.
        RaiseEvent ValueChange(Me, New EventArgs)

    End Sub

    ' Evento que comprueba si el control ha de modificar su valor debido al giro de la rueda del ratón
    Private Sub NumericBox_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles Me.MouseWheel

        If Not m_UpDownEnable Then Return

        ' Unlike the arrow keys, the wheel checks only IsNull and not empty text.
        If e.Delta > 0 Then
            ' La rueda del raton se ha girado hacia el frente (arriba)
            If IsNull Then
                If m_Increment > m_Minimum Then
                    Value = m_Increment
                Else
                    Value = m_Minimum
                End If
                Return
            End If

            Value += m_Increment
        ElseIf e.Delta < 0 Then
            ' La rueda del raton se ha girado hacia atras (abajo)
            If IsNull Then
                Value = m_Maximum
                Return
            End If

            Value -= m_Increment
        End If
    End Sub

    ''' <summary>
    ''' Leaving the control rewrites Text from m_Value, so clamped or partial input is normalised:
    ''' "150" with Maximum 100 becomes "100". Empty text with nulls allowed becomes the null value.
    ''' </summary>
    Private Sub NumericBox_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        If m_NullEnable AndAlso Not PresentString(Me.Text) Then
            Me.Value = m_NullValue
        Else
            Me.Value = m_Value
        End If
    End Sub

    ' Devuelve si la tecla es valida 
    Private Function ValidKey(ByVal Value As Char) As Boolean
        ' Comprobamos si es un carácter numérico. Esta condición se comprueba en primer lugar ya que
        ' es el que más posibilidades tiene de cumplirse
        If Char.IsNumber(Value) Then Return True

        ' Comprobamos si es un carácter de control
        If Char.IsControl(Value) Then Return True

        ' Comprobamos si es el separador decimal y el control acepte decimales
        Dim TmpStr As String = Text

        ' Work on the text as it would be once the selection is replaced, so a selected separator
        ' or sign does not count as present.
        If SelectionLength > 0 Then
            ' Obtenemos el texto que quedaría en el control en el caso de que se modificara
            TmpStr = TmpStr.Substring(0, SelectionStart) _
                   & TmpStr.Substring(SelectionStart + SelectionLength)
        End If
        ' Separator and sign keys are applied to Text directly and the keystroke itself is then
        ' rejected. Any selection is deleted along with it, and a second separator is refused.
        If m_DecimalPlaces > 0 AndAlso m_DecimalSeparator.IndexOf(Value) >= 0 Then
            If TmpStr.IndexOf(m_DecimalSeparator) = -1 Then
                Dim TmpPos As Integer

                ' Apuntamos la posición del cursor
                TmpPos = SelectionStart

                ' Insertamos el separador decimal en la posición del cursor
                TmpStr = TmpStr.Insert(TmpPos, m_DecimalSeparator)

                If ValidString(TmpStr, False) Then
                    Text = TmpStr
                    SelectionStart = TmpPos + m_DecimalSeparator.Length
                    SelectionLength = 0
                End If
            End If

            Return False
        End If

        ' Comprobamos si es el signo negativo y el control acepte números negativos
        If m_Minimum < 0 AndAlso m_NegativeSign.IndexOf(Value) >= 0 Then
            ' The sign key toggles a leading sign wherever the caret is. The caret moves by the
            ' sign length and is kept within the text.
            If TmpStr.StartsWith(m_NegativeSign) Then
                TmpStr = TmpStr.Substring(m_NegativeSign.Length)

                If ValidString(TmpStr, False) Then
                    Dim TmpPos As Integer

                    ' Apuntamos la posición del cursor
                    TmpPos = SelectionStart - m_NegativeSign.Length

                    If TmpPos < 0 Then TmpPos = 0
                    If TmpPos >= TmpStr.Length Then TmpPos = TmpStr.Length
                    Text = TmpStr
                    SelectionStart = TmpPos
                    SelectionLength = 0
                End If
            Else
                TmpStr = m_NegativeSign & TmpStr

                If ValidString(TmpStr, False) Then
                    Dim TmpPos As Integer

                    ' Apuntamos la posición del cursor
                    TmpPos = SelectionStart + m_NegativeSign.Length

                    If TmpPos < 0 Then TmpPos = 0
                    If TmpPos >= TmpStr.Length Then TmpPos = TmpStr.Length
                    Text = TmpStr
                    SelectionStart = TmpPos
                    SelectionLength = 0
                End If
            End If

            Return False
        End If

        ' Si no se cumple ninguna condición anterior, no es un carácter válido
        Return False
    End Function

    ' Devuelve si el control representa un valor numérico válido
    Private Function ValidString(ByVal Str As String, ByVal ChkLen As Boolean) As Boolean
        ' Comprobamos si la cadena es distinta de nula
        If Str Is Nothing Then Return False

        ' Comprobamos si la cadena es distinta de la cadena que representa el valor nulo
        If m_NullEnable Then
            ' The null text never counts as a number.
            If String.Compare(Str, m_NullText) = 0 Then
                Return False
            End If
        End If

        ' Comprobamos si el control ha de tener algún carácter
        If ChkLen AndAlso Str.Length = 0 Then Return False

        ' Comprobamos si es el signo negativo y el control acepte números negativos
        If m_Minimum < 0 AndAlso Str.StartsWith(m_NegativeSign) Then
            ' One leading sign is stripped only when Minimum is below zero, and one separator only
            ' when decimals are allowed. Whatever remains must be digits.
            Str = Str.Substring(m_NegativeSign.Length)
        End If

        ' Obtenemos la parte entera de la cadena
        If m_DecimalPlaces > 0 Then
            Dim TmpPos As Integer

            TmpPos = Str.IndexOf(m_DecimalSeparator)
            If TmpPos >= 0 Then
                ' Hay presencia de un separador decimal en la cadena
                Str = Str.Substring(0, TmpPos) & Str.Substring(TmpPos + m_DecimalSeparator.Length)
            End If
        End If

        ' Comprobamos si el control todavía tiene algún carácter
        If ChkLen AndAlso Str.Length = 0 Then Return False

        ' With ChkLen False, empty and lone-sign strings pass here so partial input can be typed.
        ' The count of decimal digits is not limited here.
        For i As Integer = 0 To Str.Length - 1
            If Not Char.IsNumber(Str(i)) Then Return False
        Next

        Return True
    End Function

    Private Function PresentString(ByVal Str As String) As Boolean
        If Str Is Nothing Then Return False

        If Str.Length = 0 Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Formats with the decimal count from GetDecimales. With zero decimals there is still one
    ''' integer digit, so 0 shows "0".
    ''' </summary>
    Private Function ValueToString(ByVal Value As Decimal) As String
        Dim Dec As Integer = GetDecimales(Value)

        If Dec = 0 Then
            Return Value.ToString("#0")
        Else
            Return Value.ToString("0." & New String("0"c, Dec))
        End If
    End Function

    ' Funcion que saca los decimales a representar en funcion de los digitos significativos
    Private Function GetDecimales(ByVal Value As Decimal) As Integer
        ' With significant digits enabled, the decimals shrink as the value grows so that about
        ' m_DigSigCount digits show, never more than DecimalPlaces. With 4 digits and 3 places,
        ' 1.5 gives 3 ("1.500"), 25 gives 2 ("25.00"), 150 gives 1 ("150.0") and 1500 gives 0.
        ' Zero always gets all places.
        If DigitosSigEnable Then
            If m_DecimalPlaces = 0 Then
                Return 0
            Else
                Value = Math.Abs(Value) / 10 ^ m_DigSigCount

                For i As Integer = m_DecimalPlaces To 1 Step -1
                    If CDec(10 ^ -i) > Value Then Return i
                Next

                Return 0
            End If
        Else
            Return m_DecimalPlaces
        End If

    End Function

    ' Para activar crecimiento o decrecimiento con flechas arriba y abajo 
    Public Property UpDownEnable As Boolean
        '*************************************************************************************************
        ' Devuelve o establece si el control se va a comportar como un cuadro de texto numérico con
        ' control de unidades o decenas como si fuera un spin 
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
        ' Devuelve o establece un valor booleano
        '*************************************************************************************************
        Get
            UpDownEnable = m_UpDownEnable
        End Get
        Set(ByVal Value As Boolean)
            m_UpDownEnable = Value
        End Set
    End Property

    ' Habilita dígitos significativos 
    Public Property DigitosSigEnable As Boolean
        Get
            DigitosSigEnable = m_DigSigEnable
        End Get
        Set(ByVal Value As Boolean)
            m_DigSigEnable = Value
        End Set
    End Property

    ' Número de dígitos representados significativos 
    Public Property DigitosSig As Integer
        Get
            DigitosSig = m_DigSigCount
        End Get
        Set(ByVal Value As Integer)
            ' Negative counts are ignored.
            If Value >= 0 Then
                m_DigSigCount = Value
            End If
        End Set
    End Property

    Public Property NullEnable As Boolean
        '*************************************************************************************************
        ' Devuelve o establece si el control ha de permitir valores nulos.
        ' En el caso de que la propiedad sea 'true', cuando el control no tenga representado ningún 
        ' valor la propiedad IsNull devolverá valor verdadero. A la propiedad Value también se le 
        ' puede asignar el valor de la propiedad NullValue en cuyo caso el control no tendrá 
        ' representado ningún valor 
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
        ' Devuelve o establece un valor booleano
        '*************************************************************************************************
        Get
            NullEnable = m_NullEnable
        End Get
        Set(ByVal Value As Boolean)
            m_NullEnable = Value
        End Set
    End Property

    Public Property NullValue As Decimal
        '*************************************************************************************************
        ' Devuelve o establece el valor que el control ha de asociar como nulo a la propiedad Value.
        ' No es necesario que el valor asignado a esta propiedad se encuentre entre los valores 
        ' máximo y mínimo del control
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
        ' Devuelve o establece un valor decimal
        '*************************************************************************************************
        Get
            NullValue = m_NullValue
        End Get
        Set(ByVal Value As Decimal)
            m_NullValue = Value
        End Set
    End Property

    <System.ComponentModel.Localizable(True)>
    Public Property NullText As String
        '*************************************************************************************************
        ' Devuelve o establece el valor que el control ha de asociar como nulo a la propiedad Text.
        ' Esta propiedad no se establece si el valor de la propiedad Text cumple las condiciones
        ' necesarias para que el control tenga un valor asignado. Realmente la propiedad Text 
        ' representa el valor del control y en el caso de que éste sea nulo se representa mediante
        ' la cadena de texto contenida en esta propiedad
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
        ' Devuelve o establece un valor de cadena de texto 
        '*************************************************************************************************
        Get
            NullText = m_NullText
        End Get
        Set(ByVal Value As String)
            m_NullText = Value
        End Set
    End Property

    Public Property Increment As Decimal
        '*************************************************************************************************
        ' Devuelve o establece el incremento o decremento del valor del control cuando la propiedad
        ' UpDownEnable posea un valor verdadero
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
        ' Devuelve o establece un valor decimal
        '*************************************************************************************************
        Get
            Increment = m_Increment
        End Get
        Set(ByVal Value As Decimal)
            m_Increment = Value
        End Set
    End Property

    Public Property DecimalPlaces As Integer
        '*************************************************************************************************
        ' Devuelve o establece el número de posiciones decimales con las que representa el valor 
        ' decimal el control.
        ' El valor será menor o igual a cero en el caso de que no se permita que el valor del control
        ' posea decimales
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
        ' Devuelve o establece un valor entero
        '*************************************************************************************************
        Get
            DecimalPlaces = m_DecimalPlaces
        End Get
        Set(ByVal Value As Integer)
            ' Negative values are ignored, so DecimalPlaces is never below zero.
            If Value >= 0 Then m_DecimalPlaces = Value
        End Set
    End Property

    Public Property Minimum As Decimal
        '*************************************************************************************************
        ' Devuelve o establece el valor mínimo permitido en el control 
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
        ' Devuelve o establece un valor decimal
        '*************************************************************************************************
        Get
            Minimum = m_Minimum
        End Get
        Set(ByVal Value As Decimal)
            ' Reassigning Value re-clamps the current value against the new limit and rewrites
            ' Text. Each limit reapplies on its own, so setting Minimum to 60 while Value is 50
            ' leaves 60, even if a later Maximum change would have made 50 valid.
            m_Minimum = Value
            ' Fuerza a que la propiedad Value redimensione el valor de la propiedad
            Me.Value = m_Value
        End Set
    End Property

    Public Property Maximum As Decimal
        '*************************************************************************************************
        ' Devuelve o establece el valor máximo permitido en el control 
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
        ' Devuelve o establece un valor decimal
        '*************************************************************************************************
        Get
            Maximum = m_Maximum
        End Get
        Set(ByVal Value As Decimal)
            ' Same re-clamp as Minimum, against the new upper limit.
            m_Maximum = Value
            ' Fuerza a que la propiedad Value redimensione el valor de la propiedad
            Me.Value = m_Value
        End Set
    End Property

    Public Property Value As Decimal
        '*************************************************************************************************
        ' Devuelve o establece el valor decimal del control.
        ' El valor decimal asignado a esta propiedad ha de estar entre los valores máximo y mínimo 
        ' del control. En el caso de que el valor no se encuentre en el rango de valores permitido 
        ' se tomará el valor límite más próximo. 
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
        ' Devuelve o establece un valor decimal
        '*************************************************************************************************
        Get
            Value = m_Value
        End Get
        Set(ByVal Value As Decimal)
            ' A value out of range gives the null value when nulls are allowed, otherwise the
            ' nearest limit. Setting Text raises TextChanged, which parses it back into m_Value
            ' and raises ValueChange.
            If Value >= m_Minimum And Value <= m_Maximum Then
                m_Value = Value
                Text = ValueToString(m_Value)
            ElseIf m_NullEnable Then
                m_Value = m_NullValue
                Text = m_NullText
            ElseIf Value < m_Minimum Then
                m_Value = m_Minimum
                Text = ValueToString(m_Value)
            ElseIf Value > m_Maximum Then
                m_Value = m_Maximum
                Text = ValueToString(m_Value)
            End If
        End Set
    End Property

    Public ReadOnly Property IsNull As Boolean
        '*************************************************************************************************
        ' Indica si el control representa o no el valor nulo
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
        ' Devuelve un valor booleano 
        '*************************************************************************************************
        Get
            ' A null value that lies between Minimum and Maximum cannot be told apart from a real
            ' value, and the Value setter displays it as a number.
            If Not m_NullEnable Then Return False
            Return (Value = m_NullValue)
        End Get
    End Property

End Class
