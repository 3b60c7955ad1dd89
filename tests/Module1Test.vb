''' <summary>
''' Runs Example1.Module1.Main with console output captured and empty input, then checks for the
''' simulated identity, serial MY00000075, the empty error queue and closing message; Revision and
''' Description are matched by label only.
''' </summary>
Public Class Module1Test
    <Fact>
    Public Sub MainRunsSimulatedSession()
        Dim output As New IO.StringWriter
        Console.SetOut(output)
        Console.SetIn(New IO.StringReader(""))
        Example1.Module1.Main()
        For Each line In {"Identifier       : AgilentU2701A", "Revision         : ", "Description      : ",
                          "InstrumentModel  : U2701A", "Serial#          : MY00000075",
                          "ErrorQuery       : 0, No error", "Closing initialized driver..."}
            Assert.Contains(line, output.ToString())
        Next
    End Sub
End Class
