''' <summary>
''' The program's rule in the Windows Firewall, through its COM objects.
''' </summary>
Friend Class FirewallService

    ''' <summary>
    ''' Adds a rule that allows the program at Path; False when the firewall can't be reached or
    ''' refuses it.
    ''' </summary>
    Public Shared Function AddApp(ByVal Name As String, ByVal Description As String, ByVal Path As String) As Boolean
        Try
            Dim Policy As Object = CreateObject("HNetCfg.FwPolicy2")
            Dim Rule As Object = CreateObject("HNetCfg.FWRule")
            Rule.Name = Name
            Rule.Description = Description
            Rule.ApplicationName = Path
            Rule.Action = 1 ' NET_FW_ACTION_ALLOW
            Rule.Enabled = True
            Policy.Rules.Add(Rule)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
