' Stand-in for the Windows Firewall's COM objects (HNetCfg.FwPolicy2, HNetCfg.FWRule), built into the
' program where it is not built on Windows: it keeps the rules it is given and prints a line for each.
Imports System.Runtime.InteropServices

<ProgId("HNetCfg.FWRule")>
Public Class FirewallRuleStandIn
    Public Property Name As String
    Public Property Description As String
    Public Property ApplicationName As String
    Public Property Action As Integer
    Public Property Enabled As Boolean
End Class

<ProgId("HNetCfg.FwPolicy2")>
Public Class FirewallPolicyStandIn

    Public Shared ReadOnly Kept As New List(Of FirewallRuleStandIn)

    Public ReadOnly Property Rules As FirewallPolicyStandIn
        Get
            Return Me
        End Get
    End Property

    Public Sub Add(ByVal Rule As FirewallRuleStandIn)
        SyncLock Kept
            Kept.Add(Rule)
        End SyncLock
        Console.WriteLine("Firewall rule added: " & Rule.Name & " (" & Rule.Description & "), " & If(Rule.Enabled, "allows ", "blocks ") & Rule.ApplicationName)
    End Sub

End Class
