''' <summary>
''' An IPv4 address in four NumericBox octets, IP0 the first. IpAddr holds it in inet_addr order,
''' the first octet in the low byte; an empty or out of range octet counts as 0.
''' </summary>
Friend Class IPBox
    Inherits UserControl

    ''' <summary>
    ''' Index 0 is the first octet, which IpAddr puts in the low byte and GetIp prints first.
    ''' </summary>
    Private ReadOnly m_Ip() As NumericBox = {New NumericBox, New NumericBox, New NumericBox, New NumericBox}

    Public Sub New()
        For i As Integer = 0 To 3
            ' Boxes sit 35 pixels apart and are 30 wide, so the dot labels added below fill the
            ' 5-pixel gaps at 30, 65 and 100.
            m_Ip(i).SetBounds(i * 35, 0, 30, 20)
            m_Ip(i).TextAlign = HorizontalAlignment.Center
            ' An octet may be left empty, and IpAddr reads an empty octet as 0.
            m_Ip(i).NullEnable = True
            m_Ip(i).Maximum = 255
            Controls.Add(m_Ip(i))
            If i < 3 Then Controls.Add(New Label With {.Text = ".", .Left = i * 35 + 30, .Width = 5})
        Next
    End Sub

    ''' <summary>
    ''' Each IPn_Minimo and IPn_Maximo pair forwards to the range of octet n, so a form can narrow
    ''' one octet, for example the fourth to 1..253.
    ''' </summary>
    Public Property IP0_Minimo As Integer
        Get
            Return m_Ip(0).Minimum
        End Get
        Set(Value As Integer)
            m_Ip(0).Minimum = Value
        End Set
    End Property

    Public Property IP0_Maximo As Integer
        Get
            Return m_Ip(0).Maximum
        End Get
        Set(Value As Integer)
            m_Ip(0).Maximum = Value
        End Set
    End Property

    Public Property IP1_Minimo As Integer
        Get
            Return m_Ip(1).Minimum
        End Get
        Set(Value As Integer)
            m_Ip(1).Minimum = Value
        End Set
    End Property

    Public Property IP1_Maximo As Integer
        Get
            Return m_Ip(1).Maximum
        End Get
        Set(Value As Integer)
            m_Ip(1).Maximum = Value
        End Set
    End Property

    Public Property IP2_Minimo As Integer
        Get
            Return m_Ip(2).Minimum
        End Get
        Set(Value As Integer)
            m_Ip(2).Minimum = Value
        End Set
    End Property

    Public Property IP2_Maximo As Integer
        Get
            Return m_Ip(2).Maximum
        End Get
        Set(Value As Integer)
            m_Ip(2).Maximum = Value
        End Set
    End Property

    Public Property IP3_Minimo As Integer
        Get
            Return m_Ip(3).Minimum
        End Get
        Set(Value As Integer)
            m_Ip(3).Minimum = Value
        End Set
    End Property

    Public Property IP3_Maximo As Integer
        Get
            Return m_Ip(3).Maximum
        End Get
        Set(Value As Integer)
            m_Ip(3).Maximum = Value
        End Set
    End Property

    Public Property IpAddr As UInteger
        Get
            Dim Ip As UInteger = 0
            ' Packs from the fourth octet down, and each shift makes room for the next lower
            ' octet: octets 192, 168, 1, 10 give 0x0A, 0x0A01, 0x0A01A8, then 0x0A01A8C0.
            For i As Integer = 3 To 0 Step -1
                Ip = (Ip << 8) Or If(m_Ip(i).IsNull, 0UI, CUInt(m_Ip(i).Value))
            Next
            Return Ip
        End Get
        Set(Value As UInteger)
            ' Address 0 leaves every octet empty.
            For i As Integer = 0 To 3
                ' Octet i takes byte i of Value, so 0x0A01A8C0 fills 192, 168, 1, 10. A nonzero
                ' address keeps a 0 octet as 0 rather than empty.
                m_Ip(i).Value = If(Value = 0, m_Ip(i).NullValue, (Value >> (8 * i)) And &HFFUI)
            Next
        End Set
    End Property

    Public Function ValidIp() As Boolean
        ' Both checks judge the packed value, so empty octets are judged as 0.
        Return IPService.ValidIP(IpAddr)
    End Function

    Public Function ValidSubNetMask() As Boolean
        Return IPService.ValidSubNetMask(IpAddr)
    End Function

    ''' <summary>
    ''' The dotted text, for example "192.168.1.10".
    ''' </summary>
    Public Function GetIp() As String
        Dim Ip As UInteger = IpAddr
        ' The fourth byte needs no mask, because shifting a UInteger right by 24 leaves only 8
        ' bits.
        Return String.Join(".", (Ip And &HFF), (Ip >> 8) And &HFF, (Ip >> 16) And &HFF, Ip >> 24)
    End Function

    ''' <summary>
    ''' The focus leaving one of the octets for a control outside the box raises LostFocus.
    ''' </summary>
    Protected Overrides Sub OnLeave(e As EventArgs)
        ' The base call raises Leave first, and then LostFocus is raised for handlers listening to
        ' that event.
        MyBase.OnLeave(e)
        OnLostFocus(e)
    End Sub

End Class
