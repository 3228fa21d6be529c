''' <summary>Issue: the start in the host with the ribbon, the printer list and choice, shutdown.</summary>
Public Class RibbonTests

    <Fact>
    Public Sub RibbonListsTheSupportedPrintersWithTheSearchEntryLastInEachProgram()
        For Each program As String In {"excel", "word", "powerpoint"}
            Dim session As HostSession = StartHost(program, 16)
            Try
                Assert.True(session.Visible("PrintPlugInGroup"))
                Dim labels As List(Of String) = session.ItemLabels("ComboPrinters")
                Assert.Equal(New String() {"RollPrinter24", "RollPrinter44", SearchEntry}, labels.OrderBy(Function(l) l = SearchEntry).ThenBy(Function(l) l).ToArray())
                Assert.Equal(SearchEntry, labels.Last())
                Assert.Equal(program <> "excel", session.Visible("btn_bannerWiz"))
            Finally
                session.Close()
            End Try
        Next
    End Sub

End Class
