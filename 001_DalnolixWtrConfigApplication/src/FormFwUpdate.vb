Imports Dalnolix.Wtr.Config
Imports Dalnolix.Wtr.Config.Service

Public Class FormFwUpdate
	Private m_Eqp As Entity.EqpIdent
	Private m_Fw As Entity.FirmEty
    Private m_Ret As Boolean = False
    Private m_Idt As Boolean = False
    Private m_ip As String
    Public Sub New(eqp As Entity.EqpIdent, fw As Entity.FirmEty, IpAddress As String)
        MyBase.New()
		Me.InitializeComponent()
		Me.m_Eqp = eqp
        Me.m_Fw = fw
        Me.m_ip = IpAddress
    End Sub
	Private Sub FormFwUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This makes the dialog visible before the password prompt. The worker has not started, so
        ' closing on cancel is not blocked.
        Me.Show()
        If m_Eqp.PswdEnable = True Then
            Dim FPass As New FormPassword
            If FPass.ShowDialog() <> DialogResult.OK Then
                Me.Close()
                Exit Sub
            Else
                m_Eqp.PswdValue = FPass.PswdValue
            End If
        End If
		Me.BW_Firmware.RunWorkerAsync()
	End Sub

	Private Sub FormFwUpdate_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
		If Me.B_Cancelar.Enabled = True Then
			Me.BW_Firmware.CancelAsync()
		End If
		' CancelAsync only sets a request, so the close is refused until RunWorkerCompleted
		' finishes and closes the form.
		If Me.BW_Firmware.IsBusy Then
			e.Cancel = True
		End If
	End Sub

	Private Sub BW_Firmware_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW_Firmware.DoWork
        m_Ret = WtrCfgSrv.FirmwareUpdate(m_Eqp, m_Fw, Me.BW_Firmware, m_ip)
        ' This is reset on every run because the retry reuses these fields. Both are read on the
        ' UI thread after the worker completes.
        m_Idt = False

        ' Si el firmware fue actualizado (m_Ret = True) Se realiza polling de identificacion hasta 100 veces.
        If m_Ret = True Then
            Dim Cont_Idt As Integer
            ' The attempts follow each other with no delay, so the wait depends only on NetIdent.
            For Cont_Idt = 1 To 100
                If WtrCfgSrv.NetIdent(m_Eqp, m_ip) = True Then
                    m_Idt = True
                    Exit Sub
                End If
            Next Cont_Idt
        End If
	End Sub

	Private Sub BW_Firmware_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW_Firmware.RunWorkerCompleted
		' This undoes the wait cursor set when the restart progress arrives.
		Me.Cursor = Cursors.Default
        If m_Ret = False Then
            If WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Eqp Then
                MsgService.Show("Error de actualización: Equipo desconocido", MsgBoxStyle.Critical)
                Me.DialogResult = DialogResult.Abort
            ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Hardware Then
                MsgService.Show("Error de actualización: Hardware desconocido", MsgBoxStyle.Critical)
                Me.DialogResult = DialogResult.Abort
            ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.ReadWrite Then
                MsgService.Show("No se pudo actualizar el firmware debido a problemas de comunicación", MsgBoxStyle.Critical)
                Me.DialogResult = DialogResult.Abort
            ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Licence Then
                MsgService.Show("La licencia ingresada es inválida", MsgBoxStyle.Critical)
                Me.DialogResult = DialogResult.Abort
            ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Password Then
                'Si se usa password y salta el mensaje de contraseña incorrecta
                'se manifiesta que es incorrecta, de lo contrario se pide la contraseña
                'y se da la chance de reintento
                If m_Eqp.PswdEnable = True Then
                    MsgService.Show("Contraseña incorrecta.", MsgBoxStyle.Critical)
                    Me.DialogResult = DialogResult.Abort
                Else
                    'Si no esta habilitado password, lo pide y pide update nuevamente
                    m_Eqp.PswdEnable = True
                    'Muestro Form para pedir password
                    Dim FPass As New FormPassword
                    If FPass.ShowDialog() <> DialogResult.OK Then
                        Me.DialogResult = DialogResult.Abort
                    Else
                        m_Eqp.PswdValue = FPass.PswdValue
                        'Lanzo la actualizacion del firmware
                        Me.BW_Firmware.RunWorkerAsync()
                        ' This skips Close so the form stays open for the retry.
                        Exit Sub
                    End If
                End If
            ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Cancel Then
                ' Si WtrCfgSrv.FirmwareUpdate discontinua antes de completarse cancelando el backgroundworker
                ' su retorno va a ser false para ese caso pidiendo cierre de formulario con Cancel
                Me.DialogResult = DialogResult.Cancel
            Else
                Me.DialogResult = DialogResult.Abort
            End If
        Else
            ' Si el equipo respondio a la identificacion tras la actualizacion, m_Idt es True
            If m_Idt = True Then
                ' All three fields of m_Eqp must match the package. Any difference counts as not
                ' updated.
                If m_Eqp.FirmwareName = m_Fw.FwName AndAlso m_Eqp.FirmwareVersion = m_Fw.FwVersion AndAlso m_Eqp.FirmwareIdent = m_Fw.FwIdent Then
                    Me.DialogResult = DialogResult.OK
                Else
                    MsgService.Show("El firmware no fue actualizado", MsgBoxStyle.Critical)
                    Me.DialogResult = DialogResult.Abort
                End If
            Else
                MsgService.Show("No se pudo verificar si el firmware fue actualizado correctamente", MsgBoxStyle.Critical)
                Me.DialogResult = DialogResult.Abort
            End If
        End If
        Me.Close()
	End Sub

	Private Sub B_Cancelar_Click(sender As Object, e As EventArgs) Handles B_Cancelar.Click
		Me.BW_Firmware.CancelAsync()
	End Sub

	Private Sub BW_Firmware_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BW_Firmware.ProgressChanged
		' Values other than 1000 go straight into Value, so they must stay within 0 to 100, the
		' bar's default range.
		If e.ProgressPercentage = 1000 Then
			' Un progreso de 1000 indica que el equipo se va a reiniciar con el nuevo firmware
			' Se indica el reinicio en el formulario y ya no se permite cancelar

			L_Progreso.Text = "Reiniciando equipo..."
			PB_Progreso.Value = 100
			PB_Progreso.Update()
			' The Closing handler checks this flag, so from here on, closing no longer requests
			' cancellation.
			B_Cancelar.Enabled = False
			Me.Cursor = Cursors.WaitCursor

		Else
			L_Progreso.Text = e.ProgressPercentage.ToString + "%"
			PB_Progreso.Value = e.ProgressPercentage
			PB_Progreso.Update()
		End If
	End Sub
End Class
