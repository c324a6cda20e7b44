''' <summary>
''' The tool bar of FormMain and FormWtrCfg.
''' </summary>
Public Class FixedToolBar
    Inherits ToolBar
End Class
