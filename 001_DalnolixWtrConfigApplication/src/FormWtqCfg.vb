' Edits one WtqConfig entry in a modal dialog. The constructor fills the channel list with the
' free channels, and Load treats a serial number of zero as a new entry rather than an edit.
' Accept checks the channel and the five-digit serial suffix, checks the range, and rejects
' serials found in the used list before writing channel, serial and name back. The key, text and
' validation handlers keep the serial box limited to at most five digits.
Imports System.ComponentModel
Imports System.Text

Imports Entity = Dalnolix.Wtr.Config.Entity

Public Class FormWtqCfg

#Region " Variables locales "
    Private m_Wtq As Entity.WtrConfig.WtqConfig
    Private m_Usn As List(Of UInteger)
#End Region 'Variables locales

#Region " Constructores de instancia "
    Public Sub New(ByVal Wtq As Entity.WtrConfig.WtqConfig, ByVal UsedSerialNumbers As List(Of UInteger), ByVal FreeChns As List(Of UInteger))

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        m_Wtq = Wtq
        m_Usn = UsedSerialNumbers

        For Each c As UInteger In FreeChns
            Me.CB_Canal.Items.Add(c)
        Next

    End Sub
#End Region 'Constructores de instancia

#Region " Métodos de formulario "
    Private Sub FormWtqCfg_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A serial of zero marks a new entry; any other value means an existing one is being
        ' edited.
        If (m_Wtq.NumSerie = 0) Then
            'Agregar un witraq nuevo
            If (Me.CB_Canal.Items.Count > 0) Then
                Me.CB_Canal.SelectedIndex = 0
            End If
            Me.TB_NumSerie.Text = "00000"
            Me.TB_NumSerie.Select()
            Me.TB_NumSerie.SelectAll()
        Else
            'Editar un witraq existente
            Me.CB_Canal.SelectedItem = m_Wtq.Channel
            ' Only the last five digits are shown, e.g. 542001234 Mod 100000 = 1234, and "D5"
            ' turns it into "01234".
            Me.TB_NumSerie.Text = (m_Wtq.NumSerie Mod 100000).ToString("D5")
            Me.TB_Nombre.Text = m_Wtq.Name
        End If
    End Sub

    Private Sub B_Aceptar_Click(sender As Object, e As EventArgs) Handles B_Aceptar.Click
        ' Trailing spaces are dropped before saving, so "Pozo 1  " is stored as "Pozo 1".
        Me.TB_Nombre.Text = Me.TB_Nombre.Text.TrimEnd(" "c)

        If (Me.CB_Canal.SelectedItem Is Nothing) Then
            MsgService.Show("Ingrese el canal", MsgBoxStyle.Critical)
            Me.CB_Canal.Focus()
            Exit Sub
        End If

        Dim s As String = Me.TB_NumSerie.Text
        If (s.Length = 0) Then
            MsgService.Show("Ingrese el Número de Serie", MsgBoxStyle.Critical)
            Me.TB_NumSerie.SelectAll()
            Me.TB_NumSerie.Focus()
            Exit Sub
        End If

        ' Char.IsNumber also accepts non-ASCII numeric characters; Convert rejects those, and the
        ' Catch below handles them.
        For Each c As Char In s
            If Not Char.IsNumber(c) Then
                MsgService.Show("El Número de Serie ingresado es inválido", MsgBoxStyle.Critical)
                Me.TB_NumSerie.SelectAll()
                Me.TB_NumSerie.Focus()
                Exit Sub
            End If
        Next

        Dim ns As UInteger
        Try
            ' The box holds only the suffix, so "01234" becomes 542000000 + 1234 = 542001234.
            ns = 542000000 + Convert.ToUInt32(s)
        Catch ex As Exception
            MsgService.Show("El Número de Serie ingresado es inválido", MsgBoxStyle.Critical)
            Me.TB_NumSerie.SelectAll()
            Me.TB_NumSerie.Focus()
            Exit Sub
        End Try

        ' This rejects any suffix above 99999, e.g. "100000" gives 542100000.
        If (ns < 542000000) OrElse (ns > 542099999) Then
            MsgService.Show("El Número de Serie ingresado es inválido" & ControlChars.NewLine &
                            "Ingrese un número de serie entre 5420-00000 y 5420-99999",
                            MsgBoxStyle.Critical)
            Me.TB_NumSerie.SelectAll()
            Me.TB_NumSerie.Focus()
            Exit Sub
        End If

        ' If no used list was passed in, duplicate serials are not checked.
        If (Not m_Usn Is Nothing) Then
            For Each u As UInteger In m_Usn
                If (ns = u) Then
                    MsgService.Show("El Número de Serie ingresado ya está siendo utilizado en otro canal", MsgBoxStyle.Critical)
                    Me.TB_NumSerie.SelectAll()
                    Me.TB_NumSerie.Focus()
                    Exit Sub
                End If
            Next
        End If

        ' Fields are written only after every check passes, so a rejected input leaves m_Wtq
        ' untouched.
        m_Wtq.Channel = CUInt(Me.CB_Canal.SelectedItem)
        m_Wtq.NumSerie = ns
        m_Wtq.Name = TB_Nombre.Text

        ' Setting DialogResult closes the modal dialog and reports OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub TB_NumSerie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TB_NumSerie.KeyPress
        ' Control characters such as Backspace still get through. Paste bypasses this handler, so
        ' TextChanged filters again.
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub TB_NumSerie_TextChanged(sender As Object, e As EventArgs) Handles TB_NumSerie.TextChanged
        'Eliminar los caracteres no dígito del texto
        Dim sb As New StringBuilder
        For Each c As Char In TB_NumSerie.Text
            If Char.IsNumber(c) Then sb.Append(c)
        Next

        'Limitar el tamaño del texto a 5
        Dim cu As String = sb.ToString()
        If cu.Length > 5 Then cu = cu.Substring(0, 5)

        ' Assigning Text raises TextChanged again. On that second pass the text already matches,
        ' so the recursion stops.
        If (Me.TB_NumSerie.Text <> cu) Then
            Me.TB_NumSerie.Text = cu
            Exit Sub
        End If
    End Sub

    Private Sub TB_NumSerie_Validating(sender As Object, e As CancelEventArgs) Handles TB_NumSerie.Validating
        'Eliminar los caracteres no dígito del texto
        Dim sb As New StringBuilder
        For Each c As Char In TB_NumSerie.Text
            If Char.IsNumber(c) Then sb.Append(c)
        Next

        'Convertir a número y volver a convertir a texto para obtener la cadena final
        Dim cu As UInteger = 0
        ' Empty or unconvertible input leaves cu at 0, so a blank box becomes "00000" and "42"
        ' becomes "00042".
        Try
            cu = Convert.ToUInt32(sb.ToString())
        Catch ex As Exception

        End Try
        Dim fn As String = cu.ToString("D5")

        If (Me.TB_NumSerie.Text <> fn) Then
            Me.TB_NumSerie.Text = fn
            Exit Sub
        End If
    End Sub

#End Region 'Métodos de formulario

End Class
