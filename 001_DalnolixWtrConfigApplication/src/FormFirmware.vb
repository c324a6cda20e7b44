' Displays a firmware entity's name, version and description: the constructor stores the entity,
' and the load handler copies those fields into text boxes.
Imports Dalnolix.Wtr.Config

Public Class FormFirmware
	Private m_Fw As Entity.FirmEty
	Public Sub New(Value As Entity.FirmEty)
		MyBase.New()
		Me.InitializeComponent()
		Me.m_Fw = Value
	End Sub
	Private Sub FormFirmware_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Me.TB_Nombre.Text = Me.m_Fw.FwName
		Me.TB_Version.Text = Me.m_Fw.FwVersion
		Me.TB_Descripcion.Text = Me.m_Fw.FwDescripcion
	End Sub
End Class
