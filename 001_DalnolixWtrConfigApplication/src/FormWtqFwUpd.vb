' Runs a firmware update for a WiTraq on a BackgroundWorker and reports the outcome as the form's
' DialogResult. Load shows the form, first collects a password through FormPassword when the
' equipment has one enabled, and then starts the worker. The worker calls
' WtrCfgSrv.FirmwareUpdate, whose numeric progress codes are turned into label text and bar
' values. When the worker finishes, its result code is mapped to a message and a DialogResult, and
' the form closes. The one exception is a password request from the device, which prompts the user
' and reruns the worker. The equipment object is updated with the password state before each run,
' and the service reads it.
Imports System.ComponentModel
Imports Dalnolix.Wtr.Config.Entity
Imports Dalnolix.Wtr.Config.Service

Public Class FormWtqFwUpd
    '
    ' Constructor
    '
    Public Sub New(ByVal wtq As WtqStatus,
                   ByVal eqp As Entity.EqpIdent,
                   ByVal fw As Entity.FirmEty)
        ' Llamada requerida por el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        m_Wtq = wtq
        m_Eqp = eqp
        m_Fw = fw
    End Sub
    '
    ' Atributos privados
    '
    Private m_Wtq As WtqStatus
    Private m_Eqp As EqpIdent
    Private m_Fw As FirmEty
    ''' <summary>
    ''' Written by DoWork on the worker thread and read in RunWorkerCompleted once the worker has
    ''' finished.
    ''' </summary>
    Private m_Ret As WtrCfgSrv.ErrCode
    '
    ' Start/End
    '
    Private Sub FormWtqFwUpd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' muestro el Form
        Me.Show()
        ' se verifica si está habilitado el uso de Password
        If (m_Eqp.PswdEnable) Then
            '
            ' Abre el form de ingreso de Password
            '
            Dim f As New FormPassword
            ' If the dialog is dismissed, the form closes without starting the worker.
            If (f.ShowDialog() <> DialogResult.OK) Then
                f.Dispose()
                Me.Close()
                Exit Sub
            Else
                m_Eqp.PswdValue = f.PswdValue
                f.Dispose()
            End If
        End If
        ' se inicia Proceso de Actualización del firmware
        BW_Firmware.RunWorkerAsync()
    End Sub
    Private Sub FormWtqFwUpd_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Closing asks the worker to stop and cancels the close while it is still busy. The
        ' completion handler calls Close again once the worker has ended.
        If (B_Cancelar.Enabled) Then
            BW_Firmware.CancelAsync()
        End If
        If (BW_Firmware.IsBusy) Then
            e.Cancel = True
        End If
    End Sub
    '
    ' BackgroundWorker
    '
    Private Sub BW_Firmware_DoWork(sender As Object, e As DoWorkEventArgs) Handles BW_Firmware.DoWork
        ' The worker itself is passed in, so the ProgressChanged codes below come from this call.
        m_Ret = WtrCfgSrv.FirmwareUpdate(m_Wtq, m_Eqp, m_Fw, Me.BW_Firmware)
    End Sub
    Private Sub BW_Firmware_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BW_Firmware.RunWorkerCompleted
        ' OK only for None and Cancel only for Cancel. Every other code, including unlisted
        ' ones, ends as Abort. A worker that threw returned no code and counts as ReadWrite.
        If (e.Error IsNot Nothing) Then m_Ret = WtrCfgSrv.ErrCode.ReadWrite
        If (m_Ret = WtrCfgSrv.ErrCode.None) Then
            '
            ' No hay error
            '
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ElseIf (m_Ret = WtrCfgSrv.ErrCode.ReadWrite) Then
            MsgService.Show("No se pudo actualizar el firmware del sensor debido a un problema de comunicación con WiTraq ROUTER", MsgBoxStyle.Critical)
            Me.DialogResult = DialogResult.Abort
        ElseIf (m_Ret = WtrCfgSrv.ErrCode.Licence) Then
            MsgService.Show("La licencia ingresada es inválida", MsgBoxStyle.Critical)
            Me.DialogResult = DialogResult.Abort
        ElseIf (m_Ret = WtrCfgSrv.ErrCode.Password) Then
            '
            ' El dispositivo solicita el ingreso de un Password
            '
            If (m_Eqp.PswdEnable) Then
                MsgService.Show("Contraseña incorrecta.", MsgBoxStyle.Critical)
                Me.DialogResult = DialogResult.Abort
            Else
                '
                ' Se solicita el ingreso del password
                '
                m_Eqp.PswdEnable = True
                Dim f As New FormPassword
                If (f.ShowDialog() = DialogResult.OK) Then
                    m_Eqp.PswdValue = f.PswdValue
                    f.Dispose()
                    ' Exit Sub skips the Close below and keeps the form open for the rerun.
                    ' RunWorkerAsync can be called here because the worker is no longer busy
                    ' inside its completion handler.
                    Me.BW_Firmware.RunWorkerAsync()
                    Exit Sub
                Else
                    f.Dispose()
                    Me.DialogResult = DialogResult.Abort
                End If
            End If
        ElseIf (m_Ret = WtrCfgSrv.ErrCode.Connect) Then
            MsgService.Show("No se pudo actualizar el firmware del sensor debido a que el WiTraq no se ha comunicado con el WiTraq ROUTER", MsgBoxStyle.Critical)
            Me.DialogResult = DialogResult.Abort
        ElseIf (m_Ret = WtrCfgSrv.ErrCode.NotReady) Then
            MsgService.Show("No se pudo actualizar el firmware del sensor debido a un problema de comunicación con WiTraq", MsgBoxStyle.Critical)
            Me.DialogResult = DialogResult.Abort
        ElseIf (m_Ret = WtrCfgSrv.ErrCode.Version) Then
            MsgService.Show("El firmware del sensor no ha sido actualizado, por favor intente actualizarlo nuevamente", MsgBoxStyle.Critical)
            Me.DialogResult = DialogResult.Abort
        ElseIf (m_Ret = WtrCfgSrv.ErrCode.Cancel) Then
            '
            ' Se canceló la operación
            '
            Me.DialogResult = DialogResult.Cancel
        Else
            Me.DialogResult = DialogResult.Abort
        End If
        '
        ' Se cierra el form
        '
        Me.Close()
    End Sub
    '
    ' B_Cancelar
    '
    Private Sub B_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_Cancelar.Click
        ' This only requests cancellation. The form closes later through RunWorkerCompleted, with
        ' the result the service returns.
        Me.BW_Firmware.CancelAsync()
    End Sub
    '
    ' Progress handler
    '
    Private Sub BW_Firmware_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles BW_Firmware.ProgressChanged
        ' Progress values are status codes grouped in bands, and values outside every band are
        ' ignored. 10000 means the password check and 20000 to 20100 mean router contact. 30000 to
        ' 31099 mean connecting, 32000 to 32100 mean sending, and 33000 and 34000 mean updating
        ' and restarting.
        If (e.ProgressPercentage = 10000) Then
            Me.L_Progreso.Text = "Verificando Password..."
            Me.PB_Progreso.Value = 0
            Me.PB_Progreso.Update()
        ElseIf ((e.ProgressPercentage >= 20000) And (e.ProgressPercentage <= 20100)) Then
            Me.L_Progreso.Text = "Comunicando con WiTraq ROUTER..."
            Me.PB_Progreso.Value = 0
            Me.PB_Progreso.Update()
        ElseIf (e.ProgressPercentage = 30000) Then
            Me.L_Progreso.Text = "Conectando con WiTraq " & TextoService.NumDeSerieToString(m_Wtq.NumSerie)
            Me.PB_Progreso.Value = 0
            Me.PB_Progreso.Update()
        ElseIf ((e.ProgressPercentage >= 31000) And (e.ProgressPercentage < 31100)) Then
            ' The offset is a countdown in seconds. For example, 31005 gives 5, which produces "en
            ' 5 segundos", and 31001 uses the singular form.
            Dim percentage As Integer = e.ProgressPercentage - 31000
            If (percentage = 0) Then
                Me.L_Progreso.Text = "Conectando con WiTraq " & TextoService.NumDeSerieToString(m_Wtq.NumSerie)
            ElseIf (percentage = 1) Then
                Me.L_Progreso.Text = "Conectando con WiTraq " & TextoService.NumDeSerieToString(m_Wtq.NumSerie) & " en 1 segundo"
            Else
                Me.L_Progreso.Text = "Conectando con WiTraq " & TextoService.NumDeSerieToString(m_Wtq.NumSerie) & " en " & percentage.ToString & " segundos"
            End If
            Me.PB_Progreso.Value = 0
            Me.PB_Progreso.Update()
        ElseIf ((e.ProgressPercentage >= 32000) And (e.ProgressPercentage <= 32100)) Then
            Me.L_Progreso.Text = "Enviando el nuevo firmware de WiTraq " & TextoService.NumDeSerieToString(m_Wtq.NumSerie)
            ' The offset from 32000 becomes the bar value. For example, 32040 sets the bar to 40,
            ' and the band spans 0 to 100.
            Me.PB_Progreso.Value = e.ProgressPercentage - 32000
            Me.PB_Progreso.Update()
        ElseIf (e.ProgressPercentage = 33000) Then
            Me.L_Progreso.Text = "Actualizando el firmware de WiTraq " & TextoService.NumDeSerieToString(m_Wtq.NumSerie)
            ' The bar is left full while the WiTraq applies the firmware and restarts.
            Me.PB_Progreso.Value = 100
            Me.PB_Progreso.Update()
        ElseIf (e.ProgressPercentage = 34000) Then
            Me.L_Progreso.Text = "Reiniciando WiTraq " & TextoService.NumDeSerieToString(m_Wtq.NumSerie)
            Me.PB_Progreso.Value = 100
            Me.PB_Progreso.Update()
        End If
    End Sub
End Class
