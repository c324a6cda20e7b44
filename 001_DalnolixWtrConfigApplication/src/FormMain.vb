' Shows the main window of a device configuration tool: it searches the network for devices on a
' background worker, lists those whose hardware name matches a fixed string, and opens modal
' dialogs to edit a device's configuration, view its sensors, update its firmware or set its
' serial number. Main also handles the /Install and /AdmInstall arguments. Both add a firewall
' exception; when /Install fails on Windows major version 6 or later, the program relaunches
' itself elevated with /AdmInstall and reports that copy's exit code. The AppEnable property is
' the shared gate: starting a background job sets it False, which disables commands and blocks
' closing, and each completion handler sets it True again. Each worker and its completion handler
' pass results through fields set before RunWorkerAsync, and m_ipAdress (empty for a plain search,
' set by the search-by-IP path) is handed to every later device operation.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Dalnolix.Wtr.Config.Entity
Imports Dalnolix.Wtr.Config.Service

Public Class FormMain

    ''' <summary>
    ''' Besides naming the program, this caption is what FindWindow looks up to get an owner window
    ''' handle for the native dialogs in Main; when no window has this exact caption, FindWindow
    ''' returns 0 and the dialogs open without an owner.
    ''' </summary>
    Private Const AppTitle As String = "WiTraq ROUTER Config 1.1"

#Region " Equipos "

    ''' <summary>
    ''' One list row per discovered device; it keeps the EqpIdent it was built from so menu commands
    ''' can reach the device through the selected row.
    ''' </summary>
    Private Class EquipoItem
        Inherits ListViewItem

        Private m_Equipo As EqpIdent

        Public Sub New(ByVal Value As EqpIdent)
            m_Equipo = Value
            Me.ImageIndex = 0
            ' A new ListViewItem holds only the subitem for its own text, so empty subitems are
            ' added before Set writes indexes 1 to 5; without them Set would throw an out-of-range
            ' error.
            Me.SubItems.Add("")
            Me.SubItems.Add("")
            Me.SubItems.Add("")
            Me.SubItems.Add("")
            Me.SubItems.Add("")
            Me.SubItems.Add("")
            Me.Set()
        End Sub

        Public ReadOnly Property Equipo() As EqpIdent
            Get
                Return m_Equipo
            End Get
        End Property

        ''' <summary>
        ''' Rewrites every column from m_Equipo; dialogs that change the same EqpIdent are followed
        ''' by a call here so the row shows the new values.
        ''' </summary>
        Public Sub [Set]()
            Me.Text = m_Equipo.Nombre
            Me.SubItems(1).Text = m_Equipo.HardwareName & " " & TextoService.HardwareToString(m_Equipo.HardwareVersion, m_Equipo.HardwareRevision)
            Me.SubItems(2).Text = TextoService.NumDeSerieToString(m_Equipo.NumSerie)
            Me.SubItems(3).Text = m_Equipo.FirmwareName & " " & m_Equipo.FirmwareVersion
            Me.SubItems(4).Text = m_Equipo.Ip
            Me.SubItems(5).Text = m_Equipo.Estado
        End Sub

    End Class

    ''' <summary>
    ''' Sorts rows by the text of one column, with a separate ascending flag per column that flips
    ''' on each header click.
    ''' </summary>
    Private Class EquipoItemComparer
        Implements IComparer

        Private m_Columna As Integer
        ''' <summary>
        ''' Holds one entry per column index 0 to 5; a column index above 5 would throw in
        ''' OrdenarColumna and Compare.
        ''' </summary>
        Private m_Ascendente() As Boolean

        Public Sub New()
            m_Columna = 1
            m_Ascendente = New Boolean() {False, True, False, False, False, False}
        End Sub

        ''' <summary>
        ''' Each click flips that column's flag before sorting. For example, column 0 starts False,
        ''' so its first click makes it True and sorts ascending, and a second click sorts
        ''' descending; column 1 starts True, so its first click sorts it descending.
        ''' </summary>
        Public Sub OrdenarColumna(ByVal Value As Integer)
            m_Columna = Value
            m_Ascendente(m_Columna) = Not m_Ascendente(m_Columna)
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim a As EquipoItem
            Dim b As EquipoItem

            ' Descending order comes from swapping the two items rather than negating the result.
            If m_Ascendente(m_Columna) Then
                a = CType(x, EquipoItem)
                b = CType(y, EquipoItem)
            Else
                a = CType(y, EquipoItem)
                b = CType(x, EquipoItem)
            End If

            Return String.Compare(a.SubItems(m_Columna).Text, b.SubItems(m_Columna).Text)
        End Function

    End Class

#End Region

    Public Sub New()
        MyBase.New()
        'Llamada necesaria para el Diseñador de Windows Forms
        Me.InitializeComponent()
        ' Set after InitializeComponent so the message title takes the caption assigned by the
        ' designer code.
        MsgService.Titulo = Text
        ' The comparer field's initializer has already run at this point, because VB runs instance
        ' field initializers right after MyBase.New.
        LV_Equipos.ListViewItemSorter = m_EquipoComparer
    End Sub

    Private m_EquipoComparer As New EquipoItemComparer
    Private m_AppEnable As Boolean = True
    Private m_BscEquipos As EqpIdentColeccion, m_ipAdress As String
    ''' <summary>
    ''' Starts a plain network search as soon as the form loads, with no target address.
    ''' </summary>
    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_ipAdress = ""
        BuscarEquipos()
    End Sub

    ''' <summary>
    ''' While a background job runs, AppEnable is False and closing is refused, so the window stays
    ''' open until the completion handler re-enables it.
    ''' </summary>
    Private Sub FormMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If AppEnable = False Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Managed layout of the native structure passed to the ANSI ShellExecuteExA import below; its
    ''' strings are marshalled as ANSI pointers to match.
    ''' </summary>
    Public Structure SHELLEXECUTEINFO
        Public cbSize As Int32
        Public fMask As Int32
        Public hwnd As Int32
        <MarshalAsAttribute(UnmanagedType.LPStr)> _
        Public lpVerb As String
        <MarshalAsAttribute(UnmanagedType.LPStr)> _
        Public lpFile As String
        <MarshalAsAttribute(UnmanagedType.LPStr)> _
        Public lpParameters As String
        <MarshalAsAttribute(UnmanagedType.LPStr)> _
        Public lpDirectory As String
        Public nShow As Int32
        Public hInstApp As Int32
        Public lpIDList As Int32
        <MarshalAsAttribute(UnmanagedType.LPStr)> _
        Public lpClass As String
        Public hkeyClass As Int32
        Public dwHotKey As Int32
        Public hIcon As Int32
        Public hProcess As Int32
    End Structure

    ''' <summary>
    ''' Name and description of the firewall exception, passed to FirewallService.AddApp in both
    ''' install modes.
    ''' </summary>
    Private Const RuleName As String = "WTR.Config"
    Private Const RuleDesc As String = "WiTraq ROUTER Config 1.1"

    ''' <summary>
    ''' Reports a firewall setup failure through the native MessageBox; it is only called from Main,
    ''' before any form is run. The text ends with the code and, when the sub-code is above 0, the
    ''' sub-code in brackets. For example, codes 1200 and 5 give "Codigo de error: 1200 (5)", while
    ''' a sub-code of 0 shows the code alone.
    ''' </summary>
    Private Shared Sub ShowFwMsg(ByVal ErrCode As UInteger, Optional ByVal ErrSubCode As UInteger = 0UI)
        'Busca el Handle de esta ventana
        Dim hWnd As Integer
        ' Any exception from enabling visual styles is ignored, so the message box is still shown.
        Try
            System.Windows.Forms.Application.EnableVisualStyles()
        Catch ex As Exception
            'Nada que hacer
        End Try
        hWnd = FindWindow(Nothing, AppTitle)
        Dim msg As String = "No se pudo configurar el firewall adecuadamente" & vbNewLine & vbNewLine & "Codigo de error: " & ErrCode.ToString
        If ErrSubCode > 0 Then msg = msg & " (" & ErrSubCode.ToString & ")"
        MessageBox(hWnd, msg, AppTitle, 48UI)
    End Sub

    ''' <summary>
    ''' Win32 imports used only by the command-line install path in Main and by ShowFwMsg.
    ''' </summary>
    Private Declare Function CloseHandle Lib "kernel32.dll" (ByVal hObject As Integer) As Boolean
    Private Declare Function GetLastError Lib "kernel32.dll" () As UInteger
    Private Declare Function WaitForSingleObject Lib "kernel32.dll" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer
    Private Declare Function ShellExecuteEx Lib "shell32.dll" Alias "ShellExecuteExA" (ByRef lpExecInfo As SHELLEXECUTEINFO) As Boolean
    Private Declare Function GetExitCodeProcess Lib "kernel32.dll" (ByVal hProcess As Integer, ByRef lpExitCode As Integer) As Boolean
    Private Declare Function FindWindow Lib "user32.dll" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Private Declare Function MessageBox Lib "user32.dll" Alias "MessageBoxA" (ByVal hWnd As Integer, ByVal Text As String, ByVal Caption As String, ByVal Type As UInteger) As Integer

    ''' <summary>
    ''' Program entry point; its return value becomes the process exit code. Exactly one argument
    ''' equal to /Install or /AdmInstall selects an install mode, and any other argument list starts
    ''' the window normally.
    ''' </summary>
    <STAThread()> _
    Public Shared Function Main(ByVal Arg() As String) As Integer
        If Not Arg Is Nothing AndAlso Arg.Length = 1 Then
            ' /Install returns 0 whether or not the exception was added; failures reach the user
            ' only through ShowFwMsg.
            If Arg(0) = "/Install" Then
                'Intenta agregar la exepcion
                If FirewallService.AddApp(RuleName, RuleDesc, System.Windows.Forms.Application.ExecutablePath) Then : Return 0
                Else
                    ' With major version 6 or later, the program relaunches itself with the runas
                    ' verb and /AdmInstall; on older versions it reports code 1000 and makes no
                    ' retry.
                    If System.Environment.OSVersion.Version.Major >= 6 Then
                        Dim sei As SHELLEXECUTEINFO, iRet As Integer
                        sei = New SHELLEXECUTEINFO
                        sei.hwnd = FindWindow(Nothing, AppTitle)
                        ' ShellExecuteEx needs cbSize to hold the structure size, which is taken
                        ' here from the structure itself.
                        sei.cbSize = System.Runtime.InteropServices.Marshal.SizeOf(sei)
                        sei.lpVerb = "runas"
                        sei.lpFile = System.Windows.Forms.Application.ExecutablePath
                        sei.lpParameters = "/AdmInstall"
                        sei.nShow = 5 'SW_SHOW
                        sei.fMask = &H40  'SEE_MASK_NOCLOSEPROCESS
                        If ShellExecuteEx(sei) Then
                            ' hProcess is filled only because of the mask flag set above; the wait
                            ' blocks this process until the elevated copy exits.
                            Call WaitForSingleObject(sei.hProcess, -1) 'INFINITE
                            ' The child's exit code is the value returned by the /AdmInstall
                            ' branch. An exit code of 0 means the exception was added and no
                            ' message is shown, while 2000 is shown here as "Codigo de error:
                            ' 2000". The process handle is closed on both branches.
                            If GetExitCodeProcess(sei.hProcess, iRet) Then
                                Call CloseHandle(sei.hProcess)
                                If iRet <> 0 Then ShowFwMsg(CType(iRet, UInteger))
                            Else
                                Call CloseHandle(sei.hProcess)
                                ' Reading the exit code failed, so code 1200 is shown with the
                                ' Win32 last error as its sub-code.
                                ShowFwMsg(1200, GetLastError)
                            End If
                        Else
                            ' The relaunch itself failed, so the Win32 last error becomes the
                            ' sub-code of code 1100.
                            ShowFwMsg(1100, GetLastError)
                        End If
                    Else
                        ShowFwMsg(1000)
                    End If
                    Return 0
                End If
            ElseIf Arg(0) = "/AdmInstall" Then
                'Intenta agregar la exepcion
                If FirewallService.AddApp(RuleName, RuleDesc, System.Windows.Forms.Application.ExecutablePath) Then : Return 0
                Else : Return 2000
                End If
            End If
        End If
        'Inicia la ejecucion
        System.Windows.Forms.Application.EnableVisualStyles()
        ' Application.Run blocks until the main form closes, after which Main returns 0.
        System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)
        System.Windows.Forms.Application.Run(New FormMain)
        Return 0
    End Function

    ''' <summary>
    ''' File menu items follow the gate each time the menu opens.
    ''' </summary>
    Private Sub MI_Archivo_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_Archivo.Popup
        MI_Arv_Nueva.Enabled = AppEnable
        MI_Arv_Abrir.Enabled = AppEnable
    End Sub

    Private Sub MI_Arv_Nueva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_Arv_Nueva.Click
        NuevaConfiguracion()
    End Sub

    Private Sub MI_Arv_Abrir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_Arv_Abrir.Click
        AbrirConfiguracion()
    End Sub

    Private Sub MI_Arv_Salir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_Arv_Salir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Commands that act on one device need exactly one selected row; the search commands depend
    ''' only on the gate.
    ''' </summary>
    Private Sub MI_Equipos_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_Equipos.Popup
        If LV_Equipos.SelectedItems.Count = 1 Then
            MI_Eqp_Configurar.Enabled = AppEnable
            MI_Eqp_Sensores.Enabled = AppEnable
            MI_Eqp_Firmware.Enabled = AppEnable
        Else
            MI_Eqp_Configurar.Enabled = False
            MI_Eqp_Sensores.Enabled = False
            MI_Eqp_Firmware.Enabled = False
        End If
        MI_Eqp_Buscar.Enabled = AppEnable
        MI_Eqp_Buscar_Por_IP.Enabled = AppEnable
    End Sub

    Private Sub MI_Eqp_Buscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_Eqp_Buscar.Click
        m_ipAdress = ""
        BuscarEquipos()
    End Sub

    Private Sub MI_Eqp_Configurar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_Eqp_Configurar.Click
        ConfigurarEquipo()
    End Sub

    Private Sub MI_Eqp_Sensores_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_Eqp_Sensores.Click
        VerListaDeSensores()
    End Sub

    Private Sub MI_Eqp_Firmware_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_Eqp_Firmware.Click
        ActualizarFirmware()
    End Sub

    ''' <summary>
    ''' Per-device items are shown only when exactly one row is selected, and the serial-number item
    ''' stays hidden when the selected device reports SetLock. Enabling is handled separately and
    ''' follows the gate alone.
    ''' </summary>
    Private Sub CM_Equipos_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_Equipos.Popup
        If LV_Equipos.SelectedItems.Count = 1 Then
            MI_Configurar.Visible = True
            MI_Sensores.Visible = True
            MI_Separador.Visible = True
            MI_Firmware.Visible = True
            If CType(LV_Equipos.SelectedItems.Item(0), EquipoItem).Equipo.SetLock Then
                MI_SerialNumber.Visible = False
            Else
                MI_SerialNumber.Visible = True
            End If
        Else
            MI_Configurar.Visible = False
            MI_Sensores.Visible = False
            MI_Separador.Visible = False
            MI_Firmware.Visible = False
            MI_SerialNumber.Visible = False
        End If

        If AppEnable Then
            MI_Buscar.Enabled = True
            MI_Configurar.Enabled = True
            MI_Sensores.Enabled = True
            MI_Separador.Enabled = True
            MI_Firmware.Enabled = True
            MI_SerialNumber.Enabled = True
        Else
            MI_Buscar.Enabled = False
            MI_Configurar.Enabled = False
            MI_Sensores.Enabled = False
            MI_Separador.Enabled = False
            MI_Firmware.Enabled = False
            MI_SerialNumber.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike the toolbar and main-menu searches, this keeps m_ipAdress, so it repeats the last
    ''' search, including an address search.
    ''' </summary>
    Private Sub MI_Buscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_Buscar.Click
        BuscarEquipos()
    End Sub

    Private Sub MI_Configurar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_Configurar.Click
        ConfigurarEquipo()
    End Sub

    Private Sub MI_Sensores_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_Sensores.Click
        VerListaDeSensores()
    End Sub

    Private Sub MI_Firmware_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_Firmware.Click
        ActualizarFirmware()
    End Sub

    Private Sub MI_SerialNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_SerialNumber.Click
        ConfigurarNumeroDeSerie()
    End Sub

    Private Sub B_Cerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_Cerrar.Click
        Me.Close()
    End Sub

    Private Sub LV_Equipos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV_Equipos.SelectedIndexChanged
        If LV_Equipos.SelectedItems.Count = 1 Then
            TBB_Configurar.Enabled = AppEnable
            TBB_Sensores.Enabled = AppEnable
        Else
            TBB_Configurar.Enabled = False
            TBB_Sensores.Enabled = False
        End If
        TBB_Buscar.Enabled = AppEnable
    End Sub

    ''' <summary>
    ''' The view button cycles Details, LargeIcon, List and back to Details; any other view is left
    ''' as it is.
    ''' </summary>
    Private Sub TB_Cfg_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles TB_Cfg.ButtonClick
        If e.Button Is TBB_Buscar Then
            m_ipAdress = ""
            BuscarEquipos()
        ElseIf e.Button Is TBB_Configurar Then
            ConfigurarEquipo()
        ElseIf e.Button Is TBB_Sensores Then
            VerListaDeSensores()
        ElseIf e.Button Is TBB_Vistas Then
            If LV_Equipos.View = View.Details Then
                LV_Equipos.View = View.LargeIcon
            ElseIf LV_Equipos.View = View.LargeIcon Then
                LV_Equipos.View = View.List
            ElseIf LV_Equipos.View = View.List Then
                LV_Equipos.View = View.Details
            End If
        End If
    End Sub

    Private Sub LV_Equipos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV_Equipos.DoubleClick
        ConfigurarEquipo()
    End Sub

    ''' <summary>
    ''' Flips the clicked column's direction and re-sorts through the comparer attached in the
    ''' constructor.
    ''' </summary>
    Private Sub LV_Equipos_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LV_Equipos.ColumnClick
        m_EquipoComparer.OrdenarColumna(e.Column)
        LV_Equipos.Sort()
    End Sub

    ''' <summary>
    ''' Single switch for all commands while a background job runs. Setting it writes the enabled
    ''' and visible state of the menu items and toolbar buttons at once; with True,
    ''' selection-dependent commands are enabled only when exactly one row is selected.
    ''' </summary>
    Private Property AppEnable() As Boolean
        Get
            Return m_AppEnable
        End Get
        Set(ByVal Value As Boolean)
            m_AppEnable = Value
            MI_Arv_Nueva.Enabled = m_AppEnable
            MI_Arv_Abrir.Enabled = m_AppEnable
            If LV_Equipos.SelectedItems.Count = 1 Then
                MI_Eqp_Configurar.Enabled = m_AppEnable
                MI_Eqp_Sensores.Enabled = m_AppEnable
                MI_Eqp_Firmware.Enabled = m_AppEnable
            Else
                MI_Eqp_Configurar.Enabled = False
                MI_Eqp_Sensores.Enabled = False
                MI_Eqp_Firmware.Enabled = False
            End If
            MI_Eqp_Buscar.Enabled = m_AppEnable
            MI_Eqp_Buscar_Por_IP.Enabled = m_AppEnable
            MI_Buscar.Enabled = m_AppEnable
            MI_Configurar.Enabled = m_AppEnable
            MI_Separador.Enabled = m_AppEnable
            MI_Firmware.Enabled = m_AppEnable
            MI_SerialNumber.Enabled = m_AppEnable
            If LV_Equipos.SelectedItems.Count = 1 Then
                MI_Configurar.Visible = True
                MI_Separador.Visible = True
                MI_Firmware.Visible = True
                If CType(LV_Equipos.SelectedItems.Item(0), EquipoItem).Equipo.SetLock Then
                    MI_SerialNumber.Visible = False
                Else
                    MI_SerialNumber.Visible = True
                End If
            Else
                MI_Configurar.Visible = False
                MI_Separador.Visible = False
                MI_Firmware.Visible = False
                MI_SerialNumber.Visible = False
            End If
            If m_AppEnable Then
                TBB_Buscar.Enabled = True
                If LV_Equipos.SelectedItems.Count = 1 Then
                    TBB_Configurar.Enabled = True
                    TBB_Sensores.Enabled = True
                Else
                    TBB_Configurar.Enabled = False
                    TBB_Sensores.Enabled = False
                End If
            Else
                TBB_Buscar.Enabled = False
                TBB_Configurar.Enabled = False
                TBB_Sensores.Enabled = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Opens the configuration editor on a new WtrConfig with no device attached, passing the
    ''' current address.
    ''' </summary>
    Private Sub NuevaConfiguracion()
        Dim frm As New FormWtrCfg(Nothing, New WtrConfig, m_ipAdress)
        frm.ShowDialog()
    End Sub

    Private Sub AbrirConfiguracion()
        ' Keeps only the file name of the last choice, dropping its folder, before showing the
        ' dialog again.
        OFD_CfgAbrir.FileName = System.IO.Path.GetFileName(OFD_CfgAbrir.FileName)
        If OFD_CfgAbrir.ShowDialog = DialogResult.OK Then
            AbrirConfiguracion(OFD_CfgAbrir.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when the file does not exist. A failed read returns Nothing, and
    ''' WtrCfgSrv.LastErrCode picks the message. A configuration that was read opens an editor only
    ''' when it is a WtrConfig; any other EqpConfig type is ignored.
    ''' </summary>
    Private Sub AbrirConfiguracion(ByVal FileName As String)
        If System.IO.File.Exists(FileName) Then
            Dim Cfg As EqpConfig = WtrCfgSrv.CfgRead(FileName)
            If Cfg Is Nothing Then
                If WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.ReadWrite Then
                    MsgService.Show("No se pudo leer la configuración del archivo", MsgBoxStyle.Critical)

                ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Check Then
                    MsgService.Show("El archivo no contiene una configuración válida", MsgBoxStyle.Critical)

                ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Version Then
                    MsgService.Show("El archivo contiene una configuración con una versión más nueva. Para abrir este archivo es necesario utilizar la última versión del configurador", MsgBoxStyle.Critical)

                Else
                    MsgService.Show("Error al leer la configuración del archivo", MsgBoxStyle.Critical)

                End If
            Else
                Dim frm As Form = Nothing
                If TypeOf Cfg Is WtrConfig Then frm = New FormWtrCfg(Nothing, CType(Cfg, WtrConfig), m_ipAdress)
                If Not frm Is Nothing Then
                    frm.ShowDialog()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a search only when commands are enabled and the worker is idle. The list is emptied
    ''' and repainted before the worker starts so stale rows are not shown during the search, and
    ''' the gate is closed just before the worker runs.
    ''' </summary>
    Private Sub BuscarEquipos()
        If m_AppEnable AndAlso Not BW_Buscar.IsBusy Then
            Cursor = Cursors.WaitCursor
            LV_Equipos.SelectedItems.Clear()
            LV_Equipos.Items.Clear()
            LV_Equipos.Refresh()
            TB_Cfg.Refresh()
            AppEnable = False
            BW_Buscar.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and touches no controls; the result is handed over through
    ''' m_BscEquipos.
    ''' </summary>
    Private Sub BW_Buscar_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BW_Buscar.DoWork
        m_BscEquipos = WtrCfgSrv.NetSearch(m_ipAdress)
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this on the UI thread. A Nothing result means the search failed.
    ''' Otherwise, only devices whose hardware name matches the fixed string (ignoring case) are
    ''' listed, and the top row is selected, which also updates the toolbar through
    ''' SelectedIndexChanged.
    ''' </summary>
    Private Sub BW_Buscar_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW_Buscar.RunWorkerCompleted
        ' The gate reopens before rows are added, so selecting the top row enables the selection
        ' commands.
        AppEnable = True
        If Not m_BscEquipos Is Nothing Then
            For Each eq As EqpIdent In m_BscEquipos
                If String.Compare(eq.HardwareName, "WiTraq ROUTER", True) = 0 Then
                    LV_Equipos.Items.Add(New EquipoItem(eq))
                End If
            Next
            If Not LV_Equipos.TopItem Is Nothing Then LV_Equipos.TopItem.Selected = True
            Cursor = Cursors.Default
        Else
            Cursor = Cursors.Default
            MsgService.Show("No se pudo realizar la búsqueda de equipos en la red", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Asks for an address and searches with it. m_ipAdress keeps that address afterwards, so
    ''' configuration, sensor and firmware calls use it until a plain search clears it.
    ''' </summary>
    Private Sub BuscarEquipoPorIP()
        Dim F As New FormIP
        F.ShowDialog()
        ' FormIP reports Cancel either way; an empty IP means it was cancelled or held no valid address.
        If F.IP = "" Then Exit Sub
        m_ipAdress = F.IP
        BuscarEquipos()
    End Sub

    ''' <summary>
    ''' State shared by ConfigurarEquipo, its worker and its completion handler; it is written
    ''' before RunWorkerAsync and read after the worker ends, so it must not change while BW_CfgRead
    ''' is busy.
    ''' </summary>
    Private m_EqpItm As EquipoItem
    Private m_EqpIdt As EqpIdent
    Private m_EqpCfg As EqpConfig
    ''' <summary>
    ''' Rejects a device whose configuration version this program does not support before any read.
    ''' The entered password is stored on the EqpIdent itself, so it travels with the device object
    ''' to the read and to the editor.
    ''' </summary>
    Private Sub ConfigurarEquipo()
        If m_AppEnable AndAlso Not BW_CfgRead.IsBusy AndAlso LV_Equipos.SelectedItems.Count = 1 Then
            m_EqpItm = CType(LV_Equipos.SelectedItems.Item(0), EquipoItem)
            m_EqpIdt = m_EqpItm.Equipo
            If Not WtrCfgSrv.CfgVersionSupported(m_EqpIdt.ConfigVersion) Then
                MsgService.Show("El equipo contiene una configuración con una versión más nueva. Para configurar este equipo es necesario utilizar la última versión del configurador", MsgBoxStyle.Critical)
            Else
                If m_EqpIdt.PswdEnable Then
                    Dim F As New FormPassword
                    If F.ShowDialog <> DialogResult.OK Then Exit Sub
                    m_EqpIdt.PswdValue = F.PswdValue
                End If
                ' The gate closes just before the read starts and reopens in
                ' BW_CfgRead_RunWorkerCompleted.
                AppEnable = False
                Cursor = Cursors.WaitCursor
                BW_CfgRead.RunWorkerAsync()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Worker thread: reads the device configuration into m_EqpCfg; when the result is Nothing, the
    ''' completion handler reads WtrCfgSrv.LastErrCode to decide what to do.
    ''' </summary>
    Private Sub BW_CfgRead_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BW_CfgRead.DoWork
        m_EqpCfg = WtrCfgSrv.CfgRead(m_EqpIdt, m_ipAdress)
    End Sub

    ''' <summary>
    ''' Each failure code either stops with a message or recovers. An invalid stored configuration
    ''' is replaced by defaults from CfgDflt and still opens the editor.
    ''' </summary>
    Private Sub BW_CfgRead_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW_CfgRead.RunWorkerCompleted
        Cursor = Cursors.Default
        AppEnable = True
        If m_EqpCfg Is Nothing Then
            If WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Connect Then
                MsgService.Show("No se pudo leer la configuración", MsgBoxStyle.Critical)
                Exit Sub

            ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.ReadWrite Then
                MsgService.Show("No se pudo leer la configuración por problemas en la comunicación", MsgBoxStyle.Critical)
                Exit Sub

            ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Check Then
                MsgService.Show("El equipo contiene una configuración inválida" & vbNewLine & "Se cargará una configuración por defecto", MsgBoxStyle.Exclamation)
                m_EqpCfg = WtrCfgSrv.CfgDflt(m_EqpIdt)

            ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Version Then
                MsgService.Show("El equipo contiene una configuración con una versión más nueva. Para configurar este equipo es necesario utilizar la última versión del configurador", MsgBoxStyle.Critical)
                Exit Sub

            ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Password Then
                ' A Password error retries once. For example, a device listed with PswdEnable
                ' False fails with Password, so PswdEnable is set True, the user enters a password
                ' and the read restarts. If it fails with Password again, PswdEnable is now True,
                ' and the handler reports a wrong password instead of asking again.
                If m_EqpIdt.PswdEnable Then
                    MsgService.Show("Contraseña incorrecta.", MsgBoxStyle.Critical)
                    Exit Sub

                Else
                    m_EqpIdt.PswdEnable = True
                    Dim frm As New FormPassword
                    If frm.ShowDialog <> DialogResult.OK Then Exit Sub
                    m_EqpIdt.PswdValue = frm.PswdValue
                    AppEnable = False
                    Cursor = Cursors.WaitCursor
                    ' The handler returns right after restarting the worker, so this same handler
                    ' runs again with the new result.
                    BW_CfgRead.RunWorkerAsync()
                    Exit Sub

                End If

            Else
                MsgService.Show("Error al leer la configuración", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If
        ' Only a WtrConfig opens the editor; when the editor returns OK, the row is rewritten from
        ' m_EqpIdt through m_EqpItm.Set.
        Dim frm2 As Form = Nothing
        If TypeOf m_EqpCfg Is WtrConfig Then frm2 = New FormWtrCfg(m_EqpIdt, CType(m_EqpCfg, WtrConfig), m_ipAdress)
        If Not frm2 Is Nothing Then
            If frm2.ShowDialog = DialogResult.OK Then
                m_EqpItm.Set()
                Refresh()
                MsgService.Show("Equipo configurado correctamente", MsgBoxStyle.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the sensor list for the selected device, using the current address.
    ''' </summary>
    Private Sub VerListaDeSensores()
        If m_AppEnable AndAlso LV_Equipos.SelectedItems.Count = 1 Then
            Dim Eq As EqpIdent = CType(LV_Equipos.SelectedItems.Item(0), EquipoItem).Equipo
            Dim frmLista As New FormWtqList(Eq, m_ipAdress)
            frmLista.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Runs a chain of checks on the chosen firmware file, and each failed check ends the update
    ''' with a message. The file must load, its hardware name and version must equal the device's,
    ''' the user must accept it, and its configuration version must be supported. FormFwUpdate then
    ''' does the transfer, and the row is refreshed only when it returns OK.
    ''' </summary>
    Private Sub ActualizarFirmware()
        If LV_Equipos.SelectedItems.Count <> 1 Then Exit Sub
        Dim EqpItm As EquipoItem = CType(LV_Equipos.SelectedItems.Item(0), EquipoItem)
        Dim Eq As EqpIdent = EqpItm.Equipo
        OFD_Firmware.FileName = System.IO.Path.GetFileName(OFD_Firmware.FileName)
        If OFD_Firmware.ShowDialog <> DialogResult.OK Then Exit Sub
        Dim fw As FirmEty = WtrCfgSrv.FirmwareLoad(OFD_Firmware.FileName)

        If fw Is Nothing Then
            If WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.ReadWrite Then
                MsgService.Show("No se pudo abrir o leer el archivo seleccionado", MsgBoxStyle.Critical)
            ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Check Then
                MsgService.Show("El archivo seleccionado no contiene un firmware válido (formato inválido)", MsgBoxStyle.Critical)
            ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Version Then
                MsgService.Show("La versión del archivo seleccionado es más nueva y no es compatible con esta versión del configurador. Utilice la última versión de este programa para solucinar el problema.", MsgBoxStyle.Critical)
            ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Eqp Then
                MsgService.Show("Error general", MsgBoxStyle.Critical)
            End If
            ' Load error codes other than the four tested above end the update without a message.
            Exit Sub
        End If

        If Eq.HardwareName <> fw.HwName Then
            MsgService.Show("El archivo seleccionado no contiene un firmware para este equipo", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If Eq.HardwareVersion <> fw.HwVersion Then
            MsgService.Show("El archivo seleccionado no contiene un firmware para la versión de hardware del equipo", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim frm As New FormFirmware(fw)
        If frm.ShowDialog <> DialogResult.OK Then Exit Sub

        If Not WtrCfgSrv.CfgVersionSupported(fw.FwCfgVersion) Then
            MsgService.Show("Para configurar este equipo es necesario utilizar la última versión del configurador", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' When the file carries the same firmware ident as the device, the device's current
        ' configuration version must be convertible to the file's; otherwise the update stops and
        ' both versions are shown.
        If Eq.FirmwareIdent = fw.FwIdent Then
            'Mismo firmware
            If Not WtrCfgSrv.CfgVersionChangeSupported(Eq.ConfigVersion, fw.FwCfgVersion) Then
                MsgService.Show("No se puede continuar con la actualización del firmware debido a que la versión del firmware instalada es superior a la versión a instalar:" & vbNewLine & _
                                vbNewLine & "     • Versión instalada:" & vbTab & Eq.FirmwareVersion & vbNewLine & _
                                "     • Versión a intalar:" & vbTab & fw.FwVersion, MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If
        ' A matching name and version asks whether to reinstall; since only Yes continues, No,
        ' Cancel or closing the box all abort.
        If fw.FwName = Eq.FirmwareName AndAlso fw.FwVersion = Eq.FirmwareVersion Then
            'Misma version
            If MsgService.Show("El archivo seleccionado tiene la misma versión de firmware que ya está instalada en el equipo." & vbNewLine & "¿Desea instalarla nuevamente?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation) <> MsgBoxResult.Yes Then Exit Sub
        End If

        ' A license is asked for only when the firmware ident changes and the file's license
        ' serial is not this device's. For example, a device on ident A receiving ident B licensed
        ' to another serial prompts, and the file then carries this device's serial and the
        ' entered value; a file already licensed to this serial skips the prompt.
        If fw.FwIdent <> Eq.FirmwareIdent AndAlso fw.LicSn <> Eq.NumSerie Then
            Dim frmlic As New FormLicencia
            If frmlic.ShowDialog <> DialogResult.OK Then
                frmlic.Dispose()
                Exit Sub
            End If
            fw.LicSn = Eq.NumSerie
            fw.LicValue = frmlic.LicValue
            frmlic.Dispose()
        End If

        Dim frmUpd As New FormFwUpdate(Eq, fw, m_ipAdress)
        If frmUpd.ShowDialog = DialogResult.OK Then
            EqpItm.Set()
            Me.Refresh()
            MsgService.Show("Firmware actualizado correctamente", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Needs the gate open and one selected row. FormEqpSet works on the row's EqpIdent, so Set
    ''' redraws the row after OK, and the dialog is disposed whichever way it closes.
    ''' </summary>
    Private Sub ConfigurarNumeroDeSerie()
        If Not m_AppEnable OrElse LV_Equipos.SelectedItems.Count <> 1 Then Exit Sub
        Dim item As EquipoItem = CType(LV_Equipos.SelectedItems.Item(0), EquipoItem)
        Dim Equipo As EqpIdent = item.Equipo
        Dim frm As New FormEqpSet(Equipo)
        If frm.ShowDialog() = DialogResult.OK Then
            item.Set()
            Refresh()
            MsgService.Show("Se ha configurado el número de serie correctamente", MsgBoxStyle.Information)
        End If
        frm.Dispose()
    End Sub

    Private Sub MI_Eqp_Buscar_Por_IP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_Eqp_Buscar_Por_IP.Click
        BuscarEquipoPorIP()
    End Sub

End Class
