' Edits a router configuration: network name and IP settings, a list of up to 32 radio units, and
' an optional numeric access password. The constructor picks a read-only or a write mode and fixes
' m_Cfg. On Load, LoadConfig copies m_Cfg into the controls. Accept and Save both run CheckConfig
' and then SaveConfig, which copies the controls back into m_Cfg. Accept then hands m_Cfg to a
' background worker that writes it to the equipment, while Save writes it to a file. The list view
' holds WtqItem rows that wrap the same WtqConfig objects later put back into m_Cfg.WiTraq, and
' one shared comparer keeps the sort order between sorts.
Imports Dalnolix.Wtr.Config.Entity
Imports Dalnolix.Wtr.Config.Service
Imports System.ComponentModel

Public Class FormWtrCfg

    ''' <summary>Clase heredada de ListViewItem que permite contener un WiTraq RADIO</summary>
    Private Class WtqItem
        Inherits ListViewItem

        ''' <summary>
        ''' The wrapped WtqConfig object itself. FormWtqCfg edits it in place through WiTraq, and
        ''' SaveConfig adds this same object back to m_Cfg.WiTraq.
        ''' </summary>
        Private m_Wtq As WtrConfig.WtqConfig

        Public Sub New(Value As WtrConfig.WtqConfig)
            m_Wtq = Value
            ' Index 0 is the only image the form constructor adds to m_IL_WiTraq.
            Me.ImageIndex = 0
            ' The two empty subitems make indexes 1 and 2 exist for Set, since index 0 is the
            ' item's own Text.
            Me.SubItems.Add("")
            Me.SubItems.Add("")
            Me.Set()
        End Sub

        Public ReadOnly Property WiTraq() As WtrConfig.WtqConfig
            Get
                Return m_Wtq
            End Get
        End Property

        ''' <summary>
        ''' Rewrites all three columns (channel, formatted serial number, name) from the wrapped
        ''' config, so it must be called again after the config is edited.
        ''' </summary>
        Public Sub [Set]()
            Me.Text = m_Wtq.Channel.ToString
            Me.SubItems.Item(1).Text = TextoService.NumDeSerieToString(m_Wtq.NumSerie)
            Me.SubItems.Item(2).Text = m_Wtq.Name
        End Sub
    End Class

    ''' <summary>Clase de utilizada para comparar WtqItem</summary>
    Private Class WtqItemComparer
        Implements System.Collections.IComparer

        Private m_Columna As Integer = 0
        ''' <summary>
        ''' One direction flag for each of the three columns. OrdenarColumna flips a flag before the
        ''' sort, so the first click on a column turns True into False and sorts that column
        ''' descending.
        ''' </summary>
        Private m_Ascendente() As Boolean = {True, True, True}
        ''' <summary>
        ''' Column priority list with the most recently clicked column first. It starts as {0}, so
        ''' sorts made before any click order the rows by channel, ascending.
        ''' </summary>
        Private m_Columnas As New List(Of Integer) From {0}

        ''' <summary>
        ''' Column numbers outside 0..2 are ignored. Example: clicking column 2 and then column 1
        ''' gives the list {1, 2, 0}, which sorts by serial number, breaks ties by name, then by
        ''' channel.
        ''' </summary>
        Public Sub OrdenarColumna(Value As Integer)
            If (Value >= 0) AndAlso (Value < m_Ascendente.Length) Then
                m_Ascendente(Value) = Not m_Ascendente(Value)
                If m_Columnas.Contains(Value) Then m_Columnas.Remove(Value)
                m_Columnas.Insert(0, Value)
            End If
        End Sub

        ''' <summary>
        ''' Walks the columns in priority order. For a descending column it swaps the operands, so
        ''' the per-column comparison can stay ascending. The first non-zero result decides the
        ''' order, and 0 is returned only when every listed column is equal.
        ''' </summary>
        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            For Each cln As Integer In m_Columnas
                Dim res As Integer
                Dim wx, wy As WtqItem
                If m_Ascendente(cln) Then
                    wx = CType(x, WtqItem)
                    wy = CType(y, WtqItem)
                Else
                    wx = CType(y, WtqItem)
                    wy = CType(x, WtqItem)
                End If
                res = Compare(wx.WiTraq, wy.WiTraq, cln)
                If res <> 0 Then Return res
            Next
            Return 0
        End Function

        ''' <summary>
        ''' Serial numbers are compared as numbers, not as formatted text. Names use String.Compare,
        ''' which is culture-aware and case-sensitive and puts Nothing before any string. Any other
        ''' column number yields 0.
        ''' </summary>
        Public Function Compare(x As WtrConfig.WtqConfig, y As WtrConfig.WtqConfig, columna As Integer) As Integer
            If columna = 0 Then
                Return x.Channel.CompareTo(y.Channel)
            ElseIf columna = 1 Then
                Return x.NumSerie.CompareTo(y.NumSerie)
            ElseIf columna = 2 Then
                Return String.Compare(x.Name, y.Name)
            End If
            Return 0
        End Function
    End Class


    ''' <summary>
    ''' Nothing means read-only mode. Accept then does nothing, and the save file name falls back to
    ''' the network name.
    ''' </summary>
    Private m_Eqp As Entity.EqpIdent                           ' Equipo a configurar
    ''' <summary>
    ''' Set by the constructor to the given configuration or to a new one. A file load can replace
    ''' it whole.
    ''' </summary>
    Private m_Cfg As WtrConfig = Nothing                       ' Configuración del WiTraq RADIO
    Private m_IL_WiTraq As New ImageList                       ' Imagelist a utilizar para los WiTraq
    ''' <summary>
    ''' Written by the worker thread in DoWork and read on the UI thread in RunWorkerCompleted.
    ''' </summary>
    Private m_Ret As Boolean                                   ' Resultado de la escritura de la CFG
    Private m_ip As String                                     ' Dirección ip del equipo
    ''' <summary>
    ''' One instance for the life of the form, so column directions and priority carry over between
    ''' header clicks, adds and edits.
    ''' </summary>
    Private m_WtqItmComparer As New WtqItemComparer            ' Comparadore de elemento de la lista de Wtq

    Public Sub New(Eqp As EqpIdent, Cfg As WtrConfig, IpAddress As String)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Inicializo el Image List a utilizar
        m_IL_WiTraq.ColorDepth = ColorDepth.Depth32Bit
        m_IL_WiTraq.TransparentColor = Color.Transparent
        m_IL_WiTraq.ImageSize = New Size(27, 25)
        m_IL_WiTraq.Images.Add(My.Resources.WiTraq_0)
        LV_WiTraq.SmallImageList = m_IL_WiTraq
        ' Inicializo el equipo a configurar
        If Eqp Is Nothing Then
            ' Configuración en modo solo lectura
            B_Aceptar.Hide()
            B_Cancelar.Hide()
            B_Cerrar.Show()
            Me.CancelButton = B_Cerrar
            ' The title holds a "#" placeholder. Write mode replaces it with the serial number,
            ' and read-only mode removes it together with the space before it.
            Me.Text = Me.Text.Replace(" #", "")
        Else
            ' Configuración en modo escritura
            m_Eqp = Eqp
            Me.Text = Me.Text.Replace("#", TextoService.NumDeSerieToString(m_Eqp.NumSerie))
        End If
        ' Inicializo la configuración
        If Cfg Is Nothing Then
            ' Without a given configuration the form edits a new WtrConfig.
            m_Cfg = New WtrConfig
        Else
            m_Cfg = Cfg
        End If
        ' Inicializo la dirección IP
        m_ip = IpAddress
    End Sub

    ''' <summary>
    ''' The controls are filled here rather than in the constructor.
    ''' </summary>
    Private Sub FormWtrCfg_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadConfig()
    End Sub

    Private Sub FormWtrCfg_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        ' Closing is refused while B_Aceptar is disabled, which is exactly while the background
        ' write runs. In read-only mode the button is hidden but stays enabled, so the form can
        ' close.
        e.Cancel = Not B_Aceptar.Enabled
    End Sub

    ''' <summary>
    ''' The order matters: validate, lock the UI, copy the controls into m_Cfg, then start the
    ''' worker. The worker only reads the fields and never the controls. The disabled button also
    ''' stops a second RunWorkerAsync while the worker is busy, which would throw.
    ''' </summary>
    Private Sub B_Aceptar_Click(sender As Object, e As EventArgs) Handles B_Aceptar.Click
        If m_Eqp Is Nothing Then Exit Sub
        If CheckConfig() Then
            Me.Cursor = Cursors.WaitCursor
            B_Aceptar.Enabled = False
            TabControl.Enabled = False
            SaveConfig()
            BW_CfgWrite.RunWorkerAsync()
        End If
    End Sub

    Private Sub B_Cerrar_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Works in both modes. The suggested file name is the equipment serial number if there is one,
    ''' otherwise the network name, otherwise a fixed text.
    ''' </summary>
    Private Sub B_Guardar_Click(sender As Object, e As EventArgs) Handles B_Guardar.Click
        If CheckConfig() Then
            SaveConfig()
            If (m_Eqp IsNot Nothing) Then
                SFD_Guardar.FileName = TextoService.NumDeSerieToString(m_Eqp.NumSerie)
            ElseIf (m_Cfg.NetName IsNot Nothing) AndAlso (m_Cfg.NetName.Length > 0) Then
                SFD_Guardar.FileName = m_Cfg.NetName
            Else
                SFD_Guardar.FileName = "WiTraq Router"
            End If
            If (SFD_Guardar.ShowDialog = DialogResult.OK) Then
                If (Not WtrCfgSrv.CfgWrite(SFD_Guardar.FileName, m_Cfg)) Then
                    MsgService.Show("No se pudo guardar la configuración", MsgBoxStyle.Critical)
                End If
            End If
        End If
    End Sub

    Private Sub B_Cargar_Click(sender As Object, e As EventArgs) Handles B_Cargar.Click
        ' Keeps only the last file name so the dialog does not reuse the old directory path as the
        ' name.
        OFD_Cargar.FileName = System.IO.Path.GetFileName(OFD_Cargar.FileName)
        If (OFD_Cargar.ShowDialog = DialogResult.OK) Then
            ' Returns the base EqpConfig, or Nothing on failure with the reason in LastErrCode.
            ' Only a WtrConfig is accepted, and other configuration types are rejected with a
            ' message.
            Dim Cfg As EqpConfig = WtrCfgSrv.CfgRead(OFD_Cargar.FileName)
            If Cfg Is Nothing Then
                If WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.ReadWrite Then
                    MsgService.Show("No se pudo leer la configuración desde el archivo seleccionado", MsgBoxStyle.Critical)
                ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Check Then
                    MsgService.Show("El archivo selecionado no contiene una configuración válida", MsgBoxStyle.Critical)
                ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Version Then
                    MsgService.Show("El archivo seleccionado contiene una configuración con una versión más nueva. Para abrir este archivo es necesario utilizar la última versión del configurador", MsgBoxStyle.Critical)
                Else
                    MsgService.Show("No se pudo leer la configuración desde el archivo seleccionado", MsgBoxStyle.Critical)
                End If
            ElseIf (TypeOf (Cfg) Is WtrConfig) Then
                ' Replacing m_Cfg and reloading discards any unsaved edits in the controls and in
                ' the list.
                m_Cfg = Cfg
                LoadConfig()
            Else
                MsgService.Show("El archivo contiene una configuración que no corresponde a este equipo", MsgBoxStyle.Critical)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. After a successful write it calls NetIdent up to 100 times and
    ''' stops at the first True. The polling result does not change m_Ret.
    ''' </summary>
    Private Sub BW_CfgWrite_DoWork(sender As Object, e As DoWorkEventArgs) Handles BW_CfgWrite.DoWork
        m_Ret = WtrCfgSrv.CfgWrite(m_Eqp, m_Cfg, m_ip)
        If m_Ret Then
            For inx As Integer = 1 To 100
                If WtrCfgSrv.NetIdent(m_Eqp, m_ip) Then Exit For
            Next
        End If
    End Sub

    ''' <summary>
    ''' Back on the UI thread, this unlocks the form, which also allows closing again. On success,
    ''' setting DialogResult closes the modal dialog. On failure, the message is chosen from
    ''' LastErrCode.
    ''' </summary>
    Private Sub BW_CfgWrite_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BW_CfgWrite.RunWorkerCompleted
        TabControl.Enabled = True
        B_Aceptar.Enabled = True
        Me.Cursor = Cursors.Default
        If (Not m_Ret) Then
            If WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Eqp Then
                MsgService.Show("No se pudo guardar la configuración", MsgBoxStyle.Critical)
            ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.ReadWrite Then
                MsgService.Show("No se pudo guardar la configuración" & vbCrLf &
                                "por problemas de comunicación con el equipo", MsgBoxStyle.Critical)
            ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Version Then
                MsgService.Show("No se pudo guardar la configuración" & vbCrLf &
                                "por problemas con la versión de la misma", MsgBoxStyle.Critical)
            Else
                MsgService.Show("No se pudo guardar la configuración", MsgBoxStyle.Critical)
            End If
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Walks up the parent chain and returns the nearest TabPage, or Nothing when the control is
    ''' not inside one.
    ''' </summary>
    Private Function GetTabPage(ctrl As Control) As TabPage
        If (ctrl.Parent Is Nothing) Then
            Return Nothing
        ElseIf (TypeOf (ctrl.Parent) Is TabPage) Then
            Return ctrl.Parent
        Else
            Return GetTabPage(ctrl.Parent)
        End If
    End Function

    ''' <summary>
    ''' Switches tabs only when the page belongs to this form's TabControl, and Nothing never does,
    ''' so the invalid control is visible before it takes focus. In a TextBox all the text is
    ''' selected for retyping.
    ''' </summary>
    Private Sub SelectControl(ctrl As Control)
        Dim tp As TabPage = GetTabPage(ctrl)
        If (Me.TabControl.TabPages.Contains(tp)) Then
            Me.TabControl.SelectedTab = tp
        End If
        ctrl.Focus()
        If TypeOf (ctrl) Is TextBox Then
            Dim tb As TextBox = ctrl
            tb.SelectionStart = 0
            tb.SelectionLength = ctrl.Text.Length
        End If
    End Sub

    ''' <summary>
    ''' Accepts 1 to 8 characters, all numeric per Char.IsNumber. The conversion still runs because
    ''' Char.IsNumber also accepts numeric characters that Convert.ToUInt32 rejects. Eight digits at
    ''' most (99999999) always fits in UInt32.
    ''' </summary>
    Private Function PswdValueChk() As Boolean
        Dim Pwd As String = TB_Password.Text
        If Pwd Is Nothing OrElse Pwd.Length < 1 OrElse Pwd.Length > 8 Then
            Return False
        Else
            For Each c As Char In Pwd
                If (Not Char.IsNumber(c)) Then Return False
            Next
            Try
                Dim t As UInt32 = Convert.ToUInt32(Pwd)
            Catch ex As Exception
                Return False
            End Try
            Return True
        End If
    End Function

    ''' <summary>
    ''' Unchecking CB_Password first masks the password again. The checks run in order, and the
    ''' first failure shows a message and returns False.
    ''' </summary>
    Private Function CheckConfig() As Boolean
        CB_Password.Checked = False
        If (Not TB_NetName.ValidText()) Then
            SelectControl(TB_NetName)
            MsgService.Show("Seleccione un nombre de red válido", MsgBoxStyle.Critical)
            Return False
        End If
        If Not RB_IpAuto.Checked And Not RB_IpManual.Checked Then
            SelectControl(RB_IpAuto)
            MsgService.Show("Seleccione una opción para obtener la dirección IP", MsgBoxStyle.Critical)
            Return False
        ElseIf RB_IpManual.Checked Then
            If (Not IB_IpAddress.ValidIp()) Then
                SelectControl(IB_IpAddress)
                MsgService.Show("Seleccione una dirección IP válida para la red ethernet", MsgBoxStyle.Critical)
                Return False
            End If
            If (Not IB_SubNetMask.ValidSubNetMask()) Then
                IB_SubNetMask.Focus()
                MsgService.Show("Seleccione una máscara de sub red válida para la red ethernet", MsgBoxStyle.Critical)
                Return False
            End If
        End If
        If CB_PwdEnable.Checked Then
            If (Not TB_Password.ValidText()) OrElse (Not PswdValueChk()) Then
                SelectControl(TB_Password)
                MsgService.Show("Seleccione una contraseña válida para la seguridad" & vbCrLf &
                                "La contraseña debe ser un número entre 1 y 99999999", MsgBoxStyle.Critical)
                Return False
            End If
        End If
        If (RB_IpManual.Checked) AndAlso (IB_DftGwy.ValidIp) Then
            Dim ipeth As UInt32 = (IB_IpAddress.IpAddr And IB_SubNetMask.IpAddr)
            Dim ipgwy As UInt32 = (IB_DftGwy.IpAddr And IB_SubNetMask.IpAddr)
            If (ipeth <> ipgwy) Then
                SelectControl(IB_DftGwy)
                If MsgService.Show("La puerta de enlace predeterminada no pertenece a la subred seleccionada" & vbCrLf &
                                   "¿Desea continuar de todas formas?",
                                   MsgBoxStyle.Critical + MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    Private Sub LoadConfig()

        ' Red Ethernet
        TB_NetName.Text = m_Cfg.NetName
        RB_IpAuto.Checked = m_Cfg.IpAutomatica
        ' Both radio buttons are set explicitly. The CheckedChanged handler of RB_IpManual enables
        ' or disables GB_Ip.
        RB_IpManual.Checked = (Not m_Cfg.IpAutomatica)
        IB_IpAddress.IpAddr = m_Cfg.IpAddress
        IB_SubNetMask.IpAddr = m_Cfg.SubnetMask
        IB_DftGwy.IpAddr = m_Cfg.DefaultGateway

        ' Lista de WiTraq
        LV_WiTraq.Items.Clear()
        For Each wtq As WtrConfig.WtqConfig In m_Cfg.WiTraq
            LV_WiTraq.Items.Add(New WtqItem(wtq))
        Next

        ' Acceso
        CB_PwdEnable.Checked = m_Cfg.PswdEnable
        ' The stored number is shown as text, so a value of 0 appears as "0".
        TB_Password.Text = m_Cfg.PswdValue.ToString

    End Sub

    Private Sub SaveConfig()

        ' Red Ethernet
        m_Cfg.NetName = TB_NetName.Text
        m_Cfg.IpAutomatica = RB_IpAuto.Checked
        m_Cfg.IpAddress = IB_IpAddress.IpAddr
        m_Cfg.SubnetMask = IB_SubNetMask.IpAddr
        m_Cfg.DefaultGateway = IB_DftGwy.IpAddr
        ' The DNS fields are forced to manual mode with all three servers at 0 on every save.
        m_Cfg.DnsAutomatico = False
        m_Cfg.Dns1 = 0
        m_Cfg.Dns2 = 0
        m_Cfg.Dns3 = 0

        ' Lista de WiTraq
        m_Cfg.WiTraq.Clear()
        For Each wtqitm As WtqItem In LV_WiTraq.Items
            m_Cfg.WiTraq.Add(wtqitm.WiTraq)
        Next

        ' Seguridad
        m_Cfg.PswdEnable = CB_PwdEnable.Checked
        ' Empty text stores 0. Any other text is converted, and it is validated by CheckConfig
        ' only while the password is enabled.
        m_Cfg.PswdValue = If(TB_Password.Text = "", 0UI, Convert.ToUInt32(TB_Password.Text))

    End Sub

    '     \\\  WiTraq
    '      \\\

    Private Function ChannelInUse(Chn As UInt32, wtqitm As WtqItem) As Boolean
        ' The item being edited is skipped, so its own channel still counts as free for it.
        For Each item As WtqItem In LV_WiTraq.Items
            If (Not item Is wtqitm) AndAlso (item.WiTraq.Channel = Chn) Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Function GetFreeChannelsList(Optional wtqitm As WtqItem = Nothing) As List(Of UInt32)

        ' Obtengo las frecuencias libres
        Dim lstFr As List(Of UInt32) = New List(Of UInt32)
        ' Channels run from 1 to 32. Example: with items on channels 1 and 3 and the item on 3
        ' being edited, the result is 2, 3, 4 … 32.
        For inx As UInt32 = 1 To 32
            If Not ChannelInUse(inx, wtqitm) Then
                lstFr.Add(inx)
            End If
        Next

        ' Devuelvo la lista
        Return lstFr

    End Function

    Private Function GetUsedSerialNumberList(Optional wtqitm As WtqItem = Nothing) As List(Of UInt32)
        ' Collects the serial numbers of every other row and passes them to FormWtqCfg together
        ' with the free channels.
        Dim numList As New List(Of UInt32)
        For Each item As WtqItem In LV_WiTraq.Items
            If (Not item Is wtqitm) Then numList.Add(item.WiTraq.NumSerie)
        Next
        Return numList
    End Function

    Private Sub WtqAgregar()

        ' Chequeo si se puede agregar más WiTraq
        If LV_WiTraq.Items.Count >= 32 Then
            MsgService.Show("No se pueden agregar más WiTraq debido a que " &
                               "la cantidad máxima de sensores es 32", MsgBoxStyle.Critical)
            Return
        End If

        ' Muestro el cuadro de diálogo que carga los datos del WiTraq
        Dim wtq As New WtrConfig.WtqConfig
        Dim frm As New FormWtqCfg(wtq, GetUsedSerialNumberList(), GetFreeChannelsList())
        If frm.ShowDialog = DialogResult.OK Then
            LV_WiTraq.BeginUpdate()
            Dim itm As New WtqItem(wtq)
            LV_WiTraq.Items.Add(itm)
            ' The sorter is attached only for this one sort and then detached, so later Items.Add
            ' calls, such as those in LoadConfig, do not re-sort the list.
            LV_WiTraq.ListViewItemSorter = m_WtqItmComparer
            LV_WiTraq.Sort()
            LV_WiTraq.ListViewItemSorter = Nothing
            LV_WiTraq.SelectedItems.Clear()
            itm.EnsureVisible()
            itm.Selected = True
            LV_WiTraq.Select()
            LV_WiTraq.EndUpdate()
        End If

    End Sub

    Private Sub WtqEditar()
        If (LV_WiTraq.SelectedItems.Count = 1) Then
            Dim itm As WtqItem = LV_WiTraq.SelectedItems.Item(0)
            ' The dialog edits itm.WiTraq in place, so on OK only Set and a new sort are needed.
            Dim frm As New FormWtqCfg(itm.WiTraq, GetUsedSerialNumberList(itm), GetFreeChannelsList(itm))
            If (frm.ShowDialog = DialogResult.OK) Then
                LV_WiTraq.BeginUpdate()
                itm.Set()
                LV_WiTraq.ListViewItemSorter = m_WtqItmComparer
                LV_WiTraq.Sort()
                LV_WiTraq.ListViewItemSorter = Nothing
                itm.EnsureVisible()
                LV_WiTraq.EndUpdate()
            End If
        End If
    End Sub

    Private Sub WtqQuitar()
        ' The confirmation text differs for one row and for several, and the count is included in
        ' the text for several.
        If (LV_WiTraq.SelectedItems.Count = 0) Then Exit Sub
        If LV_WiTraq.SelectedItems.Count = 1 Then
            Dim msg As String = "¿Está seguro que desea quitar al sensor seleccionado?"
            If MsgService.Show(msg, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Else
            Dim msg As String = "¿Está seguro que desea quitar a los " & _
                                LV_WiTraq.SelectedItems.Count.ToString & " " & _
                                "sensores seleccionados?"
            If MsgService.Show(msg, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        End If
        For Each Itm As WtqItem In LV_WiTraq.SelectedItems
            Itm.Remove()
        Next
    End Sub

    '     \\\  Lan
    '      \\\

    Private Sub RB_IpManual_CheckedChanged(sender As Object, e As EventArgs) Handles RB_IpManual.CheckedChanged
        GB_Ip.Enabled = RB_IpManual.Checked
    End Sub

    Private Sub IB_IpAddress_LostFocus(sender As Object, e As EventArgs) Handles IB_IpAddress.LostFocus
        ' When the address is valid but the mask is not, the natural mask for that address is
        ' filled in.
        If (IB_IpAddress.ValidIp And (Not IB_SubNetMask.ValidSubNetMask)) Then
            IB_SubNetMask.IpAddr = IPService.GetNaturalSubnetMask(IB_IpAddress.IpAddr)
        End If
        ' When there is still no valid gateway, it becomes the masked network value plus
        ' &H1000000, which adds 1 to the highest byte of that value.
        If (IB_IpAddress.ValidIp And IB_SubNetMask.ValidSubNetMask And (Not IB_DftGwy.ValidIp)) Then
            IB_DftGwy.IpAddr = (IB_IpAddress.IpAddr And IB_SubNetMask.IpAddr) + &H1000000L
        End If
    End Sub

    '     \\\  Seguridad
    '      \\\

    Private Sub CB_PwdEnable_CheckedChanged(sender As Object, e As EventArgs) Handles CB_PwdEnable.CheckedChanged
        ' The label, the password box and the show-password box follow the enable checkbox.
        TB_Password.Enabled = CB_PwdEnable.Checked
        L_Password.Enabled = CB_PwdEnable.Checked
        CB_Password.Enabled = CB_PwdEnable.Checked
    End Sub

    Private Sub CB_Password_EnabledChanged(sender As Object, e As EventArgs) Handles CB_Password.EnabledChanged
        ' Disabling the show-password box also unchecks it, which masks the password again through
        ' CheckedChanged.
        If Not CB_Password.Enabled Then CB_Password.Checked = False
    End Sub

    Private Sub CB_Password_CheckedChanged(sender As Object, e As EventArgs) Handles CB_Password.CheckedChanged
        If CB_Password.Checked Then
            ' The password is shown in plain text only while the box is checked.
            TB_Password.UseSystemPasswordChar = False
        Else
            TB_Password.UseSystemPasswordChar = True
        End If
    End Sub

    '     \\\  Varios
    '      \\\

    Private Sub TabControl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl.SelectedIndexChanged
        ' Changing tabs masks the password again.
        CB_Password.Checked = False
    End Sub

    '     \\\  ListView WiTraq
    '      \\\

    Private Sub LV_WiTraq_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LV_WiTraq.SelectedIndexChanged
        ' Edit needs exactly one selected row, while Remove needs at least one.
        If LV_WiTraq.SelectedItems.Count = 1 Then
            TBB_Editar.Enabled = True
        Else
            TBB_Editar.Enabled = False
        End If
        If LV_WiTraq.SelectedItems.Count > 0 Then
            TBB_Quitar.Enabled = True
        Else
            TBB_Quitar.Enabled = False
        End If
    End Sub

    '     \\\  ToolBar WiTraq
    '      \\\

    Private Sub TB_WiTraq_ButtonClick(sender As Object, e As ToolBarButtonClickEventArgs) Handles TB_WiTraq.ButtonClick
        If e.Button Is TBB_Agregar Then
            WtqAgregar()
        ElseIf e.Button Is TBB_Editar Then
            WtqEditar()
        ElseIf e.Button Is TBB_Quitar Then
            WtqQuitar()
        End If
    End Sub

    '     \\\  ContextMenu WiTraq
    '      \\\

    Private Sub LV_WiTraq_DoubleClick(sender As Object, e As EventArgs) Handles LV_WiTraq.DoubleClick
        WtqEditar()
    End Sub

    Private Sub CM_WiTraq_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles CM_WiTraq.Opening
        ' Applies the same selection rules as the toolbar buttons each time the menu opens.
        MI_Editar.Enabled = LV_WiTraq.SelectedItems.Count = 1
        MI_Quitar.Enabled = LV_WiTraq.SelectedItems.Count > 0
    End Sub

    Private Sub MI_Agregar_Click(sender As Object, e As EventArgs) Handles MI_Agregar.Click
        WtqAgregar()
    End Sub

    Private Sub MI_Editar_Click(sender As Object, e As EventArgs) Handles MI_Editar.Click
        WtqEditar()
    End Sub

    Private Sub MI_Quitar_Click(sender As Object, e As EventArgs) Handles MI_Quitar.Click
        WtqQuitar()
    End Sub

    Private Sub LV_WiTraq_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles LV_WiTraq.ColumnClick
        ' The direction and priority are updated before sorting, and the sorter is detached
        ' afterwards as in WtqAgregar.
        LV_WiTraq.ListViewItemSorter = m_WtqItmComparer
        m_WtqItmComparer.OrdenarColumna(e.Column)
        LV_WiTraq.Sort()
        LV_WiTraq.ListViewItemSorter = Nothing
    End Sub

End Class
