' Dialog that asks for an IP address; callers read IP after it closes, where an empty string means
' it was cancelled or the entry was invalid.
Imports System.Windows.Forms

Public Class FormIP

    Public IP As String
    Private Sub B_Cancelar_Click(sender As Object, e As EventArgs) Handles B_Cancelar.Click
        Close()
    End Sub

    Private Sub FormIP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IP = ""
    End Sub

    Private Sub B_Aceptar_Click(sender As Object, e As EventArgs) Handles B_Aceptar.Click
        ' Invalid input still closes the dialog, leaving IP empty.
        If IB_IpAddress.ValidIp() Then
            IP = IB_IpAddress.GetIp()
        End If
        Close()
    End Sub

End Class
