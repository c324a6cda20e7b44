''' <summary>
''' Formats unsigned numbers as display strings: a split serial number and a version label.
''' </summary>
Public Class TextoService
    Public Shared Function NumDeSerieToString(ByVal Value As UInteger) As String
        Dim Prefijo As UInteger
        Dim Numero As UInteger

        ' Examples: 123456789 gives 1234-56789, and 100 gives 0000-00100.
        Prefijo = Value \ 100000
        Numero = Value Mod 100000
        Return Prefijo.ToString("D4") & "-" & Numero.ToString("D5")
    End Function

    Public Shared Function HardwareToString(ByVal Version As UInteger, ByVal Revision As UInteger) As String
        ' (3, 0) gives V3, and (3, 2) gives V3R2.
        If Revision = 0 Then
            Return "V" & Version.ToString
        Else
            Return "V" & Version.ToString & "R" & Revision.ToString
        End If
    End Function
End Class
