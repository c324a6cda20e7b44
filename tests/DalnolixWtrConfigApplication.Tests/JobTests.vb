Imports System.ComponentModel
Imports System.IO
Imports Dalnolix.Wtr.Config.Entity
Imports Dalnolix.Wtr.Config.Service
Imports WtrDeviceStub

''' <summary>
''' One test a job of the program, run from its windows against the device stand-in.
''' </summary>
Public Class JobTests
    Inherits Ui

    ''' <summary>
    ''' Reads one column of every row of LV_Equipos in display order, so callers sort the result
    ''' when the order is not what they test.
    ''' </summary>
    Private Shared Function Texts(f As FormMain, Column As Integer) As String()
        Return Rows(f).Cast(Of ListViewItem)().Select(Function(i) i.SubItems(Column).Text).ToArray()
    End Function

    <Fact>
    Public Sub SearchListsTheRoutersSortsAndSwitchesView()
        Using Stand()
            Using f As FormMain = Main()
                ' The order the search finds routers in is not what is tested here, hence the
                ' OrderBy, which is left out after the header clicks.
                Assert.Equal({"Planta-Norte", "Planta-Sur"}, Texts(f, 0).OrderBy(Function(x) x))
                Assert.Equal({"WiTraq ROUTER V1", "WiTraq ROUTER V1R2"}, Texts(f, 1).OrderBy(Function(x) x))
                ' A first click on column 0 is expected to sort ascending, and a second click to
                ' reverse the order.
                Call_(f, "LV_Equipos_ColumnClick", f, New ColumnClickEventArgs(0))
                Assert.Equal({"Planta-Norte", "Planta-Sur"}, Texts(f, 0))
                Call_(f, "LV_Equipos_ColumnClick", f, New ColumnClickEventArgs(0))
                Assert.Equal({"Planta-Sur", "Planta-Norte"}, Texts(f, 0))
                ' The toolbar's TBB_Vistas button switches the list to large icons.
                Call_(f, "TB_Cfg_ButtonClick", f, New ToolBarButtonClickEventArgs(Get_(Of ToolBarButton)(f, "TBB_Vistas")))
                Assert.Equal(View.LargeIcon, Get_(Of ListView)(f, "LV_Equipos").View)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The address typed in FormIP, which FormMain then searches and uses; a loopback one is refused.
    ''' </summary>
    <Theory>
    <InlineData(&H0A01A8C0UI, "192.168.1.10")>
    <InlineData(&H100007FUI, "")>
    Public Sub SearchByIpTakesTheTypedAddress(Typed As UInteger, Ip As String)
        Using f As New FormIP
            Answer(Of FormIP)(Sub(d)
                                  Get_(Of IPBox)(d, "IB_IpAddress").IpAddr = Typed
                                  Get_(Of Button)(d, "B_Aceptar").PerformClick()
                              End Sub)
            f.ShowDialog()
            Assert.Equal(Ip, f.IP)
        End Using
    End Sub

    <Fact>
    Public Sub ConfigureAsksThePasswordWritesAndRenamesTheRow()
        ' DeviceStub serves the routers listed in devices.txt until the Using block ends.
        Using Stand()
            Using f As FormMain = Main()
                [Select](f, Norte)
                ' Answers queue in the order the windows open: the password first, then the
                ' configuration dialog, which must have read three sensors from Norte.
                Answer(Of FormPassword)(Sub(d)
                                            Get_(Of SpecialTextBox)(d, "TB_Password").Text = "1234"
                                            Get_(Of Button)(d, "B_Aceptar").PerformClick()
                                        End Sub)
                Answer(Of FormWtrCfg)(Sub(d)
                                          Assert.Equal(3, Get_(Of ListView)(d, "LV_WiTraq").Items.Count)
                                          Get_(Of SpecialTextBox)(d, "TB_NetName").Text = "Renombrado"
                                          Get_(Of Button)(d, "B_Aceptar").PerformClick()
                                      End Sub)
                ' The success message may come after ConfigurarEquipo returns, so Pump waits for
                ' it before the row is checked for the new name.
                Call_(f, "ConfigurarEquipo")
                Pump(Function() Msgs.Contains("Equipo configurado correctamente"))
                Assert.Contains("Renombrado", Texts(f, 0))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub NewConfigurationIsSavedAndOpensAgain()
        ' No device is needed: the dialog saves a network with automatic addressing and no
        ' password to a file.
        Using f As New FormMain
            Dim file As String = Path.Combine(Dir, "nueva.cfx")
            Answer(Of FormWtrCfg)(Sub(d)
                                      Get_(Of SpecialTextBox)(d, "TB_NetName").Text = "Oficina"
                                      Get_(Of RadioButton)(d, "RB_IpAuto").Checked = True
                                      Get_(Of SpecialTextBox)(d, "TB_Password").Text = ""
                                      ' The file dialog's answer is queued from inside the
                                      ' dialog's answer and taken when B_Guardar opens the save
                                      ' dialog. Closing the form then lets NuevaConfiguracion
                                      ' return.
                                      Answer(Get_(Of SaveFileDialog)(d, "SFD_Guardar"), file)
                                      Get_(Of Button)(d, "B_Guardar").PerformClick()
                                      d.Close()
                                  End Sub)
            Call_(f, "NuevaConfiguracion")
            Assert.True(IO.File.Exists(file))
            Dim name As String = Nothing
            ' Reopening needs two answers: the file to pick, and the dialog that shows it and
            ' reports the saved network name.
            Answer(Get_(Of OpenFileDialog)(f, "OFD_CfgAbrir"), file)
            Answer(Of FormWtrCfg)(Sub(d)
                                      name = Get_(Of SpecialTextBox)(d, "TB_NetName").Text
                                      d.Close()
                                  End Sub)
            Call_(f, "AbrirConfiguracion")
            Assert.Equal("Oficina", name)
        End Using
    End Sub

    <Fact>
    Public Sub OpenConfigurationTellsABadFile()
        Using f As New FormMain
            Dim file As String = Path.Combine(Dir, "mala.cfx")
            IO.File.WriteAllText(file, "no es una configuración")
            ' Passing the path selects the AbrirConfiguracion overload that takes a String, so no
            ' file dialog opens.
            Call_(f, "AbrirConfiguracion", file)
            Assert.Equal({"El archivo no contiene una configuración válida"}, Msgs)
        End Using
    End Sub

    ''' <summary>
    ''' FormWtqList on the router Norte, shown until its sensors have their status.
    ''' </summary>
    Private Shared Function Sensors() As FormWtqList
        ' Ident asks the routers for Norte's details. The list counts as loaded once any row's
        ' column 4 shows WTQ-FW 1.0.
        Dim f As New FormWtqList(Ident(Norte), "")
        f.Show()
        Pump(Function() Get_(Of ListView)(f, "LV_WiTraq").Items.Cast(Of ListViewItem)().Any(Function(i) i.SubItems(4).Text = "WTQ-FW 1.0"))
        Return f
    End Function

    <Fact>
    Public Sub SensorListShowsLiveStatusAndStopsOnClose()
        Using Stand()
            Dim f As FormWtqList = Sensors()
            ' Rows are ordered by their first column. Column 2 holds the names, and column 9 holds
            ' a percentage, shown as ---% for Bomba.
            Dim rows = Get_(Of ListView)(f, "LV_WiTraq").Items.Cast(Of ListViewItem)().OrderBy(Function(i) i.Text).ToList()
            Assert.Equal({"Caldera", "Tanque Sur", "Bomba"}, rows.Select(Function(i) i.SubItems(2).Text))
            Assert.Equal("80%", rows(0).SubItems(9).Text)
            Assert.Equal("---%", rows(2).SubItems(9).Text)
            f.Close()
            ' Closing must also stop BW_WtqList, which is checked once the form is gone or hidden.
            Pump(Function() f.IsDisposed OrElse Not f.Visible)
            Assert.False(Get_(Of BackgroundWorker)(f, "BW_WtqList").IsBusy)
        End Using
    End Sub

    <Fact>
    Public Sub SensorFirmwareIsUpdatedThroughTheRouter()
        Using Stand()
            Dim fir As String = Path.Combine(Dir, "wtq.fir")
            ' The file carries version 1.1 against the 1.0 the sensors report, so the list's
            ' refresh shows whether the update took effect.
            DeviceStub.WriteFir(fir, "WiTraq", 1UI, "WTQ-FW", "1.1", 10UI, 1UI)
            Dim f As FormWtqList = Sensors()
            Get_(Of ListView)(f, "LV_WiTraq").Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(2).Text = "Caldera").Selected = True
            ' Answers are queued in opening order: the firmware file, the FormFirmware
            ' confirmation, then the password.
            Answer(Get_(Of OpenFileDialog)(f, "OFD_Firmware"), fir)
            Answer(Of FormFirmware)(Sub(d) Get_(Of Button)(d, "B_Aceptar").PerformClick())
            Answer(Of FormPassword)(Sub(d)
                                        Get_(Of SpecialTextBox)(d, "TB_Password").Text = "1234"
                                        Get_(Of Button)(d, "B_Aceptar").PerformClick()
                                    End Sub)
            Call_(f, "ActualizarFirmware")
            Assert.Equal({"Firmware actualizado correctamente"}, Msgs)
            Pump(Function() Get_(Of ListView)(f, "LV_WiTraq").Items.Cast(Of ListViewItem)().Any(Function(i) i.SubItems(4).Text = "WTQ-FW 1.1"))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SensorFirmwareUpdateThatThrowsIsNotReportedAsDone()
        ' With no router and an empty ident the update throws, and the form must end in Abort with
        ' the communication message, not the success message.
        Using f As New FormWtqFwUpd(Nothing, New EqpIdent, Nothing)
            Assert.Equal(DialogResult.Abort, f.ShowDialog())
        End Using
        Assert.Equal({"No se pudo actualizar el firmware del sensor debido a un problema de comunicación con WiTraq ROUTER"}, Msgs)
    End Sub

    <Fact>
    Public Sub RouterFirmwareIsUpdatedAndTheRowShowsIt()
        Using Stand()
            Dim fir As String = Path.Combine(Dir, "wtr.fir")
            ' Unlike the sensor update, no password answer is queued for the router Sur, and its
            ' row's column 3 is expected to show the new version.
            DeviceStub.WriteFir(fir, "WiTraq ROUTER", 1UI, "WTR-FW", "1.1", 1UI, 1UI)
            Using f As FormMain = Main()
                [Select](f, Sur)
                Answer(Get_(Of OpenFileDialog)(f, "OFD_Firmware"), fir)
                Answer(Of FormFirmware)(Sub(d) Get_(Of Button)(d, "B_Aceptar").PerformClick())
                Call_(f, "ActualizarFirmware")
                Assert.Equal({"Firmware actualizado correctamente"}, Msgs)
                Assert.Contains("WTR-FW 1.1", Texts(f, 3))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SerialNumberIsSetOnAnUnlockedDevice()
        Using Stand()
            Using f As FormMain = Main()
                [Select](f, Sur)
                Answer(Of FormEqpSet)(Sub(d)
                                          ' Sur is the unlocked device, and the five typed digits
                                          ' end up as 0541-00077 in the serial column.
                                          Get_(Of SpecialTextBox)(d, "NB_SerialNumber").Text = "00077"
                                          Get_(Of Button)(d, "B_Aceptar").PerformClick()
                                      End Sub)
                Call_(f, "ConfigurarNumeroDeSerie")
                Pump(Function() Msgs.Contains("Se ha configurado el número de serie correctamente"))
                Assert.Contains("0541-00077", Texts(f, 2))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub InstallAddsTheFirewallRuleWithoutAWindow()
        ' Both switches return 0 without opening a window, and each is expected to add one enabled
        ' rule named WTR.Config, which makes two in Kept.
        Assert.Equal(0, FormMain.Main({"/Install"}))
        Assert.Equal(0, FormMain.Main({"/AdmInstall"}))
        Assert.Equal(2, FirewallPolicyStandIn.Kept.Where(Function(r) r.Name = "WTR.Config" AndAlso r.Enabled).Count())
        Assert.Empty(Windows.Forms.Application.OpenForms)
    End Sub

    <Fact>
    Public Sub LeavingIsRefusedWhileASearchRuns()
        Using f As FormMain = Main()
            ' The click starts a second search. Close is refused while BW_Buscar is busy, and
            ' after the search ends B_Cerrar closes and disposes the form.
            Call_(f, "MI_Eqp_Buscar_Click", f, EventArgs.Empty)
            f.Close()
            Assert.True(f.Visible)
            Pump(Function() Not Get_(Of BackgroundWorker)(f, "BW_Buscar").IsBusy)
            Get_(Of Button)(f, "B_Cerrar").PerformClick()
            Assert.True(f.IsDisposed)
        End Using
    End Sub
End Class
