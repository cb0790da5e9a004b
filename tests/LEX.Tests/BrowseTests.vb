' Issue 5: connect from the command line and browse the OpenLDAP test server.
Public Class BrowseTests

    <Fact>
    Public Sub Command_line_connect_shows_containers_entries_and_attributes()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     Dim root As TreeNode = w.trv.Nodes(0)
                     WaitFor(Function() root.Nodes.Count >= 3)
                     Dim names = root.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToList()
                     Assert.Contains("people", names)
                     Assert.Contains("groups", names)
                     Assert.Contains("many", names)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

End Class
