' Runs the settings and upload window for capture jobs through a chain of background workers:
' initwork prepares the per-user connections and jobs folders and reads the saved connections, and
' checkcommand then reads an optional command file and indexes the batch's fields. loadpsettings
' runs next, either directly in batch mode or when a job is picked from the menu. Each worker is
' started from the previous one's completion handler, so it starts only after the fields it reads
' have been filled. The module-level strings currentconnection, currentpath, currentcp and
' currentother are shared between workers and handlers, with "NO" meaning not saved, and
' checkoption turns them into menu colours and enabled states. Each saved connection is a folder
' holding a config.ini whose password is stored encrypted through wrapper.
Imports System.ComponentModel
Imports System.Data.Sql
Imports System.Net.Mail
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Security.Cryptography

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Dim licensefile As String
    ''' <summary>
    ''' Login ticket stored by validticket, or "NO" when no ticket was obtained.
    ''' </summary>
    Dim irauth As String
    Dim iruname As String
    Dim irupass As String
    Dim connectionurl As String
    Dim xfieldpath As String
    Dim jobsfolder As String
    ''' <summary>
    ''' Path of the command file, taken from the first command-line argument; it stays Nothing
    ''' without one, and VB treats Nothing as equal to "" in the checks that follow.
    ''' </summary>
    Dim KCPcommand As String
    ''' <summary>
    ''' True only when a command file path was given and the file exists; it chooses between batch
    ''' mode and the job menu, and it gates autorunjob.
    ''' </summary>
    Dim kcpcommandexists As Boolean
    Dim serverdate As Date
    Dim creadate As Date
    Dim pccode As String
    Dim wrapper As Simple3Des
    Dim logsfilesettings As String
    ''' <summary>
    ''' Count of file elements in the batch index, counted in checkcommand_DoWork and shown in
    ''' filecount.
    ''' </summary>
    Dim batchfilecount As Integer
    Dim fieldslist As ListBox
    ''' <summary>
    ''' Path of the batch's XML index; checkoption enables the upload button only once it is set.
    ''' </summary>
    Dim XMLtoprocess As String
    Dim hideandclose As Boolean
    Dim checkedjobitem As ToolStripMenuItem
    ''' <summary>
    ''' The four saved job settings are still Nothing until loadpsettings first runs, and
    ''' checkoption counts that as not saved.
    ''' </summary>
    Dim currentconnection As String
    Dim currentpath As String
    Dim currentcp As String
    Dim currentother As String
    Dim currentjobname As String
    Dim autorunjob As Boolean
    Dim currentusername As String

    ''' <summary>
    ''' Per-user folder with one subfolder per saved connection; the trailing separator lets names
    ''' be appended directly.
    ''' </summary>
    Dim connectionsfolder As String
    Dim srvurl As String
    Dim librarytree As TreeView
    Dim selectnode As TreeNode
    Dim foldertree As TreeView
    Dim propertysettree As TreeView
    Dim libraryname As String
    Dim checkedpropertysetitem As ToolStripMenuItem
    Dim uploadstatus As String
    Dim affields As ListBox
    Dim propertymappings As TreeView
    Dim uploadpropertyset As String
    Dim uploadcount As Integer
    Dim uploadlocation As String
    Dim uploadfailed As Boolean
    Dim upsavefiles As String
    Dim upkeeppath As String
    Dim upsaveindex As String
    Dim uplogfolder As String
    Dim uploadedfileID As String
    Dim uploadlocalfile As String
    Dim uploaddestination As String
    Dim uploadmessage As String
    Dim reportingprogress As Boolean

    Private components As System.ComponentModel.IContainer

    Friend WithEvents currentoption2 As Label
    Friend WithEvents cpconnection As TextBox
    Friend WithEvents cpdomain As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cpfdetails As Label
    Friend WithEvents cpassign As Panel
    Friend WithEvents loadcpp As System.ComponentModel.BackgroundWorker
    Friend WithEvents cpflist As ListBox
    Friend WithEvents ToolStrip5 As ToolStrip
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStrip7 As ToolStrip
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents movefiles As RadioButton
    Friend WithEvents Label8 As Label
    Friend WithEvents deletefiles As RadioButton
    Friend WithEvents movepanel As Panel
    Friend WithEvents saveindex As CheckBox
    Friend WithEvents keeppath As CheckBox
    Friend WithEvents ToolStrip8 As ToolStrip
    Friend WithEvents savelocation As ToolStripTextBox
    Friend WithEvents folderfind As ToolStripButton
    Friend WithEvents Label9 As Label
    Friend WithEvents ToolStrip14 As ToolStrip
    Friend WithEvents loglocation As ToolStripTextBox
    Friend WithEvents loglfolder As ToolStripButton
    Friend WithEvents ToolStrip13 As ToolStrip
    Friend WithEvents ToolStripLabel3 As ToolStripLabel
    Friend WithEvents autoprocess As CheckBox
    Friend WithEvents selectfolder As FolderBrowserDialog
    Friend WithEvents ToolStrip16 As ToolStrip
    Friend WithEvents savesettings As ToolStripButton
    Friend WithEvents upfile As System.ComponentModel.BackgroundWorker
    Friend WithEvents uppanelleft As Panel
    Friend WithEvents successlist As ListBox
    Friend WithEvents ToolStrip17 As ToolStrip
    Friend WithEvents ToolStripLabel7 As ToolStripLabel
    Friend WithEvents upanelright As Panel
    Friend WithEvents errorlist As ListBox
    Friend WithEvents ToolStrip18 As ToolStrip
    Friend WithEvents ToolStripLabel8 As ToolStripLabel
    Friend WithEvents sbar2 As ToolStripLabel
    Friend WithEvents ToolStrip6 As ToolStrip
    Friend WithEvents lwebpage As ToolStripButton
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents hideprocess As CheckBox
    Friend WithEvents samplepath As TextBox

    ''' <summary>
    ''' Starts the start-up work here rather than in Load, which Mono raises again whenever the
    ''' window's handle is recreated (as setting ShowInTaskbar does).
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        initwork.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Start-up work: the connections and jobs folders under the user's application data, the
    ''' wrapper, and the saved connections, handed to RunWorkerCompleted as conlist nodes.
    ''' </summary>
    Private Sub initwork_DoWork(sender As Object, e As DoWorkEventArgs) Handles initwork.DoWork
        ' The VB CreateDirectory calls below do nothing when a folder already exists, so later
        ' starts keep their earlier connections and jobs.
        Dim appfolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "JalreZo")
        connectionsfolder = IO.Path.Combine(appfolder, "connections") & IO.Path.DirectorySeparatorChar
        jobsfolder = IO.Path.Combine(appfolder, "jobs") & IO.Path.DirectorySeparatorChar
        CreateDirectory(connectionsfolder)
        CreateDirectory(jobsfolder)
        wrapper = New Simple3Des("JalreZo")
        Dim nodes As New List(Of TreeNode)
        ' Each subfolder whose config.ini loads and has a webserviceurl element becomes a node
        ' labelled with that URL; a folder that fails to parse is skipped by the empty Catch.
        For Each confolder As String In GetDirectories(connectionsfolder)
            Try
                Dim xe As XElement = XElement.Load(IO.Path.Combine(confolder, "config.ini"))
                Dim node As New TreeNode(xe.Element("webserviceurl").Value)
                ' Tag holds the folder with a trailing backslash, so "config.ini" can be appended
                ' to it and the value compared with the job's saved connection path.
                node.Tag = confolder & "\"
                nodes.Add(node)
            Catch ex As Exception
            End Try
        Next
        ' Nodes are built on the worker thread and handed over through e.Result because conlist
        ' may only be changed on the UI thread, in RunWorkerCompleted.
        e.Result = nodes
    End Sub

    Private Sub initwork_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles initwork.RunWorkerCompleted
        conlist.Nodes.Clear()
        conlist.Nodes.AddRange(CType(e.Result, List(Of TreeNode)).ToArray)
        ' Bringing psettings in front of pinit ends the loading screen; checkcommand starts only
        ' now so that jobsfolder and the conlist nodes exist when it and loadpsettings run.
        pinit.SendToBack()
        psettings.BringToFront()
        checkcommand.RunWorkerAsync(My.Application.CommandLineArgs)
    End Sub

    ''' <summary>
    ''' Logs in with the current connection's config.ini and leaves the ticket in irauth, with
    ''' srvurl and currentusername set. irauth stays "NO" when there is no connection or the login
    ''' fails.
    ''' </summary>
    Private Sub validticket()
        ' Set before the Try so that any exception, such as a missing file or element, leaves "NO"
        ' in place.
        irauth = "NO"
        Try
            Dim xe As XElement = XElement.Load(currentconnection & "config.ini")
            connectionurl = xe.Element("webserviceurl").Value
            iruname = xe.Element("username").Value
            irupass = wrapper.DecryptData(xe.Element("password").Value)
            srvurl = connectionurl
            ' A base URL ending in "/" gets "srv.asmx" and any other base gets "/srv.asmx", so
            ' both forms end with a single separator before srv.asmx.
            If srvurl.EndsWith("/") = True Then srvurl = srvurl & "srv.asmx" Else srvurl = srvurl & "/srv.asmx"
            Dim ws As New inforouter.srv
            ws.Url = srvurl
            Dim rElement As Xml.XmlElement = ws.AuthenticateUser(iruname, irupass)
            ' Only a success attribute of exactly "true" counts; otherwise irauth stays "NO" and
            ' currentusername keeps its old value.
            If rElement.GetAttribute("success") = "true" Then
                irauth = rElement.GetAttribute("ticket")
                currentusername = iruname
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows on the menu which of the job's settings are saved ("NO" means not): PaleGreen when
    ''' saved, MistyRose when not. Nothing is offered before a job is known, the other screens
    ''' only once the connection is saved, and Upload File(s) only with all four saved and a batch.
    ''' </summary>
    Private Sub checkoption()
        ' Example: with a job chosen, the connection saved and the location "NO", the first two
        ' buttons are enabled and location turns MistyRose; with the connection unsaved, only the
        ' connection button is enabled.
        Dim settings() As String = {currentconnection, currentpath, currentcp, currentother}
        Dim buttons() As ToolStripButton = {connectionb, locationb, custompropertyb, othersetb}
        Dim saved(3) As Boolean
        For i As Integer = 0 To 3
            saved(i) = settings(i) <> "" And settings(i) <> "NO"
            If saved(i) Then buttons(i).BackColor = Color.PaleGreen Else buttons(i).BackColor = Color.MistyRose
            buttons(i).Enabled = currentjobname <> "" And (i = 0 Or saved(0))
        Next
        ' saved.Contains(False) is true when any one of the four settings is unsaved.
        runbatchb.Enabled = currentjobname <> "" And Not saved.Contains(False) And XMLtoprocess <> ""
    End Sub

    Private Sub connectionb_Click(sender As Object, e As EventArgs) Handles connectionb.Click
        With connectionspanel
            .BringToFront()
            .Dock = DockStyle.Fill
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Clearing the selection and enabling irurl put the panel into new-connection mode;
    ''' conlist_AfterSelect disables irurl again whenever an existing connection is chosen.
    ''' </summary>
    Private Sub addconnection_Click(sender As Object, e As EventArgs) Handles addconnection.Click
        irurl.Text = ""
        uname.Text = ""
        upass.Text = ""
        ' testconnection adds a node for an enabled irurl.
        irurl.Enabled = True
        conlist.SelectedNode = Nothing
        connectionname.Text = "New connection:"
    End Sub

    Private Sub conlist_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles conlist.AfterSelect
        Try
            ' e.Node.Tag already ends with a backslash; if the file fails to load, the fields keep
            ' their previous text.
            Dim xe As XElement = XElement.Load(e.Node.Tag & "config.ini")
            irurl.Text = xe.Element("webserviceurl").Value
            uname.Text = xe.Element("username").Value
            upass.Text = wrapper.DecryptData(xe.Element("password").Value)
            irurl.Enabled = False
            connectionname.Text = e.Node.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub removecon_Click(sender As Object, e As EventArgs) Handles removecon.Click
        Dim node As TreeNode = conlist.SelectedNode
        If node Is Nothing Then Exit Sub
        ' The whole connection folder, config.ini included, is deleted before its node is removed.
        ' If it was the job's saved connection, the job drops back to "NO" and checkoption
        ' disables the other screens.
        DeleteDirectory(node.Tag, FileIO.DeleteDirectoryOption.DeleteAllContents)
        conlist.Nodes.Remove(node)
        If node.Tag = currentconnection Then
            currentconnection = "NO"
            checkoption()
        End If
    End Sub

    Private Sub connectb_Click(sender As Object, e As EventArgs) Handles connectb.Click
        testconnection()
    End Sub

    Private Sub connectionfields_TextChanged(sender As Object, e As EventArgs) Handles irurl.TextChanged, uname.TextChanged, upass.TextChanged
        ' All three fields must be non-empty before Connect is enabled, and any edit also clears
        ' the last error message.
        connectb.Enabled = irurl.Text <> "" And uname.Text <> "" And upass.Text <> ""
        errorcon.Text = ""
    End Sub

    ''' <summary>
    ''' The capture program starts JalreZo with the path of a command file: the job's name, the
    ''' batch's name and the path of the batch's XML index. For that job, fields.txt lists the
    ''' index's field names, once each, in order of first appearance.
    ''' </summary>
    Private Sub checkcommand_DoWork(sender As Object, e As DoWorkEventArgs) Handles checkcommand.DoWork
        ' e.Argument is the CommandLineArgs collection, and only its first entry is read.
        If e.Argument.Count > 0 Then KCPcommand = e.Argument(0)
        ' AndAlso skips the file check when no path was given.
        kcpcommandexists = KCPcommand <> "" AndAlso FileExists(KCPcommand)
        If kcpcommandexists = False Then Exit Sub
        ' The command file has the job name on line one, the batch name on line two, which becomes
        ' e.Result, and the index path on line three.
        Dim command() As String = IO.File.ReadAllLines(KCPcommand)
        currentjobname = command(0)
        XMLtoprocess = command(2)
        ' Creates the job's folder on first use so that fields.txt can be written into it.
        CreateDirectory(jobsfolder & currentjobname)
        Dim dox As New Xml.XmlDocument
        dox.Load(XMLtoprocess)
        Dim fields As New List(Of String)
        batchfilecount = 0
        ' Example: two file elements with attributes Path, File, A, B and then Path, File, B, C
        ' give a count of 2 and fields A, B, C; Path and File are never listed.
        For Each el As Xml.XmlElement In dox.GetElementsByTagName("file")
            batchfilecount += 1
            For Each att As Xml.XmlAttribute In el.Attributes
                If att.Name <> "Path" And att.Name <> "File" And fields.Contains(att.Name) = False Then fields.Add(att.Name)
            Next
        Next
        IO.File.WriteAllLines(jobsfolder & currentjobname & "\fields.txt", fields)
        e.Result = command(1)
    End Sub

    Private Sub checkcommand_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles checkcommand.RunWorkerCompleted
        ' With a command file the job is fixed, so the job menu is hidden and its settings load at
        ' once; otherwise the batch labels are hidden and each jobs subfolder becomes a menu item.
        If kcpcommandexists Then
            jobname.Text = currentjobname
            batchname.Text = e.Result
            filecount.Text = batchfilecount.ToString
            joblist.Visible = False
            loadpsettings.RunWorkerAsync()
        Else
            jobname.Visible = False
            batchname.Visible = False
            filecount.Visible = False
            For Each job As String In GetDirectories(jobsfolder)
                ' The handler is attached to the item that Add returns, so every job item shares
                ' joblistitem_Click.
                AddHandler joblist.DropDownItems.Add(IO.Path.GetFileName(job)).Click, AddressOf joblistitem_Click
            Next
            checkoption()
        End If
    End Sub

    Private Sub joblistitem_Click(sender As Object, e As EventArgs)
        ' Keeps a single item checked: the previous one is unchecked before the clicked item is
        ' recorded.
        If checkedjobitem IsNot Nothing Then checkedjobitem.Checked = False
        checkedjobitem = sender
        checkedjobitem.Checked = True
        joblist.Text = checkedjobitem.Text
        currentjobname = checkedjobitem.Text
        loadpsettings.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Loads the current job's saved settings; a missing file leaves its value "NO". With a command
    ''' file, auto process on (other.txt's seventh line) and all four saved, the upload starts by
    ''' itself, hidden when hide (its eighth line) is on too.
    ''' </summary>
    Private Sub loadpsettings_DoWork(sender As Object, e As DoWorkEventArgs) Handles loadpsettings.DoWork
        Dim job As String = jobsfolder & currentjobname & "\"
        currentconnection = "NO"
        currentpath = "NO"
        currentcp = "NO"
        currentother = "NO"
        ' connection.txt and location.txt keep their value on the first line, while the custom
        ' property and other settings are kept as the paths of their files.
        If FileExists(job & "connection.txt") Then currentconnection = IO.File.ReadAllLines(job & "connection.txt")(0)
        If FileExists(job & "location.txt") Then currentpath = IO.File.ReadAllLines(job & "location.txt")(0)
        If FileExists(job & "customproperty.txt") Then currentcp = job & "customproperty.txt"
        If FileExists(job & "other.txt") Then currentother = job & "other.txt"
        xfieldpath = job & "xfield.txt"
        ' Eight empty defaults let other(6) and other(7) be read when other.txt is missing; both
        ' are then "", and autorun stays off.
        Dim other() As String = {"", "", "", "", "", "", "", ""}
        If currentother <> "NO" Then other = IO.File.ReadAllLines(currentother)
        ' Requires the command file as well, so a job picked from the menu never starts an upload
        ' by itself.
        autorunjob = kcpcommandexists And other(6) = "True" And currentconnection <> "NO" And currentpath <> "NO" And currentcp <> "NO"
        hideandclose = autorunjob And other(7) = "True"
    End Sub

    Private Sub loadpsettings_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles loadpsettings.RunWorkerCompleted
        cpconnection.Text = currentconnection
        cpconnection.Tag = currentpath
        ' Without a saved file, the first line defaults to the button's own caption, so the
        ' tooltip repeats it; ElementAtOrDefault gives Nothing for cpdomain.Tag when there are
        ' fewer than three lines.
        Dim customproperty() As String = {custompropertyb.Text, "", ""}
        If currentcp <> "NO" Then customproperty = IO.File.ReadAllLines(currentcp)
        custompropertyb.ToolTipText = customproperty(0)
        cpdomain.Tag = customproperty.ElementAtOrDefault(2)
        If currentother <> "NO" Then othersetb.Tag = "OK" Else othersetb.Tag = Nothing
        ' Selecting the node whose Tag equals the saved connection path raises
        ' conlist_AfterSelect, which fills the connection fields.
        For Each node As TreeNode In conlist.Nodes
            If node.Tag = currentconnection Then conlist.SelectedNode = node
        Next
        checkoption()
        If autorunjob Then
            If hideandclose Then
                ' Hiding comes before the upload starts, so in hide mode the window is never shown
                ' while the upload runs.
                Hide()
            End If
            startuploadfiles()
        End If
    End Sub

    Private Sub locationb_Click(sender As Object, e As EventArgs) Handles locationb.Click
        pstatus.Text = "Loading libraries... Please wait"
        ' pinit covers the settings while getlibraries runs on its worker.
        pinit.BringToFront()
        getlibraries.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' The library is the saved location's first segment. cpflist offers the job's fields and
    ''' windows_user, which the upload maps to the user's name.
    ''' </summary>
    Private Sub custompropertyb_Click(sender As Object, e As EventArgs) Handles custompropertyb.Click
        ' Example: a location of "Lib/Folder/Sub" gives the library "Lib"; a location with no "/"
        ' is used whole.
        libraryname = currentpath.Split("/")(0)
        cpdomain.Text = libraryname
        cpflist.Items.Clear()
        cpflist.Items.AddRange(IO.File.ReadAllLines(jobsfolder & currentjobname & "\fields.txt"))
        cpflist.Items.Add("windows_user")
        ' The property-set menu is emptied here so that loadcpp fills it afresh for this library.
        cpselec.DropDownItems.Clear()
        pstatus.Text = "Loading custom properties... Please wait"
        pinit.BringToFront()
        loadcpp.RunWorkerAsync()
    End Sub

    Private Sub othersetb_Click(sender As Object, e As EventArgs) Handles othersetb.Click
        loadoptions()
    End Sub

    Private Sub runbatchb_Click(sender As Object, e As EventArgs) Handles runbatchb.Click
        startuploadfiles()
    End Sub

End Class
