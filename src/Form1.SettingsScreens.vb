' Form1's screens for connecting to an infoRouter web service, choosing a library location and
' mapping custom property fields. testconnection authenticates, stores a per-connection config.ini
' and records the connection in the current job folder. Two BackgroundWorkers fetch data off the
' UI thread: getlibraries fills librarytree and loadcpp fills propertysettree, and their
' RunWorkerCompleted handlers copy those trees into the visible controls. Shared form fields carry
' state between methods. irauth holds the ticket or "NO", currentpath the location or "NO", and
' currentcp the custom property file path or "NO". Location edits go through makesamplepath and
' samplepath_TextChanged, which save location.txt in the job folder.
Imports System.Xml
Imports System.IO
Imports JalreZo.inforouter
Imports System.ComponentModel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets irauth to "NO" first, so a failed attempt never leaves an older ticket in place.
    ''' connectb stays disabled until the end of the method so the button cannot start a second
    ''' attempt.
    ''' </summary>
    Private Sub testconnection()
        irauth = "NO"
        connectionb.ToolTipText = "NO"
        errorcon.Text = ""
        connectb.Enabled = False
        Dim node As TreeNode
        Dim connectionFile As String = connectionsfolder
        'Create node from connection url in textbox if it is enabled otherwise get the node from the list of connections box
        If irurl.Enabled = True Then node = conlist.Nodes.Add(irurl.Text) Else node = conlist.SelectedNode
        Me.Cursor = Cursors.WaitCursor
        Dim ws As srv = New srv
        Try
            srvurl = irurl.Text
            If srvurl.EndsWith("/") = True Then srvurl = srvurl & "srv.asmx" Else srvurl = srvurl & "/srv.asmx"
            ws.Url = srvurl
            Dim rElement As XmlElement = ws.AuthenticateUser(uname.Text, upass.Text)
            ' The reply attribute "success" must be exactly "true"; any other value takes the
            ' failure branch and shows the reply's "error" attribute.
            If rElement.GetAttribute("success") = "true" Then
                irauth = rElement.GetAttribute("ticket")
                'If connection is using a newly entered webserivce url then create a new config file and connection files folders. Do this check by looking at whether the ir url textbox is enabled or not
                If irurl.Enabled = True Then
                    Dim connectionfolder As String = irurl.Text
                    connectionfolder = connectionfolder.Replace(":", "-")
                    connectionfolder = connectionfolder.Replace("//", "(")
                    connectionfolder = connectionfolder.Replace("/", ")")
                    My.Computer.FileSystem.CreateDirectory(connectionsfolder & connectionfolder)
                    connectionFile = connectionFile & connectionfolder & "\config.ini"
                    node.Tag = connectionsfolder & connectionfolder & "\"
                    ' Disabling irurl marks this URL as saved, so later calls take the Else branch
                    ' and reuse node.Tag instead of creating a folder again.
                    irurl.Enabled = False
                Else
                    connectionFile = node.Tag + "config.ini"
                End If

                'Create connection file
                Dim sw As StreamWriter
                ' The file is always overwritten with an empty template, so the three elements
                ' exist before XElement fills them in below. Without this, Element(...) would not
                ' find them in a new file.
                sw = New StreamWriter(connectionFile, False)
                With sw
                    .WriteLine("<?xml version=""1.0"" encoding=""utf-8""?>")
                    .WriteLine("<settings>")
                    .WriteLine(" <webserviceurl></webserviceurl>")
                    .WriteLine(" <username></username>")
                    .WriteLine(" <password></password>")
                    .WriteLine("</settings>")
                    .Close()
                End With
                'Save connection settings to connection file
                Dim xe As XElement
                xe = XElement.Load(connectionFile)
                xe.Element("webserviceurl").Value = irurl.Text
                xe.Element("username").Value = uname.Text
                ' The password is written as the output of wrapper.EncryptData, not as typed.
                xe.Element("password").Value = wrapper.EncryptData(upass.Text)
                xe.Save(connectionFile)
                connectionb.ToolTipText = irurl.Text
                'Enable / Disable settings based on connection success / failure
                errorcon.Text = "Connection OK"

                'Save last connection to file, this will be loaded when app restarts
                Dim selectedjob As String = currentjobname
                ' While the job list is visible, its text names the job. Otherwise the currently
                ' loaded job is used.
                If joblist.Visible = True Then selectedjob = joblist.Text
                Dim job As String = jobsfolder & selectedjob & "\"
                My.Computer.FileSystem.CreateDirectory(job)
                Dim connectionwriter As New StreamWriter(job & "connection.txt", False)
                ' connection.txt stores the connection folder path (node.Tag), which identifies
                ' this connection for the job.
                connectionwriter.WriteLine(node.Tag)
                ' The saved location in cpconnection.Tag is kept only when cpconnection.Text names
                ' this same connection. Otherwise currentpath is reset to "NO" and the location
                ' button turns MistyRose to show that no location is set.
                If node.Tag = cpconnection.Text Then
                    currentpath = cpconnection.Tag
                    locationb.ToolTipText = cpconnection.Tag
                    locationb.BackColor = Color.PaleGreen
                Else
                    currentpath = "NO"
                    locationb.ToolTipText = "Location..."
                    locationb.BackColor = Color.MistyRose
                End If
                ' currentconnection is updated only after the comparison above, which uses
                ' node.Tag rather than the old value.
                currentconnection = node.Tag
                connectionwriter.Close()
                locationb.Enabled = True
                custompropertyb.Enabled = True
                othersetb.Enabled = True
                runbatchb.Enabled = True
                conlist.SelectedNode = node
                ' Runs after all state is set, so checkoption sees the new connection, currentpath
                ' and enabled buttons.
                checkoption()
            Else
                If irurl.Enabled = True Then conlist.Nodes.Remove(node)
                Me.Cursor = Cursors.Default
                errorcon.Text = rElement.GetAttribute("error")
            End If
        Catch ex As Exception
            ' Any exception, including one from the file writes after a successful login, takes
            ' this branch. It removes a newly added node only while irurl is still enabled, that
            ' is, before the connection folder was set up.
            If irurl.Enabled = True Then conlist.Nodes.Remove(node)
            Me.Cursor = Cursors.Default
            errorcon.Text = "Could not connect to the infoRouter web service,  please check the connection settings"
        Finally
            ws = Nothing
        End Try
        Me.Cursor = Cursors.Default
        connectb.Enabled = True

    End Sub
    ''' <summary>
    ''' Runs on each assignment to errorcon.Text. The clear at the start of testconnection therefore
    ''' hides the label until a result arrives.
    ''' </summary>
    Private Sub errorcon_TextChanged(sender As Object, e As System.EventArgs) Handles errorcon.TextChanged
        Try
            ' The green state depends on the exact text "Connection OK" that testconnection writes.
            If errorcon.Text = "" Then
                errorcon.Visible = False
            ElseIf errorcon.Text = "Connection OK" Then
                errorcon.ForeColor = Color.Green
                errorcon.Visible = True
            Else
                errorcon.ForeColor = Color.Red
                errorcon.Visible = True
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub getlibraries_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles getlibraries.DoWork
        loadlibrary()
    End Sub
    ''' <summary>
    ''' Runs on the getlibraries worker and fills the off-screen librarytree. RunWorkerCompleted
    ''' copies it into libraryfolders on the UI thread.
    ''' </summary>
    Private Sub loadlibrary()
        ' A new TreeView is created on each run, so libraries from an earlier load never carry
        ' over into RunWorkerCompleted.
        librarytree = New TreeView
        irauth = "NO"
        ' validticket is expected to put a ticket into irauth; if irauth is still "NO" afterwards,
        ' loading stops and librarytree stays empty.
        validticket()
        If irauth = "NO" Then
            MsgBox("Unable to Connect to infoRouter. Please try again or contact support")
            Exit Sub
        End If
        librarytree.Nodes.Clear()
        Dim ws As srv
        Try
            ws = New srv
            ws.Url = srvurl
            Dim rElement As XmlElement = ws.GetDomains(irauth)
            If rElement.GetAttribute("success") = "true" Then
                For Each domNode As XmlElement In rElement.GetElementsByTagName("domain")
                    Dim domname As String = domNode.GetAttribute("DomainName")
                    Dim ishidden As String = domNode.GetAttribute("IsHidden")
                    ishidden = ishidden.ToLower
                    ' Domains whose IsHidden attribute is "true" in any letter case are skipped.
                    If ishidden <> "true" Then
                        Dim addnode As Boolean = False
                        'If user is not sysadmin check access on  the domain
                        If currentusername = "sysadmin" Then
                            addnode = True
                        Else
                            Dim accessElement As XmlElement = ws.GetAccessList(irauth, domname)
                            If accessElement.GetAttribute("success") = "true" Then
                                ' A domain is added when the current user appears by name in its
                                ' access list, compared without regard to case.
                                For Each acUser As XmlElement In accessElement.GetElementsByTagName("User")
                                    Dim accessuser As String = acUser.GetAttribute("UserName")
                                    accessuser = accessuser.ToLower
                                    Dim currentuser As String = currentusername.ToLower
                                    If accessuser = currentuser Then
                                        addnode = True
                                        Exit For
                                    End If
                                Next
                            Else
                                Dim accesserror As String = accessElement.GetAttribute("error")
                                ' When the access list cannot be read because of "Insufficient
                                ' rights", the domain is still listed unless the error names Read,
                                ' No Access or List rights. Any other error leaves it out.
                                If accesserror.Contains("Insufficient rights") Then
                                    If accesserror.Contains("(Read)") Or accesserror.Contains("(No Access)") Or accesserror.Contains("(List)") Then
                                    Else
                                        addnode = True
                                    End If
                                End If
                            End If
                        End If
                        If addnode = True Then
                            Dim mnode As TreeNode = librarytree.Nodes.Add(domname)
                            ' Tag holds the domain name, which libfolders uses as the root of
                            ' folder paths.
                            mnode.Tag = domname
                        End If
                    End If
                Next
            Else

            End If
            rElement = Nothing
        Catch ex As Exception
        Finally
            ws = Nothing
        End Try
    End Sub
    Private Sub getlibraries_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles getlibraries.RunWorkerCompleted
        pinit.SendToBack()
        libraryfolders.Nodes.Clear()
        With locationpanel
            .BringToFront()
            .Dock = DockStyle.Fill
            .Visible = True

        End With
        ppanel3.Visible = False
        availablefields.Items.Clear()
        pathfields.Items.Clear()

        ' An empty librarytree, for example after a failed ticket, shows a "No Libraries Found"
        ' node tagged "NO", which libraryfolders_AfterSelect ignores.
        If librarytree.Nodes.Count > 0 Then
            For Each librarynode As TreeNode In librarytree.Nodes
                Dim mnode As TreeNode = libraryfolders.Nodes.Add(librarynode.Text)
                mnode.Tag = librarynode.Text
            Next
            Dim jobfolder As String = jobsfolder & currentjobname & "\"
            Dim atend As Boolean = False
            ' The path fields are loaded first so that fields already used in the path are not
            ' offered again in availablefields.
            loadcurrentpath()
            Dim fieldsreader As New System.IO.StreamReader(jobfolder & "fields.txt")
            Do Until atend = True
                Dim fieldname As String = fieldsreader.ReadLine
                ' In VB, comparing a string with Nothing treats Nothing as "", so blank lines and
                ' a Nothing from an empty file are both skipped.
                If fieldname <> Nothing Then
                    If pathfields.Items.Contains(fieldname) = False Then
                        If availablefields.Items.Contains(fieldname) = False Then availablefields.Items.Add(fieldname)
                    End If
                End If
                ' EndOfStream is checked after each read, so the last line is processed before the
                ' loop stops.
                atend = fieldsreader.EndOfStream

            Loop
            fieldsreader.Close()
            ppanel3.Visible = True
        Else
            Dim mnode As TreeNode = libraryfolders.Nodes.Add("No Libraries Found")
            mnode.Tag = "NO"
            ppanel3.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Collects each &lt;name&gt; token of currentpath into pathfields in order, without
    ''' duplicates. For example "Lib/&lt;Batch&gt;/&lt;Date&gt;/" gives Batch, then Date. A "&lt;"
    ''' restarts the token, and an unclosed token at the end is dropped.
    ''' </summary>
    Private Sub loadcurrentpath()

        pathfields.Items.Clear()
        Dim fieldtag As String = ""
        Dim intag As Boolean = False
        ' Scans character by character: "<" starts a new token and clears fieldtag, and ">" ends
        ' it and adds it. Characters outside a token are ignored.
        For Each char1 As Char In currentpath
            If char1 = "<" Then
                intag = True
                fieldtag = ""
            ElseIf char1 = ">" Then
                intag = False
            End If
            If intag = True Then
                If char1 <> "<" Then
                    fieldtag = fieldtag & char1
                End If
            Else
                If char1 = ">" Then
                    If pathfields.Items.Contains(fieldtag) = False Then
                        pathfields.Items.Add(fieldtag)
                    End If
                End If
            End If

        Next
        ' Setting samplepath.Text raises samplepath_TextChanged, which saves currentpath back to
        ' location.txt.
        samplepath.Text = currentpath
    End Sub
    Private Sub libraryfolders_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles libraryfolders.AfterSelect
        Try
            Me.Cursor = Cursors.WaitCursor
            selectnode = libraryfolders.SelectedNode
            ' The placeholder node from an empty library list has Tag "NO" and loads nothing.
            If selectnode.Tag = "NO" Then
            Else
                foldertree = New TreeView
                ' Child nodes are cleared and fetched again on every selection, so each pick lists
                ' only one level of the server's current folders.
                selectnode.Nodes.Clear()
                libfolders(selectnode)
                ' Rebuilds the sample path from the newly selected node's Tag and the current path
                ' fields.
                makesamplepath()
                selectnode.Expand()
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception

        End Try

    End Sub
    Private Sub samplepath_TextChanged(sender As Object, e As System.EventArgs) Handles samplepath.TextChanged
        Try
            Dim locationfile As String = jobsfolder & currentjobname & "\location.txt"
            ' An empty path resets currentpath to "NO" and deletes location.txt. A failed delete,
            ' for example when the file does not exist, is ignored.
            If samplepath.Text = "" Then
                currentpath = "NO"
                Try
                    My.Computer.FileSystem.DeleteFile(locationfile)
                Catch ex As Exception

                End Try

            Else
                currentpath = samplepath.Text
                Dim sw As New StreamWriter(locationfile, False)
                sw.WriteLine(samplepath.Text)
                sw.Close()
            End If
            ' checkoption runs after every change to the path, including each intermediate
            ' assignment made in makesamplepath.
            checkoption()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds the node tag followed by one "&lt;field&gt;/" per entry of pathfields in list order.
    ''' For example "Lib/Sub" with A and B gives "Lib/Sub/&lt;A&gt;/&lt;B&gt;/". With no node
    ''' selected, the folder part before the first "&lt;" is kept.
    ''' </summary>
    Private Sub makesamplepath()
        Dim sn As TreeNode = libraryfolders.SelectedNode
        ' newpath starts with "/", so the field part is joined to the folder part with a slash. A
        ' Tag with a trailing slash produces a doubled "/" that is collapsed below.
        Dim newpath As String = "/"
        For Each pathfield As String In pathfields.Items
            newpath = newpath & "<" & pathfield & ">/"
        Next
        If sn Is Nothing Then
            ' With no node selected, the text before the first "<" is kept. For example
            ' "Lib/Sub/<A>/" with fields A, B gives "Lib/Sub/" & "/<A>/<B>/" =
            ' "Lib/Sub//<A>/<B>/".
            samplepath.Text = samplepath.Text.Split("<")(0) & newpath
        Else
            samplepath.Text = sn.Tag + newpath
        End If
        ' Each pass halves every run of slashes, rounding up, so five passes reduce a run of up to
        ' 32 slashes to one. "Lib/Sub//<A>/" needs one pass. Each assignment also raises
        ' samplepath_TextChanged.
        samplepath.Text = samplepath.Text.Replace("//", "/")
        samplepath.Text = samplepath.Text.Replace("//", "/")
        samplepath.Text = samplepath.Text.Replace("//", "/")
        samplepath.Text = samplepath.Text.Replace("//", "/")
        samplepath.Text = samplepath.Text.Replace("//", "/")
        Dim jobfolder As String = jobsfolder & currentjobname & "\"
        Dim sw As New StreamWriter(jobfolder & "location.txt", False)
        sw.WriteLine(samplepath.Text)
        sw.Close()
        currentpath = samplepath.Text
        ' The first path segment is the library, for example "Lib" from "Lib/Sub/<A>/".
        cpdomain.Text = samplepath.Text.Split("/")(0)
        ' The job's customproperty.txt is used only while the library matches cpdomain.Tag.
        ' Otherwise currentcp is "NO", so returnfromtextfile returns "NO" and no saved mappings
        ' apply.
        If Not (cpdomain.Text = cpdomain.Tag) Then
            currentcp = "NO"
        Else
            currentcp = jobfolder & "customproperty.txt"
        End If
        locationb.ToolTipText = currentpath
        checkoption()
    End Sub
    Private Sub libfolders(ByVal sn As TreeNode)
        ' Like loadlibrary, this resets irauth and relies on validticket to supply a ticket before
        ' any server call.
        irauth = "NO"
        validticket()
        If irauth = "NO" Then
            MsgBox("Unable to Connect to infoRouter. Please try again or contact support")
            Exit Sub
        End If
        Dim ws As srv
        Try
            ws = New srv
            ws.Url = srvurl
            ' sn.Tag is the full folder path. For a library it is the domain name, and for deeper
            ' folders it is built as shown below.
            Dim rElement As XmlElement = ws.GetFolders(irauth, sn.Tag, True, False, True, False)
            If rElement.GetAttribute("success") = "true" Then
                For Each fNode As XmlElement In rElement.GetElementsByTagName("folder")
                    Dim foldername As String = fNode.GetAttribute("Name")

                    Dim newNode As TreeNode = sn.Nodes.Add(foldername)
                    ' A child's path is its parent's path plus "/" plus its name, for example
                    ' "Lib" and "Sub" give "Lib/Sub", which the next selection passes to
                    ' GetFolders.
                    newNode.Tag = sn.Tag + "/" + foldername
                Next
            Else

            End If
            rElement = Nothing
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox("Unable to retrieve folders")
        Finally
            ws = Nothing
        End Try
    End Sub
    Private Sub availablefields_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles availablefields.SelectedIndexChanged

        Try
            ' The add button is enabled only while a field is selected, which autoadd_Click relies
            ' on for a valid index.
            If availablefields.Text = "" Then
                autoadd.Enabled = False
            Else
                autoadd.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub pathfields_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles pathfields.SelectedIndexChanged

        Try
            ' The same rule applies to autodel, which uses pathfields.SelectedIndex.
            If pathfields.Text = "" Then
                autodel.Enabled = False
            Else
                autodel.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub autoadd_Click(sender As System.Object, e As System.EventArgs) Handles autoadd.Click
        ' autoadd is enabled only while availablefields has a selection, so itemindex is expected
        ' to be valid.
        Dim itemindex As Integer = availablefields.SelectedIndex

        pathfields.Items.Add(availablefields.Items.Item(itemindex))
        ' The item moves from one list to the other, so a field is never in both, matching how
        ' RunWorkerCompleted filters availablefields.
        availablefields.Items.RemoveAt(itemindex)
        makesamplepath()
    End Sub
    Private Sub autodel_Click(sender As System.Object, e As System.EventArgs) Handles autodel.Click
        Dim itemindex As Integer = pathfields.SelectedIndex
        ' A removed path field goes to the end of availablefields, not back to its earlier
        ' position.
        availablefields.Items.Add(pathfields.Items.Item(itemindex))
        pathfields.Items.RemoveAt(itemindex)
        makesamplepath()
    End Sub

    Private Sub loadcpp_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles loadcpp.DoWork
        loadpropertysets()
    End Sub
    Private Sub loadpropertysets()
        ' Unlike loadlibrary, irauth is not reset first, so an existing ticket stays in place if
        ' validticket does not replace it.
        validticket()
        propertysettree = New TreeView
        Dim ws As srv
        Try
            ws = New srv
            ws.Url = srvurl
            Dim rElement As XmlElement = ws.GetPropertySetDefinitions1(irauth, libraryname, True, False, False)
            If rElement.GetAttribute("success") = "true" Then
                ' Set definitions are read from the children of the reply's first child element.
                Dim rtElement As XmlElement = rElement.ChildNodes(0)
                For Each fNode As XmlElement In rtElement.ChildNodes
                    Dim setcaption As String = fNode.GetAttribute("Caption")
                    Dim setname As String = fNode.GetAttribute("Name")
                    Dim systemuseonly As String = fNode.GetAttribute("SystemUseOnly")
                    ' Only sets whose SystemUseOnly is exactly "FALSE" (case-sensitive) are shown.
                    ' Each node shows the Caption and keeps the Name in Tag for
                    ' GetPropertySetDefinition.
                    If systemuseonly = "FALSE" Then
                        Dim newNode As TreeNode = propertysettree.Nodes.Add(setcaption)
                        newNode.Tag = setname
                    End If

                Next
                rtElement = Nothing
            Else

            End If
            rElement = Nothing
        Catch ex As Exception
        Finally
            ws = Nothing
        End Try
    End Sub
    Private Sub loadcpp_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles loadcpp.RunWorkerCompleted
        cpassign.Visible = False
        pinit.SendToBack()
        If propertysettree.Nodes.Count > 0 Then

            Dim selecteditem As ToolStripMenuItem = Nothing
            ' The first line of the custom property file is the saved set caption. With no file
            ' this is "NO", which matches no item.
            Dim savedset As String = returnfromtextfile(0)
            For Each setnode As TreeNode In propertysettree.Nodes
                Dim setitem As ToolStripMenuItem = CType(cpselec.DropDownItems.Add(setnode.Text), ToolStripMenuItem)
                setitem.Image = cpselec.Image
                setitem.Tag = setnode.Tag
                AddHandler setitem.Click, AddressOf propertysetitem_Click
                If setitem.Text = savedset Then
                    selecteditem = setitem
                End If
            Next
            cpselec.Visible = True
            ' When no saved caption matches, the first drop-down item is selected.
            If selecteditem Is Nothing Then selecteditem = cpselec.DropDownItems.Item(0)
            cpselec.Text = selecteditem.Text
            cpselec.Tag = selecteditem.Tag
            selectpropertyset(selecteditem)
        Else
            MsgBox("Unable to find custom properties for library: " & Environment.NewLine & Environment.NewLine & libraryname)
        End If
        With custompropertypanel
            .BringToFront()
            .Dock = DockStyle.Fill
            .Visible = True
        End With
    End Sub
    Private Sub propertysetitem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim clickedItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        selectpropertyset(clickedItem)
        cpassign.Visible = False
    End Sub

    Private Sub selectpropertyset(ByVal setitem As ToolStripMenuItem)
        ' Clicking the set that is already checked does nothing, so its field mappings are not
        ' reloaded.
        If checkedpropertysetitem Is setitem Then Exit Sub
        If checkedpropertysetitem Is Nothing Then
        Else
            checkedpropertysetitem.Checked = False
        End If
        checkedpropertysetitem = setitem
        setitem.Checked = True
        cpselec.Text = setitem.Text
        cpselec.Tag = setitem.Tag
        cpfields.Nodes.Clear()
        ' Tag holds the set Name, not its caption, which is what the server call in loadFields
        ' expects.
        loadFields(setitem.Tag)
    End Sub

    Private Sub loadFields(ByVal propertysetname As String)
        validticket()
        Dim ws As srv
        Try
            ws = New srv
            ws.Url = srvurl
            Dim rElement As XmlElement = ws.GetPropertySetDefinition(irauth, propertysetname)
            If rElement.GetAttribute("success") = "true" Then
                ' The second child of the first child holds the field definitions.
                Dim rtElement As XmlElement = rElement.FirstChild.ChildNodes(1)
                cpfields.Controls.Clear()
                ' The second line of the custom property file holds the saved mappings separated
                ' by "¬", each in the same FieldName%Type%Required%Length^value form as the tags.
                Dim mapped As String = returnfromtextfile(1)
                ' Split always returns at least one element, so a missing file ("NO") gives
                ' {"NO"}, which matches no field definition.
                Dim maparray() As String = Split(mapped, "¬")


                For Each fNode As XmlElement In rtElement.GetElementsByTagName("field")
                    Dim fieldcaption As String = fNode.GetAttribute("Caption")
                    Dim datalength As String = fNode.GetAttribute("DataLength")
                    Dim fieldname As String = fNode.GetAttribute("FieldName")
                    Dim cptype As String = fNode.GetAttribute("DataType")
                    Dim cpreq As String = fNode.GetAttribute("Required")
                    Dim newNode As TreeNode = cpfields.Nodes.Add(fieldcaption & " - NA")
                    With newNode
                        ' Unmapped fields get the marker value "NO100NO", shown to the user as
                        ' "NA". For example FieldName City, DataType String, Required True,
                        ' DataLength 50 gives "City%String%true%50^NO100NO".
                        .Tag = fieldname & "%" & cptype & "%" & cpreq.ToLower & "%" & datalength & "^NO100NO"
                    End With
                    If maparray.Count > 0 Then
                        For Each savedmapping As String In maparray
                            Dim savedparts() As String = savedmapping.Split("^")
                            Dim fielddefinition As String = fieldname & "%" & cptype & "%" & cpreq & "%" & datalength
                            Dim saveddefinition As String = savedparts(0)
                            ' The match ignores case because the default Tag lowercases Required.
                            ' For example a saved "CITY%STRING%TRUE%50^Town" matches the field
                            ' above and sets its text to "Caption - Town".
                            If fielddefinition.ToUpper = saveddefinition.ToUpper Then
                                Dim mappedfield As String = savedparts(1)
                                If mappedfield = "NO100NO" Then mappedfield = "NA"
                                newNode.Text = fieldcaption & " - " & mappedfield
                                ' A matched Tag keeps Required in the server's casing and the
                                ' saved value after "^", including "NO100NO" where nothing was
                                ' mapped.
                                newNode.Tag = fieldname & "%" & cptype & "%" & cpreq & "%" & datalength & "^" & savedparts(1)
                                Exit For
                            End If
                        Next
                    End If
                Next
                rtElement = Nothing
            Else
                MsgBox("Unable to retrieve Custom Properties.")
            End If
            rElement = Nothing
        Catch ex As Exception
        Finally
            ws = Nothing
        End Try
    End Sub
    Private Sub cpfields_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles cpfields.AfterSelect
        Try
            cpfdetails.Text = ""
            assignfield.Enabled = False
            ' The assign panel opens for every selection. assignfield is enabled only for unmapped
            ' fields ("NA"); for mapped ones, selecting the value in cpflist re-evaluates it in
            ' cpflist_SelectedIndexChanged.
            cpassign.Visible = True
            Dim fieldnode As TreeNode = cpfields.SelectedNode
            ' The node text is "Caption - value", and index 1 gives the mapped field or "NA".
            Dim mappedfield As String = returntag(fieldnode.Text, 1, "-")
            If mappedfield = "NA" Then
                assignfield.Enabled = True
            Else
                cpflist.SelectedItem = mappedfield
            End If



            ' The part of the Tag before "^" is split on "%" into name, type, required and length,
            ' in the order loadFields builds them.
            Dim fielddefinition() As String = returntag(fieldnode.Tag, 0, "^").Split("%")
            With cpfdetails
                .Text = "Name: " & fielddefinition(0) & Environment.NewLine
                .Text = .Text & "Type: " & fielddefinition(1) & Environment.NewLine
                .Text = .Text & "Required: " & fielddefinition(2) & Environment.NewLine
                .Text = .Text & "Length: " & fielddefinition(3) & Environment.NewLine
            End With
        Catch ex As Exception

        End Try

    End Sub
    Private Function returnfromtextfile(ByVal linenumber As Integer) As String
        ' Reads only the first two lines of currentcp. linenumber 0 returns the first line, and
        ' any other value returns the second, which is Nothing when the file has one line. "NO" is
        ' returned when the file does not exist.
        If My.Computer.FileSystem.FileExists(currentcp) Then
            Dim sr As New StreamReader(currentcp)
            Dim firstline As String = sr.ReadLine()
            Dim secondline As String = sr.ReadLine()
            sr.Close()
            If linenumber = 0 Then
                Return firstline
            Else
                Return secondline
            End If
        Else
            Return "NO"
        End If
    End Function
    Private Function returntag(ByVal fieldtext As String, ByVal index As Integer, ByVal delimiter As String) As String
        ' A caption may hold "-" itself, so node text splits on " - " alone.
        If delimiter = "-" Then Return Split(fieldtext, " - ")(index)
        ' For other delimiters, " - " is first shortened to "-", so a Tag such as
        ' "City%String%true%50^Town" splits on "^" into the definition and the mapped value.
        fieldtext = fieldtext.Replace(" - ", "-")
        Return fieldtext.Split(delimiter)(index)

    End Function
    Private Sub cpflist_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cpflist.SelectedIndexChanged
        Try
            Dim fieldnode As TreeNode = cpfields.SelectedNode
            Dim mappedfield As String = returntag(fieldnode.Text, 1, "-")
            ' Assigning is allowed only when the chosen list entry differs from the field's
            ' current mapping, so re-assigning the same value stays disabled.
            If mappedfield = cpflist.Text Then
                assignfield.Enabled = False
            Else
                assignfield.Enabled = True
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
