''' <summary>
''' Checks start-up before any job is chosen: the form lists saved connections with the server URL
''' as text and the folder as Tag, and its non-public validticket logs in with the current
''' connection's stored credentials, setting irauth to a 32-digit hex ticket and currentusername, or
''' irauth to "NO" when the password is wrong.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartListsTheSavedConnections()
        OnUiThread(
            Sub()
                Dim first As Form1 = StartProgram()
                Dim folder As String = SaveConnection(first, "anna", "anna1")
                first.Close()
                Dim form As Form1 = StartProgram()
                Assert.Equal(1, form.conlist.Nodes.Count)
                Assert.Equal(ServerUrl, form.conlist.Nodes(0).Text)
                Assert.Equal(folder, form.conlist.Nodes(0).Tag)
                Assert.True(form.psettings.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub ValidticketLogsInWithTheSavedConnection()
        OnUiThread(
            Sub()
                Dim form As Form1 = StartProgram()
                SetField(form, "currentconnection", SaveConnection(form, "anna", "anna1"))
                CallMethod(form, "validticket")
                Assert.Matches("^[0-9a-f]{32}$", GetField(form, "irauth"))
                Assert.Equal("anna", GetField(form, "currentusername"))

                SetField(form, "currentconnection", SaveConnection(form, "anna", "wrong"))
                CallMethod(form, "validticket")
                Assert.Equal("NO", GetField(form, "irauth"))
            End Sub)
    End Sub
End Class
