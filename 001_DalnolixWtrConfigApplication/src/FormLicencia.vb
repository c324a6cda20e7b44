''' <summary>
''' Validates a licence code of five dash-separated numbers typed into a masked text box and parses
''' each group into a UInt16. The form closes with OK only when every check passes, so the caller
''' reads LicValue after that result.
''' </summary>
Public Class FormLicencia

#Region "Campos"

    ''' <summary>
    ''' Five parsed licence groups, filled in by the accept handler.
    ''' </summary>
    Private m_LicValue() As UInt16

#End Region 'Campos

#Region "Metodos"

    ' Buttons

    Private Sub B_Aceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles B_Aceptar.Click

        '  Es el campo completo?
        If Not TB_Licencia.MaskCompleted Then

            MsgService.Show("Ingrese el código requerido para la licencia", MsgBoxStyle.Critical)

            Me.TB_Licencia.Focus()

            Return

        End If

        Dim m_text As String = Me.TB_Licencia.Text

        ' Fixbug: Chequeamos caracter por caracter
        For Each imi As Char In m_text

            ' Only digits and dashes pass, so any other character rejects the whole code before
            ' splitting.
            If Not Char.IsNumber(imi) And CStr(imi) <> "-" Then

                MsgService.Show("La licencia ingresada es inválida", MsgBoxStyle.Critical)

                Me.TB_Licencia.Focus()

                Return

            End If

        Next

        ' For example, "12-345-6-78-9" splits into five groups, one for each array slot.
        Dim splitLicStr() As String = m_text.Split("-"c)

        ' Fixbug: Chequear longitud
        If splitLicStr Is Nothing OrElse splitLicStr.Length <> 5 Then

            MsgService.Show("La licencia ingresada es inválida", MsgBoxStyle.Critical)

            Me.TB_Licencia.Focus()

            Return

        End If

        m_LicValue = New UInt16(4) {}

        Try

            ' Convert.ToUInt16 throws for an empty group or a value above 65535, which sends such
            ' input to the Catch below.
            m_LicValue(0) = Convert.ToUInt16(splitLicStr(0))
            m_LicValue(1) = Convert.ToUInt16(splitLicStr(1))
            m_LicValue(2) = Convert.ToUInt16(splitLicStr(2))
            m_LicValue(3) = Convert.ToUInt16(splitLicStr(3))
            m_LicValue(4) = Convert.ToUInt16(splitLicStr(4))

        Catch ex As Exception

            MsgService.Show("La licencia ingresada es inválida", MsgBoxStyle.Critical)

            Me.TB_Licencia.Focus()

            Return

        End Try

        ' Setting OK closes the modal dialog, while each failed check returns earlier and leaves
        ' it open.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

#End Region 'Metodos

#Region "Propiedades"

    Public ReadOnly Property LicValue() As UInt16()
        Get
            Return m_LicValue
        End Get
    End Property

#End Region 'Propiedades

End Class
