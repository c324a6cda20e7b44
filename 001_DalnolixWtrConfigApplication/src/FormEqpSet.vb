' Edits a device's serial number and board number, checks them, and writes them to the device on a
' background worker. LoadSettings splits the stored serial into a fixed prefix and an editable
' five-digit part. SaveSerialNumber and SavePcbIdent check the text boxes and fill m_SerialNumber
' and m_PcbIdent, which the worker then reads. The worker writes through WtrCfgSrv, then confirms
' with NetIdent, and passes its results to the completion handler through m_Ret and m_Idt. A
' password error on a device whose password is not yet enabled prompts for one and restarts the
' worker.
Imports Dalnolix.Wtr.Config.Service
Imports Dalnolix.Wtr.Config.Entity

Public Class FormEqpSet

    ''' <summary>
    ''' Upper part of the serial, NumSerie \ 100000, set once in LoadSettings and recombined with
    ''' the edited five digits on every save.
    ''' </summary>
    Private m_Prefijo As UInt32
    Private m_SerialNumber As UInt32
    Private m_PcbIdent As UInt32

    Private m_Eqp As EqpIdent

    ''' <summary>
    ''' Written by the worker thread and read only in RunWorkerCompleted, after the work has
    ''' finished.
    ''' </summary>
    Private m_Ret As Boolean
    Private m_Idt As Boolean

    Public Sub New(ByVal Eqp As EqpIdent)

        InitializeComponent()

        m_Eqp = Eqp

    End Sub

    Private Sub FormEqpSet_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        LoadSettings()

    End Sub

    Private Sub FormEqpSet_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' B_Aceptar is disabled only while a write runs, so the form cannot close mid-write.
        e.Cancel = Not B_Aceptar.Enabled

    End Sub

    Private Sub B_Aceptar_Click(sender As Object, e As EventArgs) Handles B_Aceptar.Click

        ' Verifica numero de serie
        If Not SaveSerialNumber() Then

            MsgService.Show("Ingrese un Número de Serie válido", MsgBoxStyle.Critical)
            NB_SerialNumber.SelectAll()
            NB_SerialNumber.Focus()
            Return

        End If

        ' Both checks must pass before any prompt or write, since the worker uses the values they
        ' store.
        If Not SavePcbIdent() Then

            MsgService.Show("Ingrese un Número de Placa válido", MsgBoxStyle.Critical)
            NB_PcbIdent.SelectAll()
            NB_PcbIdent.Focus()
            Return

        End If

        ' Verifica password
        If m_Eqp.PswdEnable Then

            Dim FrmPswd As New FormPassword

            If FrmPswd.ShowDialog <> DialogResult.OK Then
                FrmPswd.Dispose()
                Return
            End If

            ' Kept on m_Eqp so the write in DoWork sends this password.
            m_Eqp.PswdValue = FrmPswd.PswdValue
            FrmPswd.Dispose()

        End If

        Cursor = Cursors.WaitCursor
        B_Aceptar.Enabled = False

        ' Escribe configuracion
        BW_SetWrite.RunWorkerAsync()

    End Sub

    Private Sub B_Cerrar_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub BW_SetWrite_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW_SetWrite.DoWork

        ' Runs on the worker thread, so it touches only fields, not controls.
        m_Ret = WtrCfgSrv.SetWrite(m_Eqp, m_SerialNumber, m_PcbIdent, "")
        m_Idt = False

        If m_Ret Then

            ' Actualiza numero de serie
            m_Eqp.NumSerie = m_SerialNumber

            ' Verifica cambio
            For I As Integer = 1 To 100
                ' Up to 100 identification attempts, stopping at the first success; m_Idt stays
                ' False if all fail.
                If WtrCfgSrv.NetIdent(m_Eqp, "") Then

                    m_Idt = True
                    Return

                End If
            Next

        End If

    End Sub

    Private Sub BW_SetWrite_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW_SetWrite.RunWorkerCompleted

        ' Re-enabled first on every outcome so the form can close and the user can retry.
        B_Aceptar.Enabled = True
        Cursor = Cursors.Default

        ' Verifica retorno
        If Not m_Ret Then

            ' Verifica error
            If WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Eqp Then

                MsgService.Show("No se pudo guardar el número de serie", MsgBoxStyle.Critical)
                Return

            End If

            If WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.ReadWrite Then

                MsgService.Show("No se pudo guardar el número de serie" & vbCrLf &
                                "por problemas de comunicación con el equipo", MsgBoxStyle.Critical)
                Return

            End If

            If WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Version Then

                MsgService.Show("No se pudo guardar el número de serie" & vbCrLf &
                                "por problemas de versión", MsgBoxStyle.Critical)
                Return

            End If

            If WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Password Then

                ' With a password already in use, this error means the value given was rejected.
                If m_Eqp.PswdEnable Then

                    MsgService.Show("Contraseña incorrecta.", MsgBoxStyle.Critical)
                    Return

                End If

                ' Habilita contraseña
                m_Eqp.PswdEnable = True
                ' Otherwise the device requires a password it was not sent: enable it, ask for
                ' one, and rerun the write. If cancelled, PswdEnable stays True, so the next click
                ' asks first.
                Dim FrmPswd As New FormPassword

                If FrmPswd.ShowDialog = DialogResult.OK Then

                    ' Guarda contraseña
                    m_Eqp.PswdValue = FrmPswd.PswdValue
                    FrmPswd.Dispose()

                    Cursor = Cursors.WaitCursor
                    B_Aceptar.Enabled = False

                    ' Escribe configuracion
                    BW_SetWrite.RunWorkerAsync()
                    Return

                End If
                FrmPswd.Dispose()

                Return

            End If

            MsgService.Show("No se pudo guardar el número de serie", MsgBoxStyle.Critical)
            Return

        End If

        ' Verifica idt
        If Not m_Idt Then

            MsgService.Show("No se pudo verificar que el número de serie" & vbCrLf &
                            "se haya guardado correctamente", MsgBoxStyle.Critical)
            Return

        End If

        ' Setting DialogResult closes the modal dialog with OK.
        Me.DialogResult = DialogResult.OK

    End Sub

    Private Function SaveSerialNumber() As Boolean

        ' Obtiene numero de serie
        If NB_SerialNumber.Text Is Nothing Then Return False
        ' An empty field is rejected rather than read as zero.
        If NB_SerialNumber.Text.Length = 0 Then Return False

        ' Verifica longitud maxima
        If NB_SerialNumber.Text.Length > 5 Then Return False

        ' Verifica numero
        For Each C As Char In NB_SerialNumber.Text

            If Not Char.IsDigit(C) Then Return False

        Next

        Try

            ' Convierte a numero de serie
            m_SerialNumber = m_Prefijo * 100000UI + Convert.ToUInt32(NB_SerialNumber.Text)

        Catch Ex As Exception

            Return False

        End Try

        ' Lo actualiza en pantalla
        NB_SerialNumber.Text = (m_SerialNumber Mod 100000).ToString("D5")

        Return True

    End Function

    Private Function SavePcbIdent() As Boolean

        ' Obtiene numero de placa
        If NB_PcbIdent.Text Is Nothing OrElse NB_PcbIdent.Text.Length = 0 Then

            ' An empty board number counts as 0.
            NB_PcbIdent.Text = "0"

        End If

        ' Verifica longitud maxima
        If NB_PcbIdent.Text.Length > 8 Then Return False

        ' Verifica numero
        For Each C As Char In NB_PcbIdent.Text

            If Not Char.IsDigit(C) Then Return False

        Next

        ' At most eight digits, so the value stays within UInt32; rewriting the text drops leading
        ' zeros, so "007" becomes "7".
        Try

            ' Convierte a numero de placa
            m_PcbIdent = Convert.ToUInt32(NB_PcbIdent.Text)

        Catch Ex As Exception

            Return False

        End Try

        ' Lo actualiza en pantalla
        NB_PcbIdent.Text = m_PcbIdent.ToString()

        Return True

    End Function

    Private Sub LoadSettings()

        ' Obtiene prefijo
        m_Prefijo = m_Eqp.NumSerie \ 100000

        ' Modelo y versiones del hardware
        TB_HwName.Text = m_Eqp.HardwareName
        TB_HwVersion.Text = m_Eqp.HardwareVersion.ToString()
        TB_HwRevision.Text = m_Eqp.HardwareRevision.ToString()

        ' Prefijo y número de serie
        L_Prefijo.Text = m_Prefijo.ToString("D4") & " -"
        ' Example: NumSerie 1200345 shows "0012 -" as the prefix and "00345" as the editable part.
        NB_SerialNumber.Text = (m_Eqp.NumSerie Mod 100000).ToString("D5")
        NB_SerialNumber.Focus()

    End Sub

    Private Sub NB_SerialNumber_LostFocus(sender As Object, e As EventArgs) Handles NB_SerialNumber.LostFocus

        ' Reformats valid input when the user leaves the field; invalid text is left as typed, and
        ' its result is ignored here.
        SaveSerialNumber()

    End Sub

    Private Sub NB_PcbIdent_LostFocus(sender As Object, e As EventArgs) Handles NB_PcbIdent.LostFocus

        SavePcbIdent()

    End Sub

    Private Sub NB_SerialNumber_GotFocus(sender As Object, e As EventArgs) Handles NB_SerialNumber.GotFocus

        NB_SerialNumber.SelectAll()

    End Sub

    Private Sub NB_PcbIdent_GotFocus(sender As Object, e As EventArgs) Handles NB_PcbIdent.GotFocus

        NB_PcbIdent.SelectAll()

    End Sub

End Class
