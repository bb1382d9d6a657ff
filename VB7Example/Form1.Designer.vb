<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents AxRunServiceAx1 As AxRunServiceLib.AxRunServiceAx
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents RadioSystem As System.Windows.Forms.RadioButton
    Friend WithEvents tbServiceName As System.Windows.Forms.TextBox
    Friend WithEvents tbDisplayName As System.Windows.Forms.TextBox
    Friend WithEvents tbDescription As System.Windows.Forms.TextBox
    Friend WithEvents ButtonRun As System.Windows.Forms.Button
    Friend WithEvents tbOrder As System.Windows.Forms.TextBox
    Friend WithEvents tbDepends As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxInteract As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonInstall As System.Windows.Forms.Button
    Friend WithEvents RadioUser As System.Windows.Forms.RadioButton
    Friend WithEvents LabelUserName As System.Windows.Forms.Label
    Friend WithEvents LabelPassw As System.Windows.Forms.Label
    Friend WithEvents LabelConfirm As System.Windows.Forms.Label
    Friend WithEvents tbConfirm As System.Windows.Forms.TextBox
    Friend WithEvents tbUserName As System.Windows.Forms.TextBox
    Friend WithEvents tbPassw As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.AxRunServiceAx1 = New AxRunServiceLib.AxRunServiceAx()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadioSystem = New System.Windows.Forms.RadioButton()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbServiceName = New System.Windows.Forms.TextBox()
        Me.tbDisplayName = New System.Windows.Forms.TextBox()
        Me.tbDescription = New System.Windows.Forms.TextBox()
        Me.ButtonRun = New System.Windows.Forms.Button()
        Me.tbOrder = New System.Windows.Forms.TextBox()
        Me.tbDepends = New System.Windows.Forms.TextBox()
        Me.CheckBoxInteract = New System.Windows.Forms.CheckBox()
        Me.ButtonInstall = New System.Windows.Forms.Button()
        Me.RadioUser = New System.Windows.Forms.RadioButton()
        Me.LabelUserName = New System.Windows.Forms.Label()
        Me.LabelPassw = New System.Windows.Forms.Label()
        Me.LabelConfirm = New System.Windows.Forms.Label()
        Me.tbConfirm = New System.Windows.Forms.TextBox()
        Me.tbUserName = New System.Windows.Forms.TextBox()
        Me.tbPassw = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.AxRunServiceAx1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(216, 48)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(232, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(184, 168)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 48)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Display only OnStart event in this window."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 72)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(168, 40)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Related with OnStart event."
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Related with OnStop event."
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(24, 152)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(176, 32)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "To create new service you need run this example with the parameter /install key."
        '
        'AxRunServiceAx1
        '
        Me.AxRunServiceAx1.AcceptedCommands = 7
        Me.AxRunServiceAx1.ErrorControl = 0
        Me.AxRunServiceAx1.Location = New System.Drawing.Point(368, 200)
        Me.AxRunServiceAx1.Name = "AxRunServiceAx1"
        Me.AxRunServiceAx1.ServiceCode = 0
        Me.AxRunServiceAx1.Size = New System.Drawing.Size(32, 32)
        Me.AxRunServiceAx1.StartType = 2
        Me.AxRunServiceAx1.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(240, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 16)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Service Name:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(240, 244)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 16)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Run service"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(240, 68)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 16)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Display Name:"
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'ComboBox1
        '
        Me.ComboBox1.Items.AddRange(New Object() {"Automatic", "Manual", "Disabled"})
        Me.ComboBox1.Location = New System.Drawing.Point(328, 220)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(88, 21)
        Me.ComboBox1.TabIndex = 18
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.tbPassw)
        Me.GroupBox3.Controls.Add(Me.tbUserName)
        Me.GroupBox3.Controls.Add(Me.tbConfirm)
        Me.GroupBox3.Controls.Add(Me.LabelConfirm)
        Me.GroupBox3.Controls.Add(Me.LabelPassw)
        Me.GroupBox3.Controls.Add(Me.LabelUserName)
        Me.GroupBox3.Controls.Add(Me.RadioUser)
        Me.GroupBox3.Controls.Add(Me.RadioSystem)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 184)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(216, 128)
        Me.GroupBox3.TabIndex = 19
        Me.GroupBox3.TabStop = False
        '
        'RadioSystem
        '
        Me.RadioSystem.Location = New System.Drawing.Point(16, 8)
        Me.RadioSystem.Name = "RadioSystem"
        Me.RadioSystem.Size = New System.Drawing.Size(100, 16)
        Me.RadioSystem.TabIndex = 20
        Me.RadioSystem.Text = "Local System"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(16, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 16)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Log On As"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(10, 316)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(152, 16)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Interact with desktop:"
        '
        'tbServiceName
        '
        Me.tbServiceName.Location = New System.Drawing.Point(320, 33)
        Me.tbServiceName.Name = "tbServiceName"
        Me.tbServiceName.Size = New System.Drawing.Size(96, 21)
        Me.tbServiceName.TabIndex = 13
        Me.tbServiceName.Text = "Sample Service"
        '
        'tbDisplayName
        '
        Me.tbDisplayName.Location = New System.Drawing.Point(320, 65)
        Me.tbDisplayName.Name = "tbDisplayName"
        Me.tbDisplayName.Size = New System.Drawing.Size(96, 21)
        Me.tbDisplayName.TabIndex = 1
        Me.tbDisplayName.Text = "Sample Service"
        '
        'tbDescription
        '
        Me.tbDescription.Location = New System.Drawing.Point(16, 82)
        Me.tbDescription.Multiline = True
        Me.tbDescription.Name = "tbDescription"
        Me.tbDescription.Size = New System.Drawing.Size(216, 80)
        Me.tbDescription.TabIndex = 1
        Me.tbDescription.Text = "Sample service description."
        '
        'ButtonRun
        '
        Me.ButtonRun.Enabled = False
        Me.ButtonRun.Location = New System.Drawing.Point(328, 240)
        Me.ButtonRun.Name = "ButtonRun"
        Me.ButtonRun.Size = New System.Drawing.Size(96, 21)
        Me.ButtonRun.TabIndex = 21
        Me.ButtonRun.Text = "Run service"
        '
        'tbOrder
        '
        Me.tbOrder.Location = New System.Drawing.Point(120, 344)
        Me.tbOrder.Name = "tbOrder"
        Me.tbOrder.Size = New System.Drawing.Size(104, 21)
        Me.tbOrder.TabIndex = 1
        Me.tbOrder.Text = ""
        '
        'tbDepends
        '
        Me.tbDepends.Location = New System.Drawing.Point(120, 368)
        Me.tbDepends.Name = "tbDepends"
        Me.tbDepends.Size = New System.Drawing.Size(104, 21)
        Me.tbDepends.TabIndex = 1
        Me.tbDepends.Text = ""
        '
        'CheckBoxInteract
        '
        Me.CheckBoxInteract.Location = New System.Drawing.Point(168, 312)
        Me.CheckBoxInteract.Name = "CheckBoxInteract"
        Me.CheckBoxInteract.Size = New System.Drawing.Size(16, 24)
        Me.CheckBoxInteract.TabIndex = 23
        '
        'ButtonInstall
        '
        Me.ButtonInstall.Location = New System.Drawing.Point(232, 272)
        Me.ButtonInstall.Name = "ButtonInstall"
        Me.ButtonInstall.Size = New System.Drawing.Size(184, 48)
        Me.ButtonInstall.TabIndex = 1
        Me.ButtonInstall.Text = "Install service"
        '
        'RadioUser
        '
        Me.RadioUser.Location = New System.Drawing.Point(16, 24)
        Me.RadioUser.Name = "RadioUser"
        Me.RadioUser.Size = New System.Drawing.Size(112, 16)
        Me.RadioUser.TabIndex = 21
        Me.RadioUser.Text = "This account"
        '
        'LabelUserName
        '
        Me.LabelUserName.Location = New System.Drawing.Point(16, 56)
        Me.LabelUserName.Name = "LabelUserName"
        Me.LabelUserName.Size = New System.Drawing.Size(72, 16)
        Me.LabelUserName.TabIndex = 1
        Me.LabelUserName.Text = "Username:"
        '
        'LabelPassw
        '
        Me.LabelPassw.Location = New System.Drawing.Point(16, 80)
        Me.LabelPassw.Name = "LabelPassw"
        Me.LabelPassw.Size = New System.Drawing.Size(64, 16)
        Me.LabelPassw.TabIndex = 1
        Me.LabelPassw.Text = "Password:"
        '
        'LabelConfirm
        '
        Me.LabelConfirm.Location = New System.Drawing.Point(16, 104)
        Me.LabelConfirm.Name = "LabelConfirm"
        Me.LabelConfirm.Size = New System.Drawing.Size(88, 16)
        Me.LabelConfirm.TabIndex = 1
        Me.LabelConfirm.Text = "Confirm:"
        '
        'tbConfirm
        '
        Me.tbConfirm.Location = New System.Drawing.Point(104, 104)
        Me.tbConfirm.Name = "tbConfirm"
        Me.tbConfirm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbConfirm.Size = New System.Drawing.Size(120, 21)
        Me.tbConfirm.TabIndex = 22
        Me.tbConfirm.Text = "Pass"
        '
        'tbUserName
        '
        Me.tbUserName.Location = New System.Drawing.Point(104, 56)
        Me.tbUserName.Name = "tbUserName"
        Me.tbUserName.Size = New System.Drawing.Size(120, 21)
        Me.tbUserName.TabIndex = 22
        Me.tbUserName.Text = ""
        '
        'tbPassw
        '
        Me.tbPassw.Location = New System.Drawing.Point(104, 80)
        Me.tbPassw.Name = "tbPassw"
        Me.tbPassw.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbPassw.Size = New System.Drawing.Size(120, 21)
        Me.tbPassw.TabIndex = 22
        Me.tbPassw.Text = ""
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(430, 402)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ButtonInstall)
        Me.Controls.Add(Me.tbDescription)
        Me.Controls.Add(Me.tbDisplayName)
        Me.Controls.Add(Me.tbServiceName)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.tbDepends)
        Me.Controls.Add(Me.tbOrder)
        Me.Controls.Add(Me.CheckBoxInteract)
        Me.Controls.Add(Me.ButtonRun)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.AxRunServiceAx1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form1"
        Me.Text = "Service sample"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.AxRunServiceAx1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
