Imports System.ComponentModel
Imports System.Data.Sql
Imports System.Net.Mail
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Security.Cryptography

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dim at class level makes these fields Private; the strings start as Nothing, and VB's =
    ''' operator treats Nothing as equal to an empty string.
    ''' </summary>
    Dim licensefile As String
    Dim irauth As String
    Dim iruname As String
    Dim irupass As String
    Dim irurrl As String
    Dim xfieldpath As String
    Dim jobsfolder As String
    Dim KCPcommand As String
    Dim kcpcommexistis As Boolean
    ''' <summary>
    ''' Until assigned, these Date fields hold Date.MinValue, and Boolean and Integer fields default
    ''' to False and 0.
    ''' </summary>
    Dim serverdate As Date
    Dim creadate As Date
    Dim pccode As String
    Dim wrapper As Simple3Des
    Dim logsfilesettings As String
    Dim ffilecount As Integer
    ''' <summary>
    ''' Declared without WithEvents, so its events cannot be used in a Handles clause and need
    ''' AddHandler; it stays Nothing until assigned.
    ''' </summary>
    Dim fieldslist As ListBox
    Dim XMLtoprocess As String
    Dim hideandclose As Boolean
    Dim pitemjob As ToolStripMenuItem
    Dim currentconnection As String
    Dim currentpath As String
    Dim currentcp As String
    Dim currentother As String
    Dim currentjobname As String
    Dim autorunjob As Boolean
    Dim currentusername As String

    Dim connectionsfolder As String
    Dim srvurl As String
    ''' <summary>
    ''' Like fieldslist, these TreeView fields are Nothing until assigned and take handlers only
    ''' through AddHandler.
    ''' </summary>
    Dim ffl As TreeView
    Dim selectnode As TreeNode
    Dim foldll As TreeView
    Dim cpli As TreeView
    Dim dname As String
    Dim pitem As ToolStripMenuItem
    Dim cupload1 As String
    Dim affields As ListBox
    Dim cpsett As TreeView
    Dim uppropname As String
    Dim cctotall As Integer
    Dim irpp111a As String
    Dim uploaderrortrue As Boolean
    Dim upsavefiles As String
    Dim upkeeppath As String
    Dim upsaveindex As String
    Dim uplogfolder As String
    Dim uploadedfileID As String
    Dim ccffup As String
    Dim ccppup As String
    Dim ssttup As String
    Dim reportprogress1 As Boolean

    ''' <summary>
    ''' Container the designer uses for non-control components; disposing it disposes everything
    ''' added to it.
    ''' </summary>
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
    ''' <summary>
    ''' RadioButtons that share a parent container exclude each other automatically, so moving one
    ''' of these to another panel lets both be checked.
    ''' </summary>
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
    ''' <summary>
    ''' FolderBrowserDialog.ShowDialog needs an STA thread, so it has to be shown from the UI thread
    ''' rather than from a worker's DoWork.
    ''' </summary>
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

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        initwork.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Start-up work: the connections and jobs folders under the user's application data, the
    ''' wrapper, and the saved connections, handed to RunWorkerCompleted as conlist nodes.
    ''' </summary>
    Private Sub initwork_DoWork(sender As Object, e As DoWorkEventArgs) Handles initwork.DoWork
        Dim appfolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "JalreZo")
        connectionsfolder = IO.Path.Combine(appfolder, "connections") & IO.Path.DirectorySeparatorChar
        jobsfolder = IO.Path.Combine(appfolder, "jobs") & IO.Path.DirectorySeparatorChar
        CreateDirectory(connectionsfolder)
        CreateDirectory(jobsfolder)
        wrapper = New Simple3Des("JalreZo")
        Dim nodes As New List(Of TreeNode)
        For Each confolder As String In GetDirectories(connectionsfolder)
            Try
                Dim xe As XElement = XElement.Load(IO.Path.Combine(confolder, "config.ini"))
                Dim node As New TreeNode(xe.Element("webserviceurl").Value)
                node.Tag = confolder & IO.Path.DirectorySeparatorChar
                nodes.Add(node)
            Catch ex As Exception
            End Try
        Next
        e.Result = nodes
    End Sub

    Private Sub initwork_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles initwork.RunWorkerCompleted
        conlist.Nodes.Clear()
        conlist.Nodes.AddRange(CType(e.Result, List(Of TreeNode)).ToArray)
        pinit.SendToBack()
        psettings.BringToFront()
        checkcommand.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Logs in with the current connection's config.ini and leaves the ticket in irauth, with
    ''' srvurl and currentusername set. irauth stays "NO" when there is no connection or the login
    ''' fails.
    ''' </summary>
    Private Sub validticket()
        irauth = "NO"
        Try
            Dim xe As XElement = XElement.Load(currentconnection & "config.ini")
            irurrl = xe.Element("webserviceurl").Value
            iruname = xe.Element("username").Value
            irupass = wrapper.DecryptData(xe.Element("password").Value)
            srvurl = irurrl
            If srvurl.EndsWith("/") = True Then srvurl = srvurl & "srv.asmx" Else srvurl = srvurl & "/srv.asmx"
            Dim ws As New inforouter.srv
            ws.Url = srvurl
            Dim rElement As Xml.XmlElement = ws.AuthenticateUser(iruname, irupass)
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
        Dim settings() As String = {currentconnection, currentpath, currentcp, currentother}
        Dim buttons() As ToolStripButton = {connectionb, locationb, custompropertyb, othersetb}
        Dim saved(3) As Boolean
        For i As Integer = 0 To 3
            saved(i) = settings(i) <> "" And settings(i) <> "NO"
            If saved(i) Then buttons(i).BackColor = Color.PaleGreen Else buttons(i).BackColor = Color.MistyRose
            buttons(i).Enabled = currentjobname <> "" And (i = 0 Or saved(0))
        Next
        runbatchb.Enabled = currentjobname <> "" And Not saved.Contains(False) And XMLtoprocess <> ""
    End Sub

End Class
