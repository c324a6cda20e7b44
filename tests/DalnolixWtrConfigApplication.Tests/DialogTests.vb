Imports Dalnolix.Wtr.Config.Entity

''' <summary>
''' The rules the dialogs check before they accept.
''' </summary>
Public Class DialogTests
    Inherits Ui

    <Fact>
    Public Sub IpBoxHoldsTheAddressInInetOrderAndChecksIt()
        ' The fourth octet is narrowed as a dialog would narrow it. 0x0A01A8C0 has 192 in its low
        ' byte, so it reads back as 192.168.1.10.
        Using b As New IPBox With {.IP3_Minimo = 1, .IP3_Maximo = 253}
            b.IpAddr = &H0A01A8C0UI
            Assert.Equal(("192.168.1.10", True, False), (b.GetIp(), b.ValidIp(), b.ValidSubNetMask()))
            ' 0x00FFFFFF leaves the fourth octet at 0, not empty, which gives a mask that is
            ' expected to fail as a host address.
            b.IpAddr = &HFFFFFFUI
            Assert.Equal(("255.255.255.0", False, True), (b.GetIp(), b.ValidIp(), b.ValidSubNetMask()))
            ' Zero empties every octet, yet GetIp still prints zeros because empty octets count as
            ' 0.
            b.IpAddr = 0UI
            Assert.Equal(("0.0.0.0", False), (b.GetIp(), b.ValidIp()))
        End Using
    End Sub

    <Fact>
    Public Sub LeavingTheAddressFillsMaskAndGatewayOnlyWhereInvalid()
        Using f As New FormWtrCfg(Nothing, New WtrConfig, "")
            f.Show()
            Dim ip As IPBox = Get_(Of IPBox)(f, "IB_IpAddress"), gw As IPBox = Get_(Of IPBox)(f, "IB_DftGwy")
            ip.IpAddr = &H0A01A8C0UI
            Call_(ip, "OnLeave", EventArgs.Empty)
            Assert.Equal(("255.255.255.0", "192.168.1.1"), (Get_(Of IPBox)(f, "IB_SubNetMask").GetIp(), gw.GetIp()))
            gw.IpAddr = &HC801A8C0UI
            Call_(ip, "OnLeave", EventArgs.Empty)
            Assert.Equal("192.168.1.200", gw.GetIp())
        End Using
    End Sub

    ''' <summary>
    ''' Types Text in the box Box of the dialog f and accepts: the dialog's result.
    ''' </summary>
    Private Shared Function Accept(f As Form, Box As String, Text As String) As DialogResult
        ' The form is shown first, because PerformClick does nothing on a button that cannot be
        ' selected.
        f.Show()
        Get_(Of Control)(f, Box).Text = Text
        Get_(Of Button)(f, "B_Aceptar").PerformClick()
        ' A refused entry is expected to leave DialogResult at None.
        Return f.DialogResult
    End Function

    <Fact>
    Public Sub PasswordMustBeANumberFrom1To99999999()
        Using f As New FormPassword
            ' Each refusal shows one message box, so the two bad entries account for the count of
            ' 2 and the accepted entry adds none.
            Assert.Equal(DialogResult.None, Accept(f, "TB_Password", "0"))
            Assert.Equal(DialogResult.None, Accept(f, "TB_Password", ""))
            Assert.Equal(DialogResult.OK, Accept(f, "TB_Password", "99999999"))
            Assert.Equal(99999999UI, f.PswdValue)
        End Using
        Assert.Equal(2, Msgs.Count)
    End Sub

    <Fact>
    Public Sub LicenceNeedsEveryGroup()
        Using f As New FormLicencia
            ' Two of the five groups are refused with a single message. All five are parsed, in
            ' order, into LicValue.
            Assert.Equal(DialogResult.None, Accept(f, "TB_Licencia", "1234-5678"))
            Assert.Equal({"Ingrese el código requerido para la licencia"}, Msgs)
            Assert.Equal(DialogResult.OK, Accept(f, "TB_Licencia", "1234-5678-9012-3456-7890"))
            Assert.Equal(New UShort() {1234, 5678, 9012, 3456, 7890}, f.LicValue)
        End Using
    End Sub

    <Fact>
    Public Sub SensorSerialIsInTheRangeAndNotUsedElsewhere()
        Dim wtq As New WtrConfig.WtqConfig
        ' The typed five digits are expected to join a fixed prefix, so 00042 gives 542000042, the
        ' serial already in use, and 99999 gives 542099999.
        Using f As New FormWtqCfg(wtq, New List(Of UInteger) From {542000042UI}, New List(Of UInteger) From {4UI, 7UI})
            Assert.Equal(DialogResult.None, Accept(f, "TB_NumSerie", "00042"))
            Assert.Equal({"El Número de Serie ingresado ya está siendo utilizado en otro canal"}, Msgs)
            ' Trailing spaces in the name are expected to be trimmed, and the channel is expected
            ' to be the first entry of the third argument's list, 4.
            Get_(Of TextBox)(f, "TB_Nombre").Text = "Silo  "
            Assert.Equal(DialogResult.OK, Accept(f, "TB_NumSerie", "99999"))
        End Using
        Assert.Equal((4UI, 542099999UI, "Silo"), (wtq.Channel, wtq.NumSerie, wtq.Name))
    End Sub

    <Theory>
    <InlineData("NB_SerialNumber", "12a", "Ingrese un Número de Serie válido")>
    <InlineData("NB_SerialNumber", "", "Ingrese un Número de Serie válido")>
    <InlineData("NB_PcbIdent", "7b", "Ingrese un Número de Placa válido")>
    Public Sub SerialAndBoardNumbersAreChecked(Box As String, Text As String, Msg As String)
        ' Each row types one bad value, and the single message must name the box that was checked.
        Using f As New FormEqpSet(New EqpIdent With {.NumSerie = 54100002UI, .SetLock = False})
            Assert.Equal(DialogResult.None, Accept(f, Box, Text))
        End Using
        Assert.Equal({Msg}, Msgs)
    End Sub
End Class
