Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node0")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node1")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node2")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node3")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node4")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("https://demo.example/demoserver")
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("https://demo.example/demoserver")
        Me.pinit = New System.Windows.Forms.Panel()
        Me.pstatus = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.initwork = New System.ComponentModel.BackgroundWorker()
        Me.psettings = New System.Windows.Forms.Panel()
        Me.cpdomain = New System.Windows.Forms.TextBox()
        Me.cpconnection = New System.Windows.Forms.TextBox()
        Me.currentoption2 = New System.Windows.Forms.Label()
        Me.menupanel = New System.Windows.Forms.Panel()
        Me.uploadfilespanel = New System.Windows.Forms.Panel()
        Me.upanelright = New System.Windows.Forms.Panel()
        Me.errorlist = New System.Windows.Forms.ListBox()
        Me.ToolStrip18 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel8 = New System.Windows.Forms.ToolStripLabel()
        Me.uppanelleft = New System.Windows.Forms.Panel()
        Me.successlist = New System.Windows.Forms.ListBox()
        Me.ToolStrip17 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel7 = New System.Windows.Forms.ToolStripLabel()
        Me.locationpanel = New System.Windows.Forms.Panel()
        Me.libraryfolders = New System.Windows.Forms.TreeView()
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip9 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.ppanel3 = New System.Windows.Forms.Panel()
        Me.samplepath = New System.Windows.Forms.TextBox()
        Me.ToolStrip12 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripLabel()
        Me.pathfields = New System.Windows.Forms.ListBox()
        Me.ToolStrip11 = New System.Windows.Forms.ToolStrip()
        Me.autoadd = New System.Windows.Forms.ToolStripButton()
        Me.autodel = New System.Windows.Forms.ToolStripButton()
        Me.availablefields = New System.Windows.Forms.ListBox()
        Me.ToolStrip10 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel()
        Me.custompropertypanel = New System.Windows.Forms.Panel()
        Me.cpassign = New System.Windows.Forms.Panel()
        Me.cpflist = New System.Windows.Forms.ListBox()
        Me.ToolStrip15 = New System.Windows.Forms.ToolStrip()
        Me.assignfield = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cpfdetails = New System.Windows.Forms.Label()
        Me.ToolStrip5 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.cpfields = New System.Windows.Forms.TreeView()
        Me.cpfbar = New System.Windows.Forms.ToolStrip()
        Me.cpselec = New System.Windows.Forms.ToolStripDropDownButton()
        Me.otherpanel = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.hideprocess = New System.Windows.Forms.CheckBox()
        Me.autoprocess = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ToolStrip14 = New System.Windows.Forms.ToolStrip()
        Me.loglocation = New System.Windows.Forms.ToolStripTextBox()
        Me.loglfolder = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip13 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.deletefiles = New System.Windows.Forms.RadioButton()
        Me.movepanel = New System.Windows.Forms.Panel()
        Me.saveindex = New System.Windows.Forms.CheckBox()
        Me.keeppath = New System.Windows.Forms.CheckBox()
        Me.ToolStrip8 = New System.Windows.Forms.ToolStrip()
        Me.savelocation = New System.Windows.Forms.ToolStripTextBox()
        Me.folderfind = New System.Windows.Forms.ToolStripButton()
        Me.movefiles = New System.Windows.Forms.RadioButton()
        Me.ToolStrip7 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStrip16 = New System.Windows.Forms.ToolStrip()
        Me.savesettings = New System.Windows.Forms.ToolStripButton()
        Me.connectionspanel = New System.Windows.Forms.Panel()
        Me.conright = New System.Windows.Forms.Panel()
        Me.errorcon = New System.Windows.Forms.Label()
        Me.connectb = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.upass = New System.Windows.Forms.TextBox()
        Me.uname = New System.Windows.Forms.TextBox()
        Me.irurl = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.connectionname = New System.Windows.Forms.ToolStripLabel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.conlist = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.addconnection = New System.Windows.Forms.ToolStripButton()
        Me.removecon = New System.Windows.Forms.ToolStripButton()
        Me.menustrip = New System.Windows.Forms.ToolStrip()
        Me.connectionb = New System.Windows.Forms.ToolStripButton()
        Me.locationb = New System.Windows.Forms.ToolStripButton()
        Me.custompropertyb = New System.Windows.Forms.ToolStripButton()
        Me.othersetb = New System.Windows.Forms.ToolStripButton()
        Me.runbatchb = New System.Windows.Forms.ToolStripButton()
        Me.sbar2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.jobname = New System.Windows.Forms.ToolStripLabel()
        Me.batchname = New System.Windows.Forms.ToolStripLabel()
        Me.filecount = New System.Windows.Forms.ToolStripLabel()
        Me.joblist = New System.Windows.Forms.ToolStripDropDownButton()
        Me.checkcommand = New System.ComponentModel.BackgroundWorker()
        Me.loadpsettings = New System.ComponentModel.BackgroundWorker()
        Me.getlibraries = New System.ComponentModel.BackgroundWorker()
        Me.loadcpp = New System.ComponentModel.BackgroundWorker()
        Me.selectfolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.upfile = New System.ComponentModel.BackgroundWorker()
        Me.ToolStrip6 = New System.Windows.Forms.ToolStrip()
        Me.lwebpage = New System.Windows.Forms.ToolStripButton()
        Me.pinit.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.psettings.SuspendLayout()
        Me.menupanel.SuspendLayout()
        Me.uploadfilespanel.SuspendLayout()
        Me.upanelright.SuspendLayout()
        Me.ToolStrip18.SuspendLayout()
        Me.uppanelleft.SuspendLayout()
        Me.ToolStrip17.SuspendLayout()
        Me.locationpanel.SuspendLayout()
        Me.ToolStrip9.SuspendLayout()
        Me.ppanel3.SuspendLayout()
        Me.ToolStrip12.SuspendLayout()
        Me.ToolStrip11.SuspendLayout()
        Me.ToolStrip10.SuspendLayout()
        Me.custompropertypanel.SuspendLayout()
        Me.cpassign.SuspendLayout()
        Me.ToolStrip15.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip5.SuspendLayout()
        Me.cpfbar.SuspendLayout()
        Me.otherpanel.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.ToolStrip14.SuspendLayout()
        Me.ToolStrip13.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.movepanel.SuspendLayout()
        Me.ToolStrip8.SuspendLayout()
        Me.ToolStrip7.SuspendLayout()
        Me.ToolStrip16.SuspendLayout()
        Me.connectionspanel.SuspendLayout()
        Me.conright.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.menustrip.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip6.SuspendLayout()
        Me.SuspendLayout()
        '
        'pinit
        '
        Me.pinit.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pinit.Controls.Add(Me.pstatus)
        Me.pinit.Controls.Add(Me.PictureBox1)
        Me.pinit.Location = New System.Drawing.Point(216, 207)
        Me.pinit.Name = "pinit"
        Me.pinit.Size = New System.Drawing.Size(359, 155)
        Me.pinit.TabIndex = 0
        '
        'pstatus
        '
        Me.pstatus.AutoSize = True
        Me.pstatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pstatus.ForeColor = System.Drawing.Color.Gray
        Me.pstatus.Location = New System.Drawing.Point(79, 123)
        Me.pstatus.Name = "pstatus"
        Me.pstatus.Size = New System.Drawing.Size(201, 17)
        Me.pstatus.TabIndex = 1
        Me.pstatus.Text = "Checking license... Please wait"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(154, 52)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'psettings
        '
        Me.psettings.BackColor = System.Drawing.Color.White
        Me.psettings.Controls.Add(Me.cpdomain)
        Me.psettings.Controls.Add(Me.cpconnection)
        Me.psettings.Controls.Add(Me.currentoption2)
        Me.psettings.Controls.Add(Me.menupanel)
        Me.psettings.Controls.Add(Me.ToolStrip2)
        Me.psettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.psettings.Location = New System.Drawing.Point(0, 0)
        Me.psettings.Name = "psettings"
        Me.psettings.Padding = New System.Windows.Forms.Padding(5)
        Me.psettings.Size = New System.Drawing.Size(790, 506)
        Me.psettings.TabIndex = 3
        '
        'cpdomain
        '
        Me.cpdomain.Location = New System.Drawing.Point(602, 22)
        Me.cpdomain.Name = "cpdomain"
        Me.cpdomain.Size = New System.Drawing.Size(25, 20)
        Me.cpdomain.TabIndex = 6
        Me.cpdomain.Visible = False
        '
        'cpconnection
        '
        Me.cpconnection.Location = New System.Drawing.Point(550, 22)
        Me.cpconnection.Name = "cpconnection"
        Me.cpconnection.Size = New System.Drawing.Size(25, 20)
        Me.cpconnection.TabIndex = 5
        Me.cpconnection.Visible = False
        '
        'currentoption2
        '
        Me.currentoption2.AutoSize = True
        Me.currentoption2.Location = New System.Drawing.Point(547, 22)
        Me.currentoption2.Name = "currentoption2"
        Me.currentoption2.Size = New System.Drawing.Size(0, 13)
        Me.currentoption2.TabIndex = 4
        Me.currentoption2.Visible = False
        '
        'menupanel
        '
        Me.menupanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.menupanel.Controls.Add(Me.uploadfilespanel)
        Me.menupanel.Controls.Add(Me.locationpanel)
        Me.menupanel.Controls.Add(Me.custompropertypanel)
        Me.menupanel.Controls.Add(Me.otherpanel)
        Me.menupanel.Controls.Add(Me.connectionspanel)
        Me.menupanel.Controls.Add(Me.menustrip)
        Me.menupanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.menupanel.Location = New System.Drawing.Point(5, 54)
        Me.menupanel.Name = "menupanel"
        Me.menupanel.Size = New System.Drawing.Size(780, 447)
        Me.menupanel.TabIndex = 3
        '
        'uploadfilespanel
        '
        Me.uploadfilespanel.Controls.Add(Me.upanelright)
        Me.uploadfilespanel.Controls.Add(Me.uppanelleft)
        Me.uploadfilespanel.Location = New System.Drawing.Point(515, 126)
        Me.uploadfilespanel.Name = "uploadfilespanel"
        Me.uploadfilespanel.Padding = New System.Windows.Forms.Padding(5)
        Me.uploadfilespanel.Size = New System.Drawing.Size(117, 85)
        Me.uploadfilespanel.TabIndex = 4
        '
        'upanelright
        '
        Me.upanelright.Controls.Add(Me.errorlist)
        Me.upanelright.Controls.Add(Me.ToolStrip18)
        Me.upanelright.Dock = System.Windows.Forms.DockStyle.Fill
        Me.upanelright.Location = New System.Drawing.Point(388, 5)
        Me.upanelright.Name = "upanelright"
        Me.upanelright.Size = New System.Drawing.Size(0, 75)
        Me.upanelright.TabIndex = 1
        '
        'errorlist
        '
        Me.errorlist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.errorlist.Font = New System.Drawing.Font("Calibri", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.errorlist.FormattingEnabled = True
        Me.errorlist.HorizontalScrollbar = True
        Me.errorlist.Location = New System.Drawing.Point(0, 45)
        Me.errorlist.Name = "errorlist"
        Me.errorlist.Size = New System.Drawing.Size(0, 30)
        Me.errorlist.TabIndex = 7
        '
        'ToolStrip18
        '
        Me.ToolStrip18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolStrip18.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip18.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip18.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel8})
        Me.ToolStrip18.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip18.Name = "ToolStrip18"
        Me.ToolStrip18.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolStrip18.Size = New System.Drawing.Size(0, 45)
        Me.ToolStrip18.TabIndex = 8
        Me.ToolStrip18.Text = "ToolStrip18"
        '
        'ToolStripLabel8
        '
        Me.ToolStripLabel8.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel8.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel8.Image = CType(resources.GetObject("ToolStripLabel8.Image"), System.Drawing.Image)
        Me.ToolStripLabel8.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel8.Name = "ToolStripLabel8"
        Me.ToolStripLabel8.Size = New System.Drawing.Size(114, 32)
        Me.ToolStripLabel8.Text = "Error Log:"
        '
        'uppanelleft
        '
        Me.uppanelleft.Controls.Add(Me.successlist)
        Me.uppanelleft.Controls.Add(Me.ToolStrip17)
        Me.uppanelleft.Dock = System.Windows.Forms.DockStyle.Left
        Me.uppanelleft.Location = New System.Drawing.Point(5, 5)
        Me.uppanelleft.Name = "uppanelleft"
        Me.uppanelleft.Size = New System.Drawing.Size(383, 75)
        Me.uppanelleft.TabIndex = 0
        '
        'successlist
        '
        Me.successlist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.successlist.Font = New System.Drawing.Font("Calibri", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.successlist.FormattingEnabled = True
        Me.successlist.HorizontalScrollbar = True
        Me.successlist.Location = New System.Drawing.Point(0, 45)
        Me.successlist.Name = "successlist"
        Me.successlist.Size = New System.Drawing.Size(383, 30)
        Me.successlist.TabIndex = 7
        '
        'ToolStrip17
        '
        Me.ToolStrip17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolStrip17.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip17.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip17.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel7})
        Me.ToolStrip17.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip17.Name = "ToolStrip17"
        Me.ToolStrip17.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolStrip17.Size = New System.Drawing.Size(383, 45)
        Me.ToolStrip17.TabIndex = 8
        Me.ToolStrip17.Text = "ToolStrip17"
        '
        'ToolStripLabel7
        '
        Me.ToolStripLabel7.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel7.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel7.Image = CType(resources.GetObject("ToolStripLabel7.Image"), System.Drawing.Image)
        Me.ToolStripLabel7.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel7.Name = "ToolStripLabel7"
        Me.ToolStripLabel7.Size = New System.Drawing.Size(135, 32)
        Me.ToolStripLabel7.Text = "Success Log:"
        '
        'locationpanel
        '
        Me.locationpanel.BackColor = System.Drawing.Color.White
        Me.locationpanel.Controls.Add(Me.libraryfolders)
        Me.locationpanel.Controls.Add(Me.ToolStrip9)
        Me.locationpanel.Controls.Add(Me.ppanel3)
        Me.locationpanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.locationpanel.Location = New System.Drawing.Point(0, 53)
        Me.locationpanel.Name = "locationpanel"
        Me.locationpanel.Padding = New System.Windows.Forms.Padding(5)
        Me.locationpanel.Size = New System.Drawing.Size(776, 390)
        Me.locationpanel.TabIndex = 2
        '
        'libraryfolders
        '
        Me.libraryfolders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.libraryfolders.HideSelection = False
        Me.libraryfolders.ImageIndex = 0
        Me.libraryfolders.ImageList = Me.imgList
        Me.libraryfolders.Location = New System.Drawing.Point(5, 47)
        Me.libraryfolders.Name = "libraryfolders"
        Me.libraryfolders.SelectedImageIndex = 0
        Me.libraryfolders.Size = New System.Drawing.Size(312, 338)
        Me.libraryfolders.TabIndex = 5
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "folder.png")
        Me.imgList.Images.SetKeyName(1, "folder_blue.png")
        Me.imgList.Images.SetKeyName(2, "pdf.gif")
        Me.imgList.Images.SetKeyName(3, "EditInformationHS.png")
        '
        'ToolStrip9
        '
        Me.ToolStrip9.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStrip9.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip9.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip9.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel4})
        Me.ToolStrip9.Location = New System.Drawing.Point(5, 5)
        Me.ToolStrip9.Name = "ToolStrip9"
        Me.ToolStrip9.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolStrip9.Size = New System.Drawing.Size(312, 42)
        Me.ToolStrip9.TabIndex = 4
        Me.ToolStrip9.Text = "ToolStrip9"
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Image = CType(resources.GetObject("ToolStripLabel4.Image"), System.Drawing.Image)
        Me.ToolStripLabel4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel4.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(181, 32)
        Me.ToolStripLabel4.Text = "Select IR Destination:"
        '
        'ppanel3
        '
        Me.ppanel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ppanel3.Controls.Add(Me.samplepath)
        Me.ppanel3.Controls.Add(Me.ToolStrip12)
        Me.ppanel3.Controls.Add(Me.pathfields)
        Me.ppanel3.Controls.Add(Me.ToolStrip11)
        Me.ppanel3.Controls.Add(Me.availablefields)
        Me.ppanel3.Controls.Add(Me.ToolStrip10)
        Me.ppanel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.ppanel3.Location = New System.Drawing.Point(317, 5)
        Me.ppanel3.Name = "ppanel3"
        Me.ppanel3.Size = New System.Drawing.Size(454, 380)
        Me.ppanel3.TabIndex = 3
        '
        'samplepath
        '
        Me.samplepath.Dock = System.Windows.Forms.DockStyle.Fill
        Me.samplepath.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.samplepath.Location = New System.Drawing.Point(0, 294)
        Me.samplepath.Multiline = True
        Me.samplepath.Name = "samplepath"
        Me.samplepath.Size = New System.Drawing.Size(450, 82)
        Me.samplepath.TabIndex = 6
        Me.samplepath.Text = "AAASCAN/<DOCUMENT_DATE¬YYYY>/"
        '
        'ToolStrip12
        '
        Me.ToolStrip12.BackColor = System.Drawing.Color.White
        Me.ToolStrip12.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStrip12.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip12.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip12.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel6})
        Me.ToolStrip12.Location = New System.Drawing.Point(0, 254)
        Me.ToolStrip12.Name = "ToolStrip12"
        Me.ToolStrip12.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolStrip12.Size = New System.Drawing.Size(450, 40)
        Me.ToolStrip12.TabIndex = 5
        Me.ToolStrip12.Text = "ToolStrip12"
        '
        'ToolStripLabel6
        '
        Me.ToolStripLabel6.Image = CType(resources.GetObject("ToolStripLabel6.Image"), System.Drawing.Image)
        Me.ToolStripLabel6.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel6.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolStripLabel6.Size = New System.Drawing.Size(127, 30)
        Me.ToolStripLabel6.Text = "Current Path:"
        '
        'pathfields
        '
        Me.pathfields.Dock = System.Windows.Forms.DockStyle.Top
        Me.pathfields.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pathfields.FormattingEnabled = True
        Me.pathfields.ItemHeight = 15
        Me.pathfields.Location = New System.Drawing.Point(0, 160)
        Me.pathfields.Name = "pathfields"
        Me.pathfields.Size = New System.Drawing.Size(450, 94)
        Me.pathfields.TabIndex = 2
        '
        'ToolStrip11
        '
        Me.ToolStrip11.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip11.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip11.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.autoadd, Me.autodel})
        Me.ToolStrip11.Location = New System.Drawing.Point(0, 123)
        Me.ToolStrip11.Name = "ToolStrip11"
        Me.ToolStrip11.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolStrip11.Size = New System.Drawing.Size(450, 37)
        Me.ToolStrip11.TabIndex = 1
        Me.ToolStrip11.Text = "ToolStrip11"
        '
        'autoadd
        '
        Me.autoadd.Enabled = False
        Me.autoadd.Image = CType(resources.GetObject("autoadd.Image"), System.Drawing.Image)
        Me.autoadd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.autoadd.Name = "autoadd"
        Me.autoadd.Size = New System.Drawing.Size(62, 24)
        Me.autoadd.Text = "Add..."
        '
        'autodel
        '
        Me.autodel.Enabled = False
        Me.autodel.Image = CType(resources.GetObject("autodel.Image"), System.Drawing.Image)
        Me.autodel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.autodel.Name = "autodel"
        Me.autodel.Size = New System.Drawing.Size(73, 24)
        Me.autodel.Text = "Delete..."
        '
        'availablefields
        '
        Me.availablefields.Dock = System.Windows.Forms.DockStyle.Top
        Me.availablefields.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.availablefields.FormattingEnabled = True
        Me.availablefields.ItemHeight = 15
        Me.availablefields.Location = New System.Drawing.Point(0, 29)
        Me.availablefields.Name = "availablefields"
        Me.availablefields.Size = New System.Drawing.Size(450, 94)
        Me.availablefields.TabIndex = 0
        '
        'ToolStrip10
        '
        Me.ToolStrip10.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStrip10.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip10.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip10.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel5})
        Me.ToolStrip10.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip10.Name = "ToolStrip10"
        Me.ToolStrip10.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolStrip10.Size = New System.Drawing.Size(450, 29)
        Me.ToolStrip10.TabIndex = 3
        Me.ToolStrip10.Text = "ToolStrip10"
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Image = CType(resources.GetObject("ToolStripLabel5.Image"), System.Drawing.Image)
        Me.ToolStripLabel5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel5.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(214, 19)
        Me.ToolStripLabel5.Text = "Create Folder(s) from Index:"
        '
        'custompropertypanel
        '
        Me.custompropertypanel.BackColor = System.Drawing.Color.White
        Me.custompropertypanel.Controls.Add(Me.cpassign)
        Me.custompropertypanel.Controls.Add(Me.Panel1)
        Me.custompropertypanel.Location = New System.Drawing.Point(320, 307)
        Me.custompropertypanel.Name = "custompropertypanel"
        Me.custompropertypanel.Padding = New System.Windows.Forms.Padding(5)
        Me.custompropertypanel.Size = New System.Drawing.Size(289, 129)
        Me.custompropertypanel.TabIndex = 3
        '
        'cpassign
        '
        Me.cpassign.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cpassign.Controls.Add(Me.cpflist)
        Me.cpassign.Controls.Add(Me.ToolStrip15)
        Me.cpassign.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cpassign.Location = New System.Drawing.Point(451, 5)
        Me.cpassign.Name = "cpassign"
        Me.cpassign.Padding = New System.Windows.Forms.Padding(5)
        Me.cpassign.Size = New System.Drawing.Size(0, 119)
        Me.cpassign.TabIndex = 6
        '
        'cpflist
        '
        Me.cpflist.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cpflist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cpflist.FormattingEnabled = True
        Me.cpflist.Location = New System.Drawing.Point(5, 54)
        Me.cpflist.Margin = New System.Windows.Forms.Padding(5)
        Me.cpflist.Name = "cpflist"
        Me.cpflist.Size = New System.Drawing.Size(0, 60)
        Me.cpflist.TabIndex = 1
        '
        'ToolStrip15
        '
        Me.ToolStrip15.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStrip15.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip15.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip15.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.assignfield})
        Me.ToolStrip15.Location = New System.Drawing.Point(5, 5)
        Me.ToolStrip15.Name = "ToolStrip15"
        Me.ToolStrip15.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolStrip15.Size = New System.Drawing.Size(0, 49)
        Me.ToolStrip15.TabIndex = 0
        Me.ToolStrip15.Text = "ToolStrip15"
        '
        'assignfield
        '
        Me.assignfield.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.assignfield.Image = CType(resources.GetObject("assignfield.Image"), System.Drawing.Image)
        Me.assignfield.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.assignfield.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.assignfield.Name = "assignfield"
        Me.assignfield.Size = New System.Drawing.Size(116, 36)
        Me.assignfield.Text = "Assign Field..."
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cpfdetails)
        Me.Panel1.Controls.Add(Me.ToolStrip5)
        Me.Panel1.Controls.Add(Me.cpfields)
        Me.Panel1.Controls.Add(Me.cpfbar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(5, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(446, 119)
        Me.Panel1.TabIndex = 4
        '
        'cpfdetails
        '
        Me.cpfdetails.BackColor = System.Drawing.Color.White
        Me.cpfdetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cpfdetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cpfdetails.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cpfdetails.Location = New System.Drawing.Point(0, 276)
        Me.cpfdetails.Name = "cpfdetails"
        Me.cpfdetails.Padding = New System.Windows.Forms.Padding(5)
        Me.cpfdetails.Size = New System.Drawing.Size(446, 0)
        Me.cpfdetails.TabIndex = 4
        '
        'ToolStrip5
        '
        Me.ToolStrip5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStrip5.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip5.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1})
        Me.ToolStrip5.Location = New System.Drawing.Point(0, 243)
        Me.ToolStrip5.Name = "ToolStrip5"
        Me.ToolStrip5.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolStrip5.Size = New System.Drawing.Size(446, 33)
        Me.ToolStrip5.TabIndex = 5
        Me.ToolStrip5.Text = "ToolStrip5"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Image = CType(resources.GetObject("ToolStripLabel1.Image"), System.Drawing.Image)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(93, 20)
        Me.ToolStripLabel1.Text = "Field Details:"
        '
        'cpfields
        '
        Me.cpfields.Dock = System.Windows.Forms.DockStyle.Top
        Me.cpfields.HideSelection = False
        Me.cpfields.ImageIndex = 3
        Me.cpfields.ImageList = Me.imgList
        Me.cpfields.Location = New System.Drawing.Point(0, 49)
        Me.cpfields.Name = "cpfields"
        TreeNode1.Name = "Node0"
        TreeNode1.Text = "Node0"
        TreeNode2.Name = "Node1"
        TreeNode2.Text = "Node1"
        TreeNode3.Name = "Node2"
        TreeNode3.Text = "Node2"
        TreeNode4.Name = "Node3"
        TreeNode4.Text = "Node3"
        TreeNode5.Name = "Node4"
        TreeNode5.Text = "Node4"
        Me.cpfields.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5})
        Me.cpfields.SelectedImageIndex = 3
        Me.cpfields.ShowLines = False
        Me.cpfields.ShowNodeToolTips = True
        Me.cpfields.Size = New System.Drawing.Size(446, 194)
        Me.cpfields.TabIndex = 3
        '
        'cpfbar
        '
        Me.cpfbar.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cpfbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.cpfbar.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cpfbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cpselec})
        Me.cpfbar.Location = New System.Drawing.Point(0, 0)
        Me.cpfbar.Name = "cpfbar"
        Me.cpfbar.Padding = New System.Windows.Forms.Padding(5)
        Me.cpfbar.Size = New System.Drawing.Size(446, 49)
        Me.cpfbar.TabIndex = 2
        Me.cpfbar.Text = "ToolStrip14"
        '
        'cpselec
        '
        Me.cpselec.Image = CType(resources.GetObject("cpselec.Image"), System.Drawing.Image)
        Me.cpselec.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cpselec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cpselec.Name = "cpselec"
        Me.cpselec.Size = New System.Drawing.Size(45, 36)
        '
        'otherpanel
        '
        Me.otherpanel.Controls.Add(Me.Panel6)
        Me.otherpanel.Controls.Add(Me.Panel4)
        Me.otherpanel.Controls.Add(Me.Panel5)
        Me.otherpanel.Controls.Add(Me.Panel2)
        Me.otherpanel.Controls.Add(Me.ToolStrip16)
        Me.otherpanel.Location = New System.Drawing.Point(75, 115)
        Me.otherpanel.Name = "otherpanel"
        Me.otherpanel.Padding = New System.Windows.Forms.Padding(5)
        Me.otherpanel.Size = New System.Drawing.Size(80, 131)
        Me.otherpanel.TabIndex = 7
        '
        'Panel6
        '
        Me.Panel6.AutoSize = True
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel6.Controls.Add(Me.hideprocess)
        Me.Panel6.Controls.Add(Me.autoprocess)
        Me.Panel6.Location = New System.Drawing.Point(5, 313)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel6.Size = New System.Drawing.Size(443, 78)
        Me.Panel6.TabIndex = 21
        '
        'hideprocess
        '
        Me.hideprocess.AutoSize = True
        Me.hideprocess.BackColor = System.Drawing.Color.White
        Me.hideprocess.Dock = System.Windows.Forms.DockStyle.Top
        Me.hideprocess.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hideprocess.Image = CType(resources.GetObject("hideprocess.Image"), System.Drawing.Image)
        Me.hideprocess.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.hideprocess.Location = New System.Drawing.Point(5, 33)
        Me.hideprocess.Name = "hideprocess"
        Me.hideprocess.Padding = New System.Windows.Forms.Padding(20, 5, 5, 5)
        Me.hideprocess.Size = New System.Drawing.Size(429, 28)
        Me.hideprocess.TabIndex = 20
        Me.hideprocess.Text = "Hide JalreZo while processing"
        Me.hideprocess.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.hideprocess.UseVisualStyleBackColor = False
        '
        'autoprocess
        '
        Me.autoprocess.AutoSize = True
        Me.autoprocess.BackColor = System.Drawing.Color.White
        Me.autoprocess.Dock = System.Windows.Forms.DockStyle.Top
        Me.autoprocess.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.autoprocess.Image = CType(resources.GetObject("autoprocess.Image"), System.Drawing.Image)
        Me.autoprocess.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.autoprocess.Location = New System.Drawing.Point(5, 5)
        Me.autoprocess.Name = "autoprocess"
        Me.autoprocess.Padding = New System.Windows.Forms.Padding(5)
        Me.autoprocess.Size = New System.Drawing.Size(429, 28)
        Me.autoprocess.TabIndex = 15
        Me.autoprocess.Text = "Automatically Process All Batches from this Job "
        Me.autoprocess.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.autoprocess.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.AutoSize = True
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.ToolStrip14)
        Me.Panel4.Controls.Add(Me.ToolStrip13)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(5, 211)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(2, 2, 2, 5)
        Me.Panel4.Size = New System.Drawing.Size(70, 100)
        Me.Panel4.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Gray
        Me.Label9.Location = New System.Drawing.Point(2, 76)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label9.Size = New System.Drawing.Size(623, 15)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "2 log files are saved. <job>_<batch>_<date>_<time>_success.txt  and <job>_<batch" &
    ">_<date>_<time>_Error.txt "
        '
        'ToolStrip14
        '
        Me.ToolStrip14.BackColor = System.Drawing.Color.White
        Me.ToolStrip14.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStrip14.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip14.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip14.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.loglocation, Me.loglfolder})
        Me.ToolStrip14.Location = New System.Drawing.Point(2, 37)
        Me.ToolStrip14.Name = "ToolStrip14"
        Me.ToolStrip14.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStrip14.Size = New System.Drawing.Size(62, 39)
        Me.ToolStrip14.TabIndex = 13
        Me.ToolStrip14.Text = "ToolStrip14"
        '
        'loglocation
        '
        Me.loglocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.loglocation.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.loglocation.Name = "loglocation"
        Me.loglocation.Size = New System.Drawing.Size(600, 23)
        '
        'loglfolder
        '
        Me.loglfolder.Image = CType(resources.GetObject("loglfolder.Image"), System.Drawing.Image)
        Me.loglfolder.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.loglfolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.loglfolder.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.loglfolder.Name = "loglfolder"
        Me.loglfolder.Size = New System.Drawing.Size(106, 36)
        Me.loglfolder.Text = "Browse..."
        '
        'ToolStrip13
        '
        Me.ToolStrip13.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStrip13.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStrip13.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip13.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip13.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel3})
        Me.ToolStrip13.Location = New System.Drawing.Point(2, 2)
        Me.ToolStrip13.Name = "ToolStrip13"
        Me.ToolStrip13.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ToolStrip13.Size = New System.Drawing.Size(62, 35)
        Me.ToolStrip13.TabIndex = 12
        Me.ToolStrip13.Text = "ToolStrip13"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Image = CType(resources.GetObject("ToolStripLabel3.Image"), System.Drawing.Image)
        Me.ToolStripLabel3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(137, 32)
        Me.ToolStripLabel3.Text = "Log Files Path:"
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(5, 206)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(70, 5)
        Me.Panel5.TabIndex = 19
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.deletefiles)
        Me.Panel2.Controls.Add(Me.movepanel)
        Me.Panel2.Controls.Add(Me.movefiles)
        Me.Panel2.Controls.Add(Me.ToolStrip7)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(5, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(2, 2, 2, 5)
        Me.Panel2.Size = New System.Drawing.Size(70, 201)
        Me.Panel2.TabIndex = 17
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Gray
        Me.Label8.Location = New System.Drawing.Point(2, 177)
        Me.Label8.Name = "Label8"
        Me.Label8.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.Label8.Size = New System.Drawing.Size(393, 15)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Important Note: The only copy of the document will be in infoRouter."
        '
        'deletefiles
        '
        Me.deletefiles.AutoSize = True
        Me.deletefiles.Dock = System.Windows.Forms.DockStyle.Top
        Me.deletefiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.deletefiles.Image = CType(resources.GetObject("deletefiles.Image"), System.Drawing.Image)
        Me.deletefiles.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.deletefiles.Location = New System.Drawing.Point(2, 146)
        Me.deletefiles.Name = "deletefiles"
        Me.deletefiles.Padding = New System.Windows.Forms.Padding(10, 5, 5, 5)
        Me.deletefiles.Size = New System.Drawing.Size(62, 31)
        Me.deletefiles.TabIndex = 10
        Me.deletefiles.Text = "Delete successfully imported file(s)"
        Me.deletefiles.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.deletefiles.UseVisualStyleBackColor = True
        '
        'movepanel
        '
        Me.movepanel.AutoSize = True
        Me.movepanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.movepanel.Controls.Add(Me.saveindex)
        Me.movepanel.Controls.Add(Me.keeppath)
        Me.movepanel.Controls.Add(Me.ToolStrip8)
        Me.movepanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.movepanel.Location = New System.Drawing.Point(2, 68)
        Me.movepanel.Name = "movepanel"
        Me.movepanel.Padding = New System.Windows.Forms.Padding(5)
        Me.movepanel.Size = New System.Drawing.Size(62, 78)
        Me.movepanel.TabIndex = 9
        '
        'saveindex
        '
        Me.saveindex.AutoSize = True
        Me.saveindex.Checked = True
        Me.saveindex.CheckState = System.Windows.Forms.CheckState.Checked
        Me.saveindex.Dock = System.Windows.Forms.DockStyle.Top
        Me.saveindex.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.saveindex.Image = CType(resources.GetObject("saveindex.Image"), System.Drawing.Image)
        Me.saveindex.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.saveindex.Location = New System.Drawing.Point(300, 44)
        Me.saveindex.Name = "saveindex"
        Me.saveindex.Padding = New System.Windows.Forms.Padding(5)
        Me.saveindex.Size = New System.Drawing.Size(0, 29)
        Me.saveindex.TabIndex = 12
        Me.saveindex.Text = "Save infoRouter XML with index (recommended)"
        Me.saveindex.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.saveindex.UseVisualStyleBackColor = True
        '
        'keeppath
        '
        Me.keeppath.AutoSize = True
        Me.keeppath.Checked = True
        Me.keeppath.CheckState = System.Windows.Forms.CheckState.Checked
        Me.keeppath.Dock = System.Windows.Forms.DockStyle.Left
        Me.keeppath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.keeppath.Image = CType(resources.GetObject("keeppath.Image"), System.Drawing.Image)
        Me.keeppath.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.keeppath.Location = New System.Drawing.Point(5, 44)
        Me.keeppath.Name = "keeppath"
        Me.keeppath.Padding = New System.Windows.Forms.Padding(5)
        Me.keeppath.Size = New System.Drawing.Size(295, 29)
        Me.keeppath.TabIndex = 10
        Me.keeppath.Text = "Keep infoRouter Path (recommended)"
        Me.keeppath.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.keeppath.UseVisualStyleBackColor = True
        '
        'ToolStrip8
        '
        Me.ToolStrip8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ToolStrip8.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStrip8.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip8.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip8.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.savelocation, Me.folderfind})
        Me.ToolStrip8.Location = New System.Drawing.Point(5, 5)
        Me.ToolStrip8.Name = "ToolStrip8"
        Me.ToolStrip8.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ToolStrip8.Size = New System.Drawing.Size(52, 39)
        Me.ToolStrip8.TabIndex = 9
        Me.ToolStrip8.Text = "ToolStrip8"
        '
        'savelocation
        '
        Me.savelocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.savelocation.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.savelocation.Name = "savelocation"
        Me.savelocation.Size = New System.Drawing.Size(600, 23)
        '
        'folderfind
        '
        Me.folderfind.Image = CType(resources.GetObject("folderfind.Image"), System.Drawing.Image)
        Me.folderfind.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.folderfind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.folderfind.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.folderfind.Name = "folderfind"
        Me.folderfind.Size = New System.Drawing.Size(106, 36)
        Me.folderfind.Text = "Browse..."
        '
        'movefiles
        '
        Me.movefiles.AutoSize = True
        Me.movefiles.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.movefiles.Checked = True
        Me.movefiles.Dock = System.Windows.Forms.DockStyle.Top
        Me.movefiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.movefiles.Image = CType(resources.GetObject("movefiles.Image"), System.Drawing.Image)
        Me.movefiles.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.movefiles.Location = New System.Drawing.Point(2, 37)
        Me.movefiles.Name = "movefiles"
        Me.movefiles.Padding = New System.Windows.Forms.Padding(10, 5, 5, 5)
        Me.movefiles.Size = New System.Drawing.Size(62, 31)
        Me.movefiles.TabIndex = 1
        Me.movefiles.TabStop = True
        Me.movefiles.Text = "Move successfully imported file(s)"
        Me.movefiles.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.movefiles.UseVisualStyleBackColor = False
        '
        'ToolStrip7
        '
        Me.ToolStrip7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStrip7.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStrip7.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip7.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip7.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2})
        Me.ToolStrip7.Location = New System.Drawing.Point(2, 2)
        Me.ToolStrip7.Name = "ToolStrip7"
        Me.ToolStrip7.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ToolStrip7.Size = New System.Drawing.Size(62, 35)
        Me.ToolStrip7.TabIndex = 0
        Me.ToolStrip7.Text = "ToolStrip7"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Image = CType(resources.GetObject("ToolStripLabel2.Image"), System.Drawing.Image)
        Me.ToolStripLabel2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(204, 32)
        Me.ToolStripLabel2.Text = "Success Upload Options:"
        '
        'ToolStrip16
        '
        Me.ToolStrip16.BackColor = System.Drawing.Color.White
        Me.ToolStrip16.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip16.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStrip16.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip16.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip16.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.savesettings})
        Me.ToolStrip16.Location = New System.Drawing.Point(5, 83)
        Me.ToolStrip16.Name = "ToolStrip16"
        Me.ToolStrip16.Padding = New System.Windows.Forms.Padding(2)
        Me.ToolStrip16.Size = New System.Drawing.Size(70, 43)
        Me.ToolStrip16.TabIndex = 16
        Me.ToolStrip16.Text = "ToolStrip16"
        '
        'savesettings
        '
        Me.savesettings.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.savesettings.Image = CType(resources.GetObject("savesettings.Image"), System.Drawing.Image)
        Me.savesettings.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.savesettings.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.savesettings.Name = "savesettings"
        Me.savesettings.Size = New System.Drawing.Size(134, 36)
        Me.savesettings.Text = "Save Settings"
        '
        'connectionspanel
        '
        Me.connectionspanel.BackColor = System.Drawing.Color.White
        Me.connectionspanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.connectionspanel.Controls.Add(Me.conright)
        Me.connectionspanel.Controls.Add(Me.Panel3)
        Me.connectionspanel.Location = New System.Drawing.Point(17, 340)
        Me.connectionspanel.Name = "connectionspanel"
        Me.connectionspanel.Padding = New System.Windows.Forms.Padding(3)
        Me.connectionspanel.Size = New System.Drawing.Size(233, 92)
        Me.connectionspanel.TabIndex = 5
        '
        'conright
        '
        Me.conright.BackColor = System.Drawing.Color.WhiteSmoke
        Me.conright.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.conright.Controls.Add(Me.errorcon)
        Me.conright.Controls.Add(Me.connectb)
        Me.conright.Controls.Add(Me.Label4)
        Me.conright.Controls.Add(Me.upass)
        Me.conright.Controls.Add(Me.uname)
        Me.conright.Controls.Add(Me.irurl)
        Me.conright.Controls.Add(Me.Label3)
        Me.conright.Controls.Add(Me.Label2)
        Me.conright.Controls.Add(Me.Label1)
        Me.conright.Controls.Add(Me.ToolStrip4)
        Me.conright.Dock = System.Windows.Forms.DockStyle.Fill
        Me.conright.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.conright.Location = New System.Drawing.Point(301, 3)
        Me.conright.Name = "conright"
        Me.conright.Size = New System.Drawing.Size(0, 82)
        Me.conright.TabIndex = 0
        '
        'errorcon
        '
        Me.errorcon.ForeColor = System.Drawing.Color.Green
        Me.errorcon.Location = New System.Drawing.Point(9, 319)
        Me.errorcon.Name = "errorcon"
        Me.errorcon.Size = New System.Drawing.Size(447, 66)
        Me.errorcon.TabIndex = 38
        Me.errorcon.Text = "Connection OK"
        Me.errorcon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'connectb
        '
        Me.connectb.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.connectb.Image = CType(resources.GetObject("connectb.Image"), System.Drawing.Image)
        Me.connectb.Location = New System.Drawing.Point(326, 223)
        Me.connectb.Name = "connectb"
        Me.connectb.Size = New System.Drawing.Size(118, 81)
        Me.connectb.TabIndex = 37
        Me.connectb.Text = "Test Connection"
        Me.connectb.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.connectb.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Gray
        Me.Label4.Location = New System.Drawing.Point(14, 159)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(249, 19)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "E.g.: http://<server name>/inforouter"
        '
        'upass
        '
        Me.upass.Location = New System.Drawing.Point(134, 281)
        Me.upass.Name = "upass"
        Me.upass.Size = New System.Drawing.Size(165, 27)
        Me.upass.TabIndex = 3
        Me.upass.UseSystemPasswordChar = True
        '
        'uname
        '
        Me.uname.Location = New System.Drawing.Point(134, 216)
        Me.uname.Name = "uname"
        Me.uname.Size = New System.Drawing.Size(165, 27)
        Me.uname.TabIndex = 2
        '
        'irurl
        '
        Me.irurl.Location = New System.Drawing.Point(10, 125)
        Me.irurl.Name = "irurl"
        Me.irurl.Size = New System.Drawing.Size(462, 27)
        Me.irurl.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Location = New System.Drawing.Point(10, 271)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 44)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Password:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(10, 206)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 45)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "User Name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(10, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(148, 45)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "infoRouter URL:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStrip4
        '
        Me.ToolStrip4.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip4.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.connectionname})
        Me.ToolStrip4.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.Padding = New System.Windows.Forms.Padding(10)
        Me.ToolStrip4.Size = New System.Drawing.Size(0, 55)
        Me.ToolStrip4.TabIndex = 1
        Me.ToolStrip4.Text = "ToolStrip4"
        '
        'connectionname
        '
        Me.connectionname.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.connectionname.Image = CType(resources.GetObject("connectionname.Image"), System.Drawing.Image)
        Me.connectionname.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.connectionname.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.connectionname.Name = "connectionname"
        Me.connectionname.Size = New System.Drawing.Size(133, 32)
        Me.connectionname.Text = "New connection:"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.conlist)
        Me.Panel3.Controls.Add(Me.ToolStrip3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(298, 82)
        Me.Panel3.TabIndex = 11
        '
        'conlist
        '
        Me.conlist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.conlist.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.conlist.HideSelection = False
        Me.conlist.ImageIndex = 0
        Me.conlist.ImageList = Me.ImageList1
        Me.conlist.Location = New System.Drawing.Point(0, 59)
        Me.conlist.Name = "conlist"
        TreeNode6.Name = "Node0"
        TreeNode6.Text = "https://demo.example/demoserver"
        TreeNode7.Name = "Node1"
        TreeNode7.Text = "https://demo.example/demoserver"
        Me.conlist.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode6, TreeNode7})
        Me.conlist.SelectedImageIndex = 0
        Me.conlist.ShowPlusMinus = False
        Me.conlist.ShowRootLines = False
        Me.conlist.Size = New System.Drawing.Size(298, 23)
        Me.conlist.TabIndex = 1
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "cloud_comment.png")
        '
        'ToolStrip3
        '
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.addconnection, Me.removecon})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Padding = New System.Windows.Forms.Padding(10)
        Me.ToolStrip3.Size = New System.Drawing.Size(298, 59)
        Me.ToolStrip3.TabIndex = 0
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'addconnection
        '
        Me.addconnection.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.addconnection.Image = CType(resources.GetObject("addconnection.Image"), System.Drawing.Image)
        Me.addconnection.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.addconnection.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.addconnection.Name = "addconnection"
        Me.addconnection.Size = New System.Drawing.Size(78, 36)
        Me.addconnection.Text = "New..."
        '
        'removecon
        '
        Me.removecon.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.removecon.Image = CType(resources.GetObject("removecon.Image"), System.Drawing.Image)
        Me.removecon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.removecon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.removecon.Name = "removecon"
        Me.removecon.Size = New System.Drawing.Size(85, 36)
        Me.removecon.Text = "Remove"
        '
        'menustrip
        '
        Me.menustrip.BackColor = System.Drawing.Color.White
        Me.menustrip.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.menustrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.menustrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.menustrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.connectionb, Me.locationb, Me.custompropertyb, Me.othersetb, Me.runbatchb, Me.sbar2})
        Me.menustrip.Location = New System.Drawing.Point(0, 0)
        Me.menustrip.Name = "menustrip"
        Me.menustrip.Padding = New System.Windows.Forms.Padding(5)
        Me.menustrip.Size = New System.Drawing.Size(776, 53)
        Me.menustrip.TabIndex = 6
        Me.menustrip.Text = "ToolStrip6"
        '
        'connectionb
        '
        Me.connectionb.BackColor = System.Drawing.Color.LimeGreen
        Me.connectionb.Image = CType(resources.GetObject("connectionb.Image"), System.Drawing.Image)
        Me.connectionb.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.connectionb.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.connectionb.Name = "connectionb"
        Me.connectionb.Padding = New System.Windows.Forms.Padding(2)
        Me.connectionb.Size = New System.Drawing.Size(119, 40)
        Me.connectionb.Text = "Connection..."
        '
        'locationb
        '
        Me.locationb.BackColor = System.Drawing.Color.LightGreen
        Me.locationb.Image = CType(resources.GetObject("locationb.Image"), System.Drawing.Image)
        Me.locationb.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.locationb.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.locationb.Name = "locationb"
        Me.locationb.Padding = New System.Windows.Forms.Padding(2)
        Me.locationb.Size = New System.Drawing.Size(103, 40)
        Me.locationb.Text = "Location..."
        '
        'custompropertyb
        '
        Me.custompropertyb.BackColor = System.Drawing.Color.LightGreen
        Me.custompropertyb.Image = CType(resources.GetObject("custompropertyb.Image"), System.Drawing.Image)
        Me.custompropertyb.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.custompropertyb.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.custompropertyb.Name = "custompropertyb"
        Me.custompropertyb.Padding = New System.Windows.Forms.Padding(2)
        Me.custompropertyb.Size = New System.Drawing.Size(149, 40)
        Me.custompropertyb.Text = "Custom Property..."
        '
        'othersetb
        '
        Me.othersetb.BackColor = System.Drawing.Color.PaleGreen
        Me.othersetb.Image = CType(resources.GetObject("othersetb.Image"), System.Drawing.Image)
        Me.othersetb.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.othersetb.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.othersetb.Name = "othersetb"
        Me.othersetb.Padding = New System.Windows.Forms.Padding(2)
        Me.othersetb.Size = New System.Drawing.Size(88, 40)
        Me.othersetb.Text = "Other..."
        '
        'runbatchb
        '
        Me.runbatchb.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.runbatchb.BackColor = System.Drawing.Color.LightGreen
        Me.runbatchb.Image = CType(resources.GetObject("runbatchb.Image"), System.Drawing.Image)
        Me.runbatchb.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.runbatchb.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.runbatchb.Name = "runbatchb"
        Me.runbatchb.Padding = New System.Windows.Forms.Padding(2)
        Me.runbatchb.Size = New System.Drawing.Size(121, 40)
        Me.runbatchb.Text = "Upload File(s)"
        '
        'sbar2
        '
        Me.sbar2.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbar2.Image = CType(resources.GetObject("sbar2.Image"), System.Drawing.Image)
        Me.sbar2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.sbar2.Name = "sbar2"
        Me.sbar2.Size = New System.Drawing.Size(78, 40)
        Me.sbar2.Text = "Status"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolStrip2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.jobname, Me.batchname, Me.filecount, Me.joblist})
        Me.ToolStrip2.Location = New System.Drawing.Point(5, 5)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolStrip2.Size = New System.Drawing.Size(780, 49)
        Me.ToolStrip2.TabIndex = 0
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'jobname
        '
        Me.jobname.Image = CType(resources.GetObject("jobname.Image"), System.Drawing.Image)
        Me.jobname.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.jobname.Name = "jobname"
        Me.jobname.Size = New System.Drawing.Size(32, 36)
        Me.jobname.ToolTipText = "RENMETO Job Name:"
        '
        'batchname
        '
        Me.batchname.Image = CType(resources.GetObject("batchname.Image"), System.Drawing.Image)
        Me.batchname.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.batchname.Name = "batchname"
        Me.batchname.Size = New System.Drawing.Size(32, 36)
        Me.batchname.ToolTipText = "RENMETO Batch:"
        '
        'filecount
        '
        Me.filecount.Image = CType(resources.GetObject("filecount.Image"), System.Drawing.Image)
        Me.filecount.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.filecount.Name = "filecount"
        Me.filecount.Size = New System.Drawing.Size(32, 36)
        Me.filecount.ToolTipText = "File(s) to be processed"
        '
        'joblist
        '
        Me.joblist.Image = CType(resources.GetObject("joblist.Image"), System.Drawing.Image)
        Me.joblist.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.joblist.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.joblist.Name = "joblist"
        Me.joblist.Size = New System.Drawing.Size(152, 36)
        Me.joblist.Text = "Select a RENMETO Job..."
        '
        'upfile
        '
        Me.upfile.WorkerReportsProgress = True
        '
        'ToolStrip6
        '
        Me.ToolStrip6.BackColor = System.Drawing.Color.White
        Me.ToolStrip6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip6.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.ToolStrip6.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip6.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lwebpage})
        Me.ToolStrip6.Location = New System.Drawing.Point(0, 506)
        Me.ToolStrip6.Name = "ToolStrip6"
        Me.ToolStrip6.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolStrip6.Size = New System.Drawing.Size(790, 62)
        Me.ToolStrip6.TabIndex = 4
        '
        'lwebpage
        '
        Me.lwebpage.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lwebpage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.lwebpage.Image = CType(resources.GetObject("lwebpage.Image"), System.Drawing.Image)
        Me.lwebpage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lwebpage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.lwebpage.Name = "lwebpage"
        Me.lwebpage.Size = New System.Drawing.Size(123, 49)
        Me.lwebpage.Text = "www.vendor.example"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(790, 568)
        Me.Controls.Add(Me.psettings)
        Me.Controls.Add(Me.ToolStrip6)
        Me.Controls.Add(Me.pinit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(799, 599)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KODAK Capture Pro to infoRouter"
        Me.pinit.ResumeLayout(False)
        Me.pinit.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.psettings.ResumeLayout(False)
        Me.psettings.PerformLayout()
        Me.menupanel.ResumeLayout(False)
        Me.menupanel.PerformLayout()
        Me.uploadfilespanel.ResumeLayout(False)
        Me.upanelright.ResumeLayout(False)
        Me.upanelright.PerformLayout()
        Me.ToolStrip18.ResumeLayout(False)
        Me.ToolStrip18.PerformLayout()
        Me.uppanelleft.ResumeLayout(False)
        Me.uppanelleft.PerformLayout()
        Me.ToolStrip17.ResumeLayout(False)
        Me.ToolStrip17.PerformLayout()
        Me.locationpanel.ResumeLayout(False)
        Me.locationpanel.PerformLayout()
        Me.ToolStrip9.ResumeLayout(False)
        Me.ToolStrip9.PerformLayout()
        Me.ppanel3.ResumeLayout(False)
        Me.ppanel3.PerformLayout()
        Me.ToolStrip12.ResumeLayout(False)
        Me.ToolStrip12.PerformLayout()
        Me.ToolStrip11.ResumeLayout(False)
        Me.ToolStrip11.PerformLayout()
        Me.ToolStrip10.ResumeLayout(False)
        Me.ToolStrip10.PerformLayout()
        Me.custompropertypanel.ResumeLayout(False)
        Me.cpassign.ResumeLayout(False)
        Me.cpassign.PerformLayout()
        Me.ToolStrip15.ResumeLayout(False)
        Me.ToolStrip15.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip5.ResumeLayout(False)
        Me.ToolStrip5.PerformLayout()
        Me.cpfbar.ResumeLayout(False)
        Me.cpfbar.PerformLayout()
        Me.otherpanel.ResumeLayout(False)
        Me.otherpanel.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ToolStrip14.ResumeLayout(False)
        Me.ToolStrip14.PerformLayout()
        Me.ToolStrip13.ResumeLayout(False)
        Me.ToolStrip13.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.movepanel.ResumeLayout(False)
        Me.movepanel.PerformLayout()
        Me.ToolStrip8.ResumeLayout(False)
        Me.ToolStrip8.PerformLayout()
        Me.ToolStrip7.ResumeLayout(False)
        Me.ToolStrip7.PerformLayout()
        Me.ToolStrip16.ResumeLayout(False)
        Me.ToolStrip16.PerformLayout()
        Me.connectionspanel.ResumeLayout(False)
        Me.conright.ResumeLayout(False)
        Me.conright.PerformLayout()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.menustrip.ResumeLayout(False)
        Me.menustrip.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip6.ResumeLayout(False)
        Me.ToolStrip6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
