' Stand-in for the Windows Firewall COM interop (NetFwTypeLib, ProgId HNetCfg.FwPolicy2), which
' does not exist here. The rules are only their names, kept one a line in the text file
' FwPolicy2.RulesFile, so a try or a test can seed them.
Namespace NetFwTypeLib

    Public Interface INetFwRule
        Property Name As String
    End Interface

    Public Interface INetFwRules
        Inherits IEnumerable
        Sub Remove(Name As String)
    End Interface

    Public Interface INetFwPolicy2
        ReadOnly Property Rules As INetFwRules
    End Interface

    <ProgId("HNetCfg.FwPolicy2")>
    Public Class FwPolicy2
        Implements INetFwPolicy2
        Public Shared RulesFile As String = Path.Combine(Path.GetTempPath(), "windows-firewall-rules.txt")

        Public ReadOnly Property Rules As INetFwRules Implements INetFwPolicy2.Rules
            Get
                Return New FwRules
            End Get
        End Property
    End Class

    Public Class FwRule
        Implements INetFwRule
        Public Property Name As String Implements INetFwRule.Name
    End Class

    Public Class FwRules
        Implements INetFwRules

        Function ReadNames() As List(Of String)
            If Not File.Exists(FwPolicy2.RulesFile) Then Return New List(Of String)
            Return New List(Of String)(File.ReadAllLines(FwPolicy2.RulesFile))
        End Function

        ' The names are read into a list first, so a Remove inside a For Each does not upset it.
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return ReadNames().Select(Function(RuleName) New FwRule With {.Name = RuleName}).ToList().GetEnumerator()
        End Function

        Public Sub Remove(Name As String) Implements INetFwRules.Remove
            Dim Names = ReadNames()
            Names.Remove(Name)
            File.WriteAllLines(FwPolicy2.RulesFile, Names)
        End Sub
    End Class

End Namespace
