' Shows message boxes with one shared title: set Titulo once, then each Show call uses it, with an
' OK-only button style unless another is given.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.ApplicationServices

Public Class MsgService
    Private Shared m_Titulo As String

    Public Shared Property Titulo As String
        Get
            Return m_Titulo
        End Get
        Set(value As String)
            m_Titulo = value
        End Set
    End Property

    Public Shared Function Show(Texto As String, Optional Estilo As MsgBoxStyle = MsgBoxStyle.OkOnly) As MsgBoxResult
        Return MsgBox(Texto, Estilo, m_Titulo)
    End Function
End Class
