Imports System.Runtime.InteropServices

Friend Class IPService

    ' Constantes para definir los valores de retorno de las funciones de Windows
    Const INADDR_NONE As UInteger = &HFFFFFFFFUI ' inet_addr devuelve -1 en caso de error
    Const INADDR_ANY As UInteger = &H0 ' indica que no se asigna ninguna dirección IP

    ' funciones de Windows para manipular direcciones IP
    Private Declare Ansi Function inet_addr Lib "ws2_32.dll" (ByVal IP As String) As UInteger
    Private Declare Ansi Function inet_ntoa Lib "ws2_32.dll" (ByVal IP As UInteger) As IntPtr
    Private Declare Ansi Function ntohl Lib "ws2_32.dll" (ByVal netlong As UInteger) As UInteger


    Public Shared Function GetNaturalSubnetMask(ByVal Ip As UInteger) As UInteger
        ' comprobemos si la clase ya es inválida desde un principio para devolver un valor nulo
        If Ip = INADDR_NONE Then Return 0
        If Ip = INADDR_ANY Then Return 0

        ' obtengamos el valor de la última octeto de la dirección IP
        Dim LastOctet As UInteger = (Ip And &HFF)

        ' dependiendo del valor de la última octeto, determinamos la clase de la dirección y devolvemos la máscara de subred correspondiente
        If LastOctet = 0 Then Return 0
        If LastOctet = 127 Then Return 0
        If LastOctet >= 224 Then Return 0
        If LastOctet < 128 Then Return &HFF
        If LastOctet < 192 Then Return &HFFFF
        Return &HFFFFFF
        ' return value = 0: Ip address is invalid or is from class D or E
    End Function

    Public Shared Function ValidIP(ByVal Ip As UInteger) As Boolean
        ' comprobemos si la dirección IP es válida para usarla en una subred. 

        ' comprobemos si la clase es inválida
        If Ip = INADDR_NONE Then Return False
        If Ip = INADDR_ANY Then Return False

        ' obtengamos los valores de los octetos de la dirección IP
        Dim LastOctet As UInteger = (Ip And &HFF)
        Dim ThirdOctet As UInteger = (Ip >> 8) And &HFF
        Dim SecondOctet As UInteger = (Ip >> 16) And &HFF
        Dim FirstOctet As UInteger = (Ip >> 24) And &HFF

        ' las siguientes IPs no pueden usarse en una subred:
        '  0.x.x.x --> todas las clases
        '  127.x.x.x --> todas las clases
        '  x.0.0.0 --> todas las clases
        '  x.0.0.255 --> todas las clases
        '  x.255.255.255 --> todas las clases
        '  32-bit 1's --> todas las clases
        '  Clase E, D --> 224.x.x.x or más 

        If LastOctet = 0 Then Return False
        If LastOctet = 127 Then Return False
        If LastOctet >= 224 Then Return False

        ' Para redes clase A
        If LastOctet < 128 Then
            ' The class A host part is the last three dotted octets, so x.0.0.0 and x.255.255.255
            ' fail.
            If (ThirdOctet = 0 And SecondOctet = 0 And FirstOctet = 0) Then Return False
            If (ThirdOctet = 255 And SecondOctet = 255 And FirstOctet = 255) Then Return False
            Return True
        End If

        ' Para redes clase B
        If LastOctet < 192 Then
            If (SecondOctet = 0 And FirstOctet = 0) Then Return False
            If (SecondOctet = 255 And FirstOctet = 255) Then Return False
            Return True
        End If

        ' Para redes clase C
        If (FirstOctet = 0) Then Return False
        ' The class C host part is only the highest byte, which is the last dotted octet.
        If (FirstOctet = 255) Then Return False

        ' La dirección IP es válida, no está en ninguna categoría de IP no válida
        Return True

    End Function

    Public Shared Function ValidSubNetMask(ByVal Value As UInteger) As Boolean

        Dim ArrMask() As UInteger = {INADDR_NONE, &HFEFFFFFFUI, &HFCFFFFFFUI, &HF8FFFFFFUI, &HF0FFFFFFUI, &HE0FFFFFFUI,
                                     &HC0FFFFFFUI, &H80FFFFFFUI, &HFFFFFFUI, &HFEFFFFUI, &HFCFFFFUI, &HF8FFFFUI,
                                     &HF0FFFFUI, &HE0FFFFUI, &HC0FFFFUI, &H80FFFFUI, &HFFFFUI, &HFEFFUI,
                                     &HFCFFUI, &HF8FFUI, &HF0FFUI, &HE0FFUI, &HC0FFUI, &H80FFUI,
                                     &HFFUI, &HFEUI, &HFCUI, &HF8UI, &HF0UI, &HE0UI,
                                     &HC0UI, &H80UI}

        Dim i As Integer

        For i = 0 To ArrMask.Length - 1
            If Value = ArrMask(i) Then
                Return True
            End If
        Next i

        Return False
    End Function

    ' conversion from string to internet address and return value UInt32
    Public Shared Function IPtoInt(IP As String) As UInteger
        Return inet_addr(IP)
    End Function

    'conversion from internet address UInt32 to string
    Public Shared Function IPtoString(IP As UInteger) As String
        ' inet_ntoa returns a Winsock-owned buffer that the next call on the same thread
        ' overwrites, so it is copied into a managed string at once.
        Return Marshal.PtrToStringAnsi(inet_ntoa(IP))
    End Function

    Public Shared Function IPInSubnet(ByVal HostIp As UInteger) As Boolean
        Dim objCol As Object
        Dim objItem As Object
        Dim strComputer As String = "."
        Dim IpAddrNum As UInteger
        Dim SubnetMaskNum As UInteger

        ' This is a late-bound WMI query, and the members of objItem are resolved at run time,
        ' which needs Option Strict Off.
        objCol = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2").ExecQuery(
            "SELECT * FROM Win32_NetworkAdapterConfiguration WHERE IPEnabled = True")
        For Each objItem In objCol
            Dim ipas As Array = objItem.IPAddress ' IP address collection
            Dim sma As Array = objItem.IPSubnet ' Subnet mask collection

            If ipas IsNot Nothing And sma IsNot Nothing Then
                ' IPAddress and IPSubnet are read as parallel arrays, so sma(i) is taken as the
                ' mask of ipas(i).
                For i = 0 To ipas.Length - 1
                    IpAddrNum = inet_addr(ipas(i))
                    SubnetMaskNum = inet_addr(sma(i))
                    ' An IPv6 entry gives INADDR_NONE and is skipped.
                    If IpAddrNum <> INADDR_ANY And IpAddrNum <> INADDR_NONE Then
                        If (IpAddrNum And SubnetMaskNum) = (HostIp And SubnetMaskNum) Then
                            Return True
                        End If
                    End If
                Next i
            End If
        Next

        Return False
    End Function


End Class
