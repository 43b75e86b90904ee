Imports System.IO

Public Class ConnectionTests
    ''' <summary>
    ''' Starts the program on a freshly captured batch's command file, whose job is the default
    ''' "Invoices", and opens the connection screen; the "Invoices/" paths below depend on that job
    ''' name.
    ''' </summary>
    Private Shared Function StartWithJob() As Form1
        Dim form As Form1 = StartProgram(Capture(NewFolder()))
        form.connectionb.PerformClick()
        Return form
    End Function

    ''' <summary>
    ''' Fills the three fields after clicking addconnection but doesn't press connectb, so callers
    ''' choose when to test and can check connectb's state between edits.
    ''' </summary>
    Private Shared Sub Type(form As Form1, url As String, user As String, password As String)
        form.addconnection.PerformClick()
        form.irurl.Text = url
        form.uname.Text = user
        form.upass.Text = password
    End Sub

    <Fact>
    Public Sub AddConnection()
        OnUiThread(
            Sub()
                Dim form As Form1 = StartWithJob()
                ' Before any connection exists, the location screen can't be opened.
                Assert.False(form.locationb.Enabled)
                Type(form, ServerUrl, "anna", "anna1")
                form.connectb.PerformClick()
                Assert.Equal("Connection OK", form.errorcon.Text)
                Dim node As TreeNode = Assert.Single(form.conlist.Nodes.Cast(Of TreeNode))
                ' The node's Tag is the connection folder, ending in a separator, so appending
                ' "config.ini" gives the saved settings file.
                Dim config As XElement = XElement.Load(node.Tag & "config.ini")
                Assert.Equal(ServerUrl, config.Element("webserviceurl").Value)
                Assert.NotEqual("anna1", config.Element("password").Value)
                ' The stored password differs from the typed one but decrypts back with the form's
                ' own wrapper instance, so reading it needs that same Simple3Des.
                Assert.Equal("anna1", CType(GetField(form, "wrapper"), Simple3Des).DecryptData(config.Element("password").Value))
                ' A successful test also records the connection folder as the first line of the
                ' job's connection.txt.
                Assert.Equal(node.Tag, File.ReadAllLines(GetField(form, "jobsfolder") & "Invoices/connection.txt")(0))
                Assert.True(form.locationb.Enabled And form.custompropertyb.Enabled And form.othersetb.Enabled)
                Assert.Equal(Drawing.Color.PaleGreen, form.connectionb.BackColor)
            End Sub)
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsTheServersErrorAndDropsTheNode()
        OnUiThread(
            Sub()
                Dim form As Form1 = StartWithJob()
                Type(form, ServerUrl, "anna", "wrong")
                form.connectb.PerformClick()
                Assert.Equal("Invalid user name or password.", form.errorcon.Text)
                ' A failed test keeps no node, so conlist lists only connections that worked.
                Assert.Empty(form.conlist.Nodes)
                Assert.False(form.locationb.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub ChooseASavedConnectionAndTestIt()
        OnUiThread(
            Sub()
                Dim first As Form1 = StartWithJob()
                Type(first, ServerUrl, "ben", "ben1")
                first.connectb.PerformClick()
                Dim folder As String = first.conlist.SelectedNode.Tag
                ' Writing location.txt here gives the job a saved location before the second
                ' start.
                File.WriteAllText(GetField(first, "jobsfolder") & "Invoices/location.txt", "Finance/<Customer>/")
                first.Close()
                Dim form As Form1 = StartWithJob()
                ' On restart the job's connection.txt preselects the saved node, and its fields
                ' are filled from config.ini, with the URL locked.
                Assert.Same(form.conlist.Nodes(0), form.conlist.SelectedNode)
                Assert.Equal({ServerUrl, "ben", "ben1"}, {form.irurl.Text, form.uname.Text, form.upass.Text})
                Assert.False(form.irurl.Enabled)
                form.connectb.PerformClick()
                Assert.Equal("Connection OK", form.errorcon.Text)
                ' Testing an already saved connection again doesn't add a second node.
                Assert.Equal(1, form.conlist.Nodes.Count)
                Assert.Equal(folder, File.ReadAllLines(GetField(form, "jobsfolder") & "Invoices/connection.txt")(0))
                ' The saved location stays with the connection it was made under.
                Assert.Equal("Finance/<Customer>/", GetField(form, "currentpath"))
                Assert.Equal(Drawing.Color.PaleGreen, form.locationb.BackColor)
            End Sub)
    End Sub

    <Fact>
    Public Sub RemoveTheCurrentConnection()
        OnUiThread(
            Sub()
                Dim form As Form1 = StartWithJob()
                Type(form, ServerUrl, "anna", "anna1")
                form.connectb.PerformClick()
                Dim folder As String = form.conlist.SelectedNode.Tag
                ' Removing deletes the connection folder from disk, resets currentconnection to
                ' "NO" and locks the location screen again.
                form.removecon.PerformClick()
                Assert.Empty(form.conlist.Nodes)
                Assert.False(Directory.Exists(folder))
                Assert.Equal("NO", GetField(form, "currentconnection"))
                Assert.Equal(Drawing.Color.MistyRose, form.connectionb.BackColor)
                Assert.False(form.locationb.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub TestConnectionIsOfferedOnlyWithAllThreeFields()
        OnUiThread(
            Sub()
                Dim form As Form1 = StartWithJob()
                Type(form, ServerUrl, "anna", "")
                ' With the password empty the test button stays disabled; filling it in enables
                ' the button at once, without any other step.
                Assert.False(form.connectb.Enabled)
                form.upass.Text = "anna1"
                Assert.True(form.connectb.Enabled)
            End Sub)
    End Sub
End Class
