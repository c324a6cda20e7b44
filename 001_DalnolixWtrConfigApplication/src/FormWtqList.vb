' Shows the WiTraq sensors reported through one router and keeps their status current while the
' form is open. A BackgroundWorker runs WtrCfgSrv.WiTraqStatusMotor. Progress code 4 rebuilds the
' list from WtrCfgSrv.WiTraqList, and code 5 refreshes the rows already shown. Each row is a
' WtqItem over one WtqStatus. WtqComparer sorts rows by the columns clicked, most recent first,
' and the owner-draw handler paints the signal, link, Rx and battery cells as images. Closing is
' refused until the worker has completed, and the context menu starts a firmware update for the
' single selected sensor.
Imports Dalnolix.Wtr.Config.Entity
Imports Dalnolix.Wtr.Config.Service
Imports System.ComponentModel

Public Class FormWtqList

    ''' <summary>
    ''' A ListView row bound to one WtqStatus. The columns are rewritten from m_Wtq by Set and
    ''' Update, and the owner-draw and sort code read the status back through WiTraq and the Get*Idx
    ''' helpers.
    ''' </summary>
    Private Class WtqItem : Inherits System.Windows.Forms.ListViewItem

        Private m_Wtq As WtqStatus

        ''' <summary>
        ''' Nine empty sub-items are added so that, with the item text, indices 0 to 9 exist before
        ''' Set and Update write to them. ImageIndex 0 picks the only image in m_IL_WiTraq.
        ''' </summary>
        Public Sub New(ByVal Value As WtqStatus)
            MyBase.New()
            m_Wtq = Value
            Me.ImageIndex = 0
            Me.SubItems.Add("")
            Me.SubItems.Add("")
            Me.SubItems.Add("")
            Me.SubItems.Add("")
            Me.SubItems.Add("")
            Me.SubItems.Add("")
            Me.SubItems.Add("")
            Me.SubItems.Add("")
            Me.SubItems.Add("")
            Me.[Set]()
        End Sub

        Public ReadOnly Property WiTraq() As WtqStatus
            Get
                Return m_Wtq
            End Get
        End Property

        ''' <summary>
        ''' Channel, serial and name are written only here, at construction. Progress code 5 calls
        ''' Update alone, so these three columns change only when the list is rebuilt.
        ''' </summary>
        Public Sub [Set]()
            Me.Text = m_Wtq.Channel
            Me.SubItems(1).Text = TextoService.NumDeSerieToString(m_Wtq.NumSerie)
            Me.SubItems(2).Text = m_Wtq.Name
            Me.Update()
        End Sub

        ''' <summary>
        ''' Returns an index into m_IL_Signal, which has six entries. A level of 0 to 4 is used as
        ''' is when an antenna is reported. Anything else gives 5: for example, RxAntena 0 gives 5,
        ''' and so does RxLevel 7 with antenna 1.
        ''' </summary>
        Public Function GetSignalImageIdx() As Integer
            If m_Wtq.RxAntena > 0 AndAlso (m_Wtq.RxLevel >= 0 AndAlso m_Wtq.RxLevel <= 4) Then
                Return m_Wtq.RxLevel
            Else
                Return 5
            End If
        End Function

        ''' <summary>
        ''' Index into m_IL_Estado, which holds three images: 1 when linked, 0 otherwise.
        ''' </summary>
        Public Function GetLinkImageIdx() As Integer
            If m_Wtq.LkFlg Then
                Return 1
            Else
                Return 0
            End If
        End Function

        ''' <summary>
        ''' PgFlg takes priority over RxFlg, so with both set the result is 2 and not 1.
        ''' </summary>
        Public Function GetRxImageIdx() As Integer
            If m_Wtq.PgFlg Then
                Return 2
            ElseIf m_Wtq.RxFlg Then
                Return 1
            Else
                Return 0
            End If
        End Function

        ''' <summary>
        ''' Returns -1 when no hardware information has been received. The battery cell treats any
        ''' value outside 0 to 100 as unknown and draws "---%".
        ''' </summary>
        Public Function GetBatteryLevel() As Integer
            If m_Wtq.InFlg Then
                Return m_Wtq.Bateria
            Else
                Return -1
            End If
        End Function

        ''' <summary>
        ''' Columns 3 and 4 first get the flag text, but both branches below overwrite them. They
        ''' end up holding hardware and firmware text, or empty text when InFlg is false.
        ''' </summary>
        Public Sub Update()
            Me.SubItems(3).Text = m_Wtq.LkFlg.ToString()
            Me.SubItems(4).Text = m_Wtq.RxFlg.ToString()

            If m_Wtq.InFlg Then
                Me.SubItems(3).Text = m_Wtq.Hardware
                Me.SubItems(4).Text = m_Wtq.Firmware
                Me.SubItems(9).Text = m_Wtq.Bateria.ToString() & "%"
            Else
                Me.SubItems(3).Text = ""
                Me.SubItems(4).Text = ""
                Me.SubItems(9).Text = "---%"
            End If

            Me.SubItems(5).Text = EstadoToString(m_Wtq.Estado, m_Wtq.Progreso)

            ' RxRssi is shown with a minus sign and a line break before the antenna. For example,
            ' RxRssi 72 on antenna 2 becomes "-72dBm", then "Antena 2" on the next line.
            If m_Wtq.RxAntena > 0 Then
                Me.SubItems(8).Text = "-" & m_Wtq.RxRssi.ToString() & "dBm" & vbNewLine & "Antena " & m_Wtq.RxAntena.ToString()
            Else
                Me.SubItems(8).Text = "---dBm"
            End If
        End Sub

        ''' <summary>
        ''' Connecting, starting and measuring add the elapsed seconds only when prg is positive.
        ''' Transmitting always adds a percentage, even 0%. A state not listed gives an empty
        ''' string.
        ''' </summary>
        Private Function EstadoToString(ByVal Sts As WtqStatus.EState, ByVal prg As Integer)
            If Sts = WtqStatus.EState.Desconectado Then
                Return "Apagado"
            ElseIf Sts = WtqStatus.EState.Conectando Then
                If prg > 0 Then
                    Return "Conectando " & prg.ToString() & "s"
                Else
                    Return "Conectando"
                End If
            ElseIf Sts = WtqStatus.EState.Conectado Then
                Return "Conectado"
            ElseIf Sts = WtqStatus.EState.Iniciando Then
                If prg > 0 Then
                    Return "Iniciando " & prg.ToString() & "s"
                Else
                    Return "Iniciando"
                End If
            ElseIf Sts = WtqStatus.EState.Listo Then
                Return "Listo"
            ElseIf Sts = WtqStatus.EState.Midiendo Then
                If prg > 0 Then
                    Return "Midiendo " & prg.ToString() & "s"
                Else
                    Return "Midiendo"
                End If
            ElseIf Sts = WtqStatus.EState.MedicionLista Then
                Return "Medición lista"
            ElseIf Sts = WtqStatus.EState.Transmitiendo Then
                Return "Transmitiendo " & prg.ToString() & "%"
            ElseIf Sts = WtqStatus.EState.Desconectando Then
                Return "Desconectando"
            ElseIf Sts = WtqStatus.EState.Actualizando Then
                Return "Actualizando"
            Else
                Return ""
            End If
        End Function
    End Class

    ''' <summary>
    ''' Multi-key sort: the columns are tried in m_Columnas order, and each keeps its own direction
    ''' in m_Ascendente.
    ''' </summary>
    Private Class WtqComparer : Implements System.Collections.IComparer

        ''' <summary>
        ''' There is one direction flag per column, ten in all. OrdenarColumna flips the flag before
        ''' sorting, so the first click on column 0 sorts descending and the first click on any
        ''' other column sorts ascending.
        ''' </summary>
        Private m_Ascendente As Boolean() = {True, False, False, False, False, False, False, False, False, False}
        Private m_Columnas As New List(Of Integer)({0})

        ''' <summary>
        ''' Flips the clicked column's direction and moves it to the front of the key list. For
        ''' example, clicking 2 and then 5 gives [5, 2, 0], and clicking 2 again gives [2, 5, 0]
        ''' with column 2 reversed. Indices outside 0 to 9 are ignored.
        ''' </summary>
        Public Sub OrdenarColumna(ByVal Value As Integer)
            If Value >= 0 AndAlso Value < m_Ascendente.Length Then
                m_Ascendente(Value) = Not m_Ascendente(Value)
                If m_Columnas.Contains(Value) Then
                    m_Columnas.Remove(Value)
                End If
                m_Columnas.Insert(0, Value)
            End If
        End Sub

        ''' <summary>
        ''' Column numbers follow the sub-item layout. For booleans (6, 7), False sorts before True,
        ''' and String.Compare puts Nothing before any text.
        ''' </summary>
        Public Function Compare(ByVal x As WtqStatus, ByVal y As WtqStatus, ByVal columna As Integer) As Integer

            If columna = 0 Then
                Return x.Channel.CompareTo(y.Channel)
            ElseIf columna = 1 Then
                Return x.NumSerie.CompareTo(y.NumSerie)
            ElseIf columna = 2 Then
                Return String.Compare(x.Name, y.Name)
            ElseIf columna = 3 Then
                Return String.Compare(x.Hardware, y.Hardware)
            ElseIf columna = 4 Then
                Return String.Compare(x.Firmware, y.Firmware)
            ElseIf columna = 5 Then
                Dim w1 As Integer = x.Estado.CompareTo(y.Estado)
                If w1 <> 0 Then
                    Return w1
                Else
                    Return x.Progreso.CompareTo(y.Progreso)
                End If
            ElseIf columna = 6 Then
                Return x.LkFlg.CompareTo(y.LkFlg)
            ElseIf columna = 7 Then
                Return x.RxFlg.CompareTo(y.RxFlg)
            ElseIf columna = 8 Then
                ' A missing antenna counts as RSSI 1000, so ascending order puts those rows after
                ' every row that has a reading.
                Dim w1 As Integer = 1000
                Dim w2 As Integer = 1000
                If x.RxAntena > 0 Then
                    w1 = x.RxRssi
                End If
                If y.RxAntena > 0 Then
                    w2 = y.RxRssi
                End If
                Return w1.CompareTo(w2)
            ElseIf columna = 9 Then
                ' Unknown battery counts as -1, so those rows come first in ascending order.
                Dim w1 As Integer = -1
                Dim w2 As Integer = -1
                If x.InFlg Then
                    w1 = x.Bateria
                End If
                If y.InFlg Then
                    w2 = y.Bateria
                End If
                Return w1.CompareTo(w2)
            Else
                Return 0
            End If
        End Function

        ''' <summary>
        ''' Descending order is made by swapping the two items, not by negating the result. The
        ''' first column that gives a nonzero result decides, and 0 is returned only if every key
        ''' column ties.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            For Each columna As Integer In m_Columnas
                Dim w_x, w_y As WtqItem
                If m_Ascendente(columna) Then
                    w_x = DirectCast(x, WtqItem)
                    w_y = DirectCast(y, WtqItem)
                Else
                    w_x = DirectCast(y, WtqItem)
                    w_y = DirectCast(x, WtqItem)
                End If
                Dim result As Integer = Compare(w_x.WiTraq, w_y.WiTraq, columna)
                If Not result = 0 Then
                    Return result
                End If
            Next
            Return 0
        End Function
    End Class

    ''' <summary>
    ''' SetStyle is protected, so a subclass is needed to turn on optimized double buffering, which
    ''' reduces flicker when rows repaint.
    ''' </summary>
    Private Class WtqListView : Inherits ListView
        Public Sub New()
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        End Sub
    End Class

    Private m_Eqp As EqpIdent

    ''' <summary>
    ''' The image lists are indexed by the WtqItem helpers: Signal 0 to 5, Estado 0 to 2 (shared by
    ''' the link and Rx cells), and Battery 0 for a known level and 1 for unknown.
    ''' </summary>
    Private m_IL_Signal As New List(Of Drawing.Image)
    Private m_IL_Estado As New List(Of Drawing.Image)
    Private m_IL_Battery As New List(Of Drawing.Image)
    Private m_IL_WiTraq As New ImageList()
    ''' <summary>
    ''' False until RunWorkerCompleted runs. The Closing handler blocks closing while it is false.
    ''' </summary>
    Private m_CloseEnable As Boolean = False

    ''' <summary>
    ''' Set when the user asks to close, so that the completion handler skips the connection error
    ''' messages.
    ''' </summary>
    Private m_CancelAsync As Boolean = False
    Private m_ip As String

    Public Sub New(ByVal eqp As EqpIdent, ByVal IpAddress As String)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        m_IL_Signal.Add(My.Resources.Signal_0.ToBitmap())
        m_IL_Signal.Add(My.Resources.Signal_1.ToBitmap())
        m_IL_Signal.Add(My.Resources.Signal_2.ToBitmap())
        m_IL_Signal.Add(My.Resources.Signal_3.ToBitmap())
        m_IL_Signal.Add(My.Resources.Signal_4.ToBitmap())
        m_IL_Signal.Add(My.Resources.Signal_5.ToBitmap())

        m_IL_Estado.Add(My.Resources.Estado_0B.ToBitmap())
        m_IL_Estado.Add(My.Resources.Estado_1.ToBitmap())
        m_IL_Estado.Add(My.Resources.Estado_2.ToBitmap())

        m_IL_Battery.Add(My.Resources.Battery_0.ToBitmap())
        m_IL_Battery.Add(My.Resources.Battery_1.ToBitmap())

        ' The ImageList is configured before the image is added, and added images are scaled to
        ' 27x25.
        m_IL_WiTraq.ColorDepth = ColorDepth.Depth32Bit
        m_IL_WiTraq.TransparentColor = System.Drawing.Color.Transparent
        m_IL_WiTraq.ImageSize = New Drawing.Size(27, 25)
        m_IL_WiTraq.Images.Add(My.Resources.WiTraq_0)
        LV_WiTraq.SmallImageList = m_IL_WiTraq

        m_Eqp = eqp
        ' The "#" in the designer title is replaced by the router's serial number.
        Me.Text = Me.Text.Replace("#", TextoService.NumDeSerieToString(m_Eqp.NumSerie))

        m_ip = IpAddress
    End Sub

    ''' <summary>
    ''' The wait cursor stays on until the first full list arrives (progress 4) or the worker ends.
    ''' </summary>
    Private Sub FormWtqList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.UseWaitCursor = True
        BW_WtqList.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' While the worker runs, a close request only asks it to cancel and is refused.
    ''' RunWorkerCompleted then calls Close again with m_CloseEnable set, so the form closes.
    ''' </summary>
    Private Sub FormWtqList_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        If Not m_CloseEnable Then
            BW_WtqList.CancelAsync()
            m_CancelAsync = True
            e.Cancel = True
        End If
    End Sub

    Private Sub FormWtqList_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
    End Sub

    ''' <summary>
    ''' Shown only for exactly one selected row, the same condition ActualizarFirmware checks.
    ''' </summary>
    Private Sub CM_WiTraq_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles CM_WiTraq.Popup
        If LV_WiTraq.SelectedItems.Count = 1 Then
            MI_Firmware.Visible = True
        Else
            MI_Firmware.Visible = False
        End If
    End Sub

    Private Sub MI_Firmware_Click(sender As Object, e As EventArgs) Handles MI_Firmware.Click
        ActualizarFirmware()
    End Sub

    ''' <summary>
    ''' The sorter is attached only for this one Sort. Rows added later by a progress 4 rebuild
    ''' therefore arrive in service order and are not sorted on insertion.
    ''' </summary>
    Private Sub LV_WiTraq_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles LV_WiTraq.ColumnClick
        m_WtqItmCmp.OrdenarColumna(e.Column)
        LV_WiTraq.ListViewItemSorter = m_WtqItmCmp
        LV_WiTraq.Sort()
        LV_WiTraq.ListViewItemSorter = Nothing
    End Sub

    ''' <summary>
    ''' A single comparer for the form's lifetime keeps the click history and directions between
    ''' sorts.
    ''' </summary>
    Private m_WtqItmCmp As New WtqComparer

    ''' <summary>
    ''' Runs on the worker thread. The worker is passed so that the service can report the progress
    ''' codes handled below.
    ''' </summary>
    Private Sub BW_WtqList_DoWork(sender As Object, e As DoWorkEventArgs) Handles BW_WtqList.DoWork
        WtrCfgSrv.WiTraqStatusMotor(m_Eqp, BW_WtqList, m_ip)
    End Sub

    Private Sub BW_WtqList_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BW_WtqList.ProgressChanged
        ' Code 4 replaces every row with a new WtqItem. BeginUpdate and EndUpdate keep the list
        ' from repainting once per added row.
        If e.ProgressPercentage = 4 Then
            LV_WiTraq.BeginUpdate()
            LV_WiTraq.Items.Clear()
            For Each wtq As WtqStatus In WtrCfgSrv.WiTraqList
                LV_WiTraq.Items.Add(New WtqItem(wtq))
            Next
            LV_WiTraq.EndUpdate()
            Me.UseWaitCursor = False
        ElseIf e.ProgressPercentage = 5 Then
            For Each x As WtqItem In LV_WiTraq.Items
                x.Update()
            Next
        End If
    End Sub

    Private Sub BW_WtqList_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BW_WtqList.RunWorkerCompleted
        m_CloseEnable = True
        Me.UseWaitCursor = False
        ' Errors are reported only when the worker ended on its own, not after the user asked to
        ' close. This Close now passes the Closing check.
        If Not m_CancelAsync Then
            If WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Connect Then
                MsgService.Show("No se pudo realizar la conexión con Witraq ROUTER " & TextoService.NumDeSerieToString(m_Eqp.NumSerie), MsgBoxStyle.Critical)
            ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.ReadWrite Then
                MsgService.Show("Se ha perdido la conexión con Witraq ROUTER " & TextoService.NumDeSerieToString(m_Eqp.NumSerie), MsgBoxStyle.Critical)
            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Owner drawing: the signal, link, Rx and battery columns are painted here, and every other
    ''' column uses default drawing. A Return inside Try still runs Finally, so the saved Graphics
    ''' state is always restored.
    ''' </summary>
    Private Sub LV_WiTraq_DrawSubItem(ByVal sender As Object, ByVal e As DrawListViewSubItemEventArgs) Handles LV_WiTraq.DrawSubItem

        Dim ch As ColumnHeader = LV_WiTraq.Columns(e.ColumnIndex)
        ' Each cell drawn here sets its own clip; the Graphics goes back as it was for the cells after it.
        Dim gs As Drawing.Drawing2D.GraphicsState = e.Graphics.Save()
        Try

        If ch Is CH_Signal Then

            e.DrawBackground()

            ' The And result is nonzero only for a selected row, and that converts to True.
            If e.ItemState And ListViewItemStates.Selected Then
                e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds)
            End If

            e.Graphics.SetClip(e.Bounds)
            Dim img As Drawing.Image = m_IL_Signal(CType(e.Item, WtqItem).GetSignalImageIdx())
            ' Centres the image horizontally. For example, a cell 80 wide with a 16-wide image
            ' gives 40 - 8 = 32. A cell narrower than the image gives a negative value, which is
            ' clamped to 2 px, and the clip set above cuts off the overflow.
            Dim imgOffset As Integer = e.Bounds.Width / 2 - img.Size.Width / 2
            If imgOffset < 2 Then
                imgOffset = 2
            End If
            ' Centres vertically in the same way, using the image height.
            Dim destRect As New Rectangle(e.Bounds.X + imgOffset, e.Bounds.Y + (e.Bounds.Height - img.Height) / 2, img.Size.Width, img.Size.Height)
            e.Graphics.DrawImage(img, destRect, New Rectangle(0, 0, img.Width, img.Height), Drawing.GraphicsUnit.Pixel)
            Return

        ElseIf ch Is CH_Link Then

            e.DrawBackground()

            If e.ItemState And ListViewItemStates.Selected Then
                e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds)
            End If

            e.Graphics.SetClip(e.Bounds)
            ' Same layout as the signal cell, with the link image from m_IL_Estado.
            Dim img As Drawing.Image = m_IL_Estado(CType(e.Item, WtqItem).GetLinkImageIdx())
            Dim imgOffset As Integer = e.Bounds.Width / 2 - img.Size.Width / 2
            If imgOffset < 2 Then
                imgOffset = 2
            End If
            Dim destRect As New Rectangle(e.Bounds.X + imgOffset, e.Bounds.Y + (e.Bounds.Height - img.Height) / 2, img.Size.Width, img.Size.Height)
            e.Graphics.DrawImage(img, destRect, New Rectangle(0, 0, img.Width, img.Height), Drawing.GraphicsUnit.Pixel)
            Return

        ElseIf ch Is CH_Rx Then

            e.DrawBackground()

            If e.ItemState And ListViewItemStates.Selected Then
                e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds)
            End If

            e.Graphics.SetClip(e.Bounds)
            ' Same layout again, with the Rx image from m_IL_Estado.
            Dim img As Drawing.Image = m_IL_Estado(CType(e.Item, WtqItem).GetRxImageIdx())
            Dim imgOffset As Integer = e.Bounds.Width / 2 - img.Size.Width / 2
            If imgOffset < 2 Then
                imgOffset = 2
            End If
            Dim destRect As New Rectangle(e.Bounds.X + imgOffset, e.Bounds.Y + (e.Bounds.Height - img.Height) / 2, img.Size.Width, img.Size.Height)
            e.Graphics.DrawImage(img, destRect, New Rectangle(0, 0, img.Width, img.Height), Drawing.GraphicsUnit.Pixel)
            Return

        ElseIf ch Is CH_Battery Then

            e.DrawBackground()

            If e.ItemState And ListViewItemStates.Selected Then
                e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds)
            End If

            e.Graphics.SetClip(e.Bounds)

            ' The battery frame is offset by a fixed 23 px, not by half its own width. This leaves
            ' room for the percentage text drawn 30 px to the right of the frame's left edge.
            Dim bat_level As Integer = CType(e.Item, WtqItem).GetBatteryLevel()
            Dim img As Drawing.Image
            If bat_level >= 0 AndAlso bat_level <= 100 Then
                img = m_IL_Battery(0)
            Else
                img = m_IL_Battery(1)
            End If
            Dim imgOffset As Integer = e.Bounds.Width / 2 - 23
            If imgOffset < 2 Then
                imgOffset = 2
            End If
            Dim imgX As Integer = e.Bounds.X + imgOffset
            Dim imgY As Integer = e.Bounds.Y + (e.Bounds.Height - img.Height) / 2
            Dim destRect As New Rectangle(imgX, imgY, img.Size.Width, img.Size.Height)
            e.Graphics.DrawImage(img, destRect, New Rectangle(0, 0, img.Width, img.Height), Drawing.GraphicsUnit.Pixel)

            Dim TextFont As New Drawing.Font("Arial", 11, GraphicsUnit.Pixel)
            Dim TextFormat As New Drawing.StringFormat()
            Dim TextBrush As New Drawing.SolidBrush(Drawing.Color.FromArgb(136, 136, 136))
            TextFormat.LineAlignment = StringAlignment.Center
            TextFormat.Alignment = StringAlignment.Center

            ' The fill height grows upward from imgY + 21, and the level band picks its colour:
            ' green above 15, yellow from 6 to 15, red from 0 to 5.
            If bat_level >= 0 AndAlso bat_level <= 100 Then
                Dim bat_h As Integer
                If bat_level > 15 Then
                    If bat_level = 100 Then
                        bat_h = 17
                    Else
                        ' For example, 16 gives 6, 50 gives 6 + 34 \ 7 = 10, and 99 gives 6 + 83 \
                        ' 7 = 17, the same as 100.
                        bat_h = 6 + (bat_level - 16) \ 7
                    End If
                    TextBrush.Color = Drawing.Color.FromArgb(68, 255, 68)
                ElseIf bat_level > 5 Then
                    TextBrush.Color = System.Drawing.Color.FromArgb(255, 255, 0)
                    ' For example, 6 gives 4 and 15 gives 4 + 9 \ 5 = 5.
                    bat_h = 4 + (bat_level - 6) \ 5
                Else
                    ' For example, 0 gives 2 and 5 gives 2 + 5 \ 3 = 3.
                    bat_h = 2 + bat_level \ 3
                    TextBrush.Color = System.Drawing.Color.FromArgb(255, 0, 0)
                End If
                e.Graphics.FillRectangle(TextBrush, imgX + 3, imgY + 21 - bat_h, 10, bat_h)
                ' The same brush is reused: after the fill, its colour is switched to the text
                ' colour for the selected or normal state. In the unknown branch it keeps the grey
                ' it was created with.
                If e.ItemState And ListViewItemStates.Selected Then
                    TextBrush.Color = SystemColors.HighlightText
                Else
                    TextBrush.Color = SystemColors.WindowText
                End If
                e.Graphics.DrawString(bat_level.ToString() & "%", TextFont, TextBrush, New Drawing.PointF(imgX + 30, imgY + 12), TextFormat)
            Else
                e.Graphics.DrawString("---%", TextFont, TextBrush, New Drawing.PointF(imgX + 30, imgY + 12), TextFormat)
            End If
            ' The font, format and brush are created for each cell painted, so they are disposed
            ' here.
            TextFont.Dispose()
            TextFormat.Dispose()
            TextBrush.Dispose()

        Else
            e.DrawDefault = True
        End If

        Finally
            e.Graphics.Restore(gs)
        End Try

    End Sub

    Private Sub LV_WiTraq_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles LV_WiTraq.DrawColumnHeader
        e.DrawDefault = True
    End Sub

    Private Sub LV_WiTraq_MouseLeave(sender As Object, e As EventArgs) Handles LV_WiTraq.MouseLeave
        Me.ToolTip.SetToolTip(LV_WiTraq, String.Empty)
    End Sub

    Private m_ToolTipPos As Drawing.Point = New Drawing.Point(-1, -1)

    ''' <summary>
    ''' Squared distance, with no square root. A threshold of 16 means 4 px: a move of 3,3 gives 18
    ''' and re-evaluates the tooltip, while a move of 2,3 gives 13 and is skipped.
    ''' </summary>
    Private Function PointDis(ByVal p1 As Drawing.Point, p2 As Drawing.Point) As Integer
        Return (p1.X - p2.X) ^ 2 + (p1.Y - p2.Y) ^ 2
    End Function

    Private Sub LV_WiTraq_MouseMove(sender As Object, e As MouseEventArgs) Handles LV_WiTraq.MouseMove
        ' Hit testing and tooltip updates run only after the mouse has moved that far since the
        ' last evaluation.
        If PointDis(e.Location, m_ToolTipPos) >= 16 Then
            m_ToolTipPos = e.Location
            Dim hti As ListViewHitTestInfo = LV_WiTraq.HitTest(e.X, e.Y)
            ' The hovered sub-item's index is compared with the signal column's display position.
            ' The tooltip title is the text at the serial column's display position, and the body
            ' is the hovered cell's own text, shown for 5 seconds below the cursor.
            If hti.Item IsNot Nothing AndAlso hti.SubItem IsNot Nothing AndAlso hti.Item.SubItems.IndexOf(hti.SubItem) = CH_Signal.DisplayIndex Then
                Me.ToolTip.ToolTipTitle = hti.Item.SubItems(CH_NumSerie.DisplayIndex).Text
                Me.ToolTip.Show(hti.SubItem.Text, LV_WiTraq, e.X, e.Y + MyBase.Cursor.Size.Height - 10, 5000)
            Else
                Me.ToolTip.SetToolTip(LV_WiTraq, String.Empty)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks that the single selected sensor is linked and has reported its hardware, loads and
    ''' validates a firmware file, confirms with the user, gets a licence if one is needed, and then
    ''' runs the update dialog.
    ''' </summary>
    Private Sub ActualizarFirmware()

        If LV_WiTraq.SelectedItems.Count <> 1 Then
            Return
        End If

        Dim wtq As WtqStatus = CType(LV_WiTraq.SelectedItems.Item(0), WtqItem).WiTraq

        If Not wtq.LkFlg Then
            MsgService.Show("No se puede actualizar el firmware de WiTraq " & TextoService.NumDeSerieToString(wtq.NumSerie) & " debido a que no se encuentra linkeado", MsgBoxStyle.Critical)
            Return
        End If

        If Not wtq.InFlg Then
            MsgService.Show("No se puede actualizar el firmware de WiTraq " & TextoService.NumDeSerieToString(wtq.NumSerie) & " debido a que no se cuenta con la información de hardware y firmware del mismo." & vbNewLine & "Espere a que el sensor se comunique para obtener esta información y poder actualizar el firmware", MsgBoxStyle.Critical)
            Return
        End If

        ' Only the file name of the previous choice is kept, so the dialog opens pre-filled with
        ' that name and without its full path.
        OFD_Firmware.FileName = IO.Path.GetFileName(OFD_Firmware.FileName)

        If OFD_Firmware.ShowDialog() = DialogResult.OK Then
            ' Nothing means the load failed, and LastErrCode says why. An error code not listed
            ' shows no message.
            Dim fw As FirmEty = WtrCfgSrv.FirmwareLoad(OFD_Firmware.FileName)
            If fw Is Nothing Then
                If WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.ReadWrite Then
                    MsgService.Show("No se pudo abrir o leer el archivo seleccionado", MsgBoxStyle.Critical)
                ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Check Then
                    MsgService.Show("El archivo seleccionado no es un archivo de firmware válido (formato inválido)", MsgBoxStyle.Critical)
                ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Version Then
                    MsgService.Show("La versión del archivo seleccionado es más nueva y no es compatible con esta versión del configurador. Utilice la última versión de este programa para solucinar el problema.", MsgBoxStyle.Critical)
                ElseIf WtrCfgSrv.LastErrCode = WtrCfgSrv.ErrCode.Eqp Then
                    MsgService.Show("Error general", MsgBoxStyle.Critical)
                End If
            ElseIf Not wtq.HwName = fw.HwName Then
                MsgService.Show("El archivo seleccionado no contiene un firmware para este sensor", MsgBoxStyle.Critical)
            ElseIf Not wtq.HwVersion = fw.HwVersion Then
                MsgService.Show("El archivo seleccionado no contiene un firmware para la versión de hardware del sensor", MsgBoxStyle.Critical)
            Else
                Dim form As New FormFirmware(fw)
                If form.ShowDialog() = DialogResult.OK Then
                    ' OrElse asks the question only when the sensor's firmware text equals "FwName
                    ' FwVersion". In that case only Yes continues, and No or Cancel ends without
                    ' updating.
                    If Not wtq.Firmware = fw.FwName & " " & fw.FwVersion OrElse MsgService.Show("El archivo seleccionado tiene la misma versión de firmware que ya está instalada en el sensor" & vbNewLine & "¿Desea instalarla nuevamente?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                        ' A licence is requested only when the firmware identity differs and the
                        ' file is not already licensed to this sensor. Cancelling disposes both
                        ' dialogs and stops. Otherwise the licence serial and value are written
                        ' onto fw before the update.
                        If fw.FwIdent <> wtq.FwIdent AndAlso fw.LicSn <> wtq.NumSerie Then
                            Dim form_lic = New FormLicencia()
                            If form_lic.ShowDialog() <> DialogResult.OK Then
                                form_lic.Dispose()
                                form.Dispose()
                                Return
                            End If
                            fw.LicSn = wtq.NumSerie
                            fw.LicValue = form_lic.LicValue
                            form_lic.Dispose()
                        End If
                        ' FormWtqFwUpd runs the update for this sensor through m_Eqp, and OK is
                        ' reported as success.
                        Dim form_upd As New FormWtqFwUpd(wtq, m_Eqp, fw)
                        If form_upd.ShowDialog() = DialogResult.OK Then
                            MsgService.Show("Firmware actualizado correctamente", MsgBoxStyle.Information)
                        End If
                        form_upd.Dispose()
                    End If
                End If
                form.Dispose()
            End If
        End If

    End Sub

End Class
