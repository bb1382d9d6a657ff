namespace CSharpExample
{
	public partial class Form1
	{
		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Form1));
			this.pictureBox1 = new System.Windows.Forms.PictureBox();
			this.groupBox1 = new System.Windows.Forms.GroupBox();
			this.label1 = new System.Windows.Forms.Label();
			this.groupBox2 = new System.Windows.Forms.GroupBox();
			this.label2 = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.axRunServiceAx1 = new AxRunServiceLib.AxRunServiceAx();
			this.label5 = new System.Windows.Forms.Label();
			this.label6 = new System.Windows.Forms.Label();
			this.label7 = new System.Windows.Forms.Label();
			this.timer1 = new System.Windows.Forms.Timer(this.components);
			this.comboBox1 = new System.Windows.Forms.ComboBox();
			this.groupBox3 = new System.Windows.Forms.GroupBox();
			this.radioSystem = new System.Windows.Forms.RadioButton();
			this.label12 = new System.Windows.Forms.Label();
			this.label11 = new System.Windows.Forms.Label();
			this.tbServiceName = new System.Windows.Forms.TextBox();
			this.tbDisplayName = new System.Windows.Forms.TextBox();
			this.tbDescription = new System.Windows.Forms.TextBox();
			this.buttonRun = new System.Windows.Forms.Button();
			this.tbOrder = new System.Windows.Forms.TextBox();
			this.tbDepends = new System.Windows.Forms.TextBox();
			this.checkBoxInteract = new System.Windows.Forms.CheckBox();
			this.buttonInstall = new System.Windows.Forms.Button();
			this.radioUser = new System.Windows.Forms.RadioButton();
			this.labelUserName = new System.Windows.Forms.Label();
			this.labelPassw = new System.Windows.Forms.Label();
			this.labelConfirm = new System.Windows.Forms.Label();
			this.tbConfirm = new System.Windows.Forms.TextBox();
			this.tbUserName = new System.Windows.Forms.TextBox();
			this.tbPassw = new System.Windows.Forms.TextBox();
			((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
			this.groupBox1.SuspendLayout();
			this.groupBox2.SuspendLayout();
			this.groupBox3.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.axRunServiceAx1)).BeginInit();
			this.SuspendLayout();
			// 
			// pictureBox1
			// 
			this.pictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1.Image")));
			this.pictureBox1.Location = new System.Drawing.Point(8, 16);
			this.pictureBox1.Name = "pictureBox1";
			this.pictureBox1.Size = new System.Drawing.Size(216, 48);
			this.pictureBox1.TabIndex = 0;
			this.pictureBox1.TabStop = false;
			// 
			// groupBox1
			// 
			this.groupBox1.Controls.Add(this.label1);
			this.groupBox1.Controls.Add(this.groupBox2);
			this.groupBox1.Controls.Add(this.label3);
			this.groupBox1.Location = new System.Drawing.Point(232, 16);
			this.groupBox1.Name = "groupBox1";
			this.groupBox1.Size = new System.Drawing.Size(184, 168);
			this.groupBox1.TabIndex = 1;
			this.groupBox1.TabStop = false;
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(8, 16);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(168, 48);
			this.label1.TabIndex = 6;
			this.label1.Text = "Display only OnStart event in this window.";
			// 
			// groupBox2
			// 
			this.groupBox2.Controls.Add(this.label2);
			this.groupBox2.Location = new System.Drawing.Point(8, 72);
			this.groupBox2.Name = "groupBox2";
			this.groupBox2.Size = new System.Drawing.Size(168, 40);
			this.groupBox2.TabIndex = 2;
			this.groupBox2.TabStop = false;
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(8, 16);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(136, 16);
			this.label2.TabIndex = 6;
			this.label2.Text = "Related with OnStart event.";
			// 
			// label3
			// 
			this.label3.Location = new System.Drawing.Point(8, 144);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(168, 16);
			this.label3.TabIndex = 6;
			this.label3.Text = "Related with OnStop event.";
			// 
			// label4
			// 
			this.label4.Location = new System.Drawing.Point(24, 152);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(176, 32);
			this.label4.TabIndex = 7;
			this.label4.Text = "To create new service you need run this example with the parameter /install key.";
			// 
			// axRunServiceAx1
			// 
			this.axRunServiceAx1.AcceptedCommands = 7;
			this.axRunServiceAx1.ErrorControl = 0;
			this.axRunServiceAx1.Location = new System.Drawing.Point(368, 200);
			this.axRunServiceAx1.Name = "axRunServiceAx1";
			this.axRunServiceAx1.ServiceCode = 0;
			this.axRunServiceAx1.Size = new System.Drawing.Size(32, 32);
			this.axRunServiceAx1.StartType = 2;
			this.axRunServiceAx1.TabIndex = 8;
			this.axRunServiceAx1.OnServiceStart += new System.EventHandler(this.axRunServiceAx1_OnServiceStart);
			this.axRunServiceAx1.OnServiceStop += new System.EventHandler(this.axRunServiceAx1_OnServiceStop);
			// 
			// label5
			// 
			this.label5.Location = new System.Drawing.Point(240, 36);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(96, 16);
			this.label5.TabIndex = 14;
			this.label5.Text = "Service Name:";
			// 
			// label6
			// 
			this.label6.Location = new System.Drawing.Point(240, 244);
			this.label6.Name = "label6";
			this.label6.Size = new System.Drawing.Size(72, 16);
			this.label6.TabIndex = 15;
			this.label6.Text = "Run service";
			// 
			// label7
			// 
			this.label7.Location = new System.Drawing.Point(240, 68);
			this.label7.Name = "label7";
			this.label7.Size = new System.Drawing.Size(88, 16);
			this.label7.TabIndex = 16;
			this.label7.Text = "Display Name:";
			// 
			// timer1
			// 
			this.timer1.Interval = 200;
			this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
			// 
			// comboBox1
			// 
			this.comboBox1.Items.AddRange(new object[] {"Automatic", "Manual", "Disabled"});
			this.comboBox1.Location = new System.Drawing.Point(328, 220);
			this.comboBox1.Name = "comboBox1";
			this.comboBox1.Size = new System.Drawing.Size(88, 21);
			this.comboBox1.TabIndex = 18;
			this.comboBox1.SelectedIndexChanged += new System.EventHandler(this.comboBox1_SelectedIndexChanged);
			// 
			// groupBox3
			// 
			this.groupBox3.Controls.Add(this.tbPassw);
			this.groupBox3.Controls.Add(this.tbUserName);
			this.groupBox3.Controls.Add(this.tbConfirm);
			this.groupBox3.Controls.Add(this.labelConfirm);
			this.groupBox3.Controls.Add(this.labelPassw);
			this.groupBox3.Controls.Add(this.labelUserName);
			this.groupBox3.Controls.Add(this.radioUser);
			this.groupBox3.Controls.Add(this.radioSystem);
			this.groupBox3.Controls.Add(this.label12);
			this.groupBox3.Location = new System.Drawing.Point(8, 184);
			this.groupBox3.Name = "groupBox3";
			this.groupBox3.Size = new System.Drawing.Size(216, 128);
			this.groupBox3.TabIndex = 19;
			this.groupBox3.TabStop = false;
			// 
			// radioSystem
			// 
			this.radioSystem.Location = new System.Drawing.Point(16, 8);
			this.radioSystem.Name = "radioSystem";
			this.radioSystem.Size = new System.Drawing.Size(100, 16);
			this.radioSystem.TabIndex = 20;
			this.radioSystem.Text = "Local System";
			this.radioSystem.CheckedChanged += new System.EventHandler(this.radioSystem_CheckedChanged);
			// 
			// label12
			// 
			this.label12.Location = new System.Drawing.Point(16, 0);
			this.label12.Name = "label12";
			this.label12.Size = new System.Drawing.Size(88, 16);
			this.label12.TabIndex = 24;
			this.label12.Text = "Log On As";
			// 
			// label11
			// 
			this.label11.Location = new System.Drawing.Point(10, 316);
			this.label11.Name = "label11";
			this.label11.Size = new System.Drawing.Size(152, 16);
			this.label11.TabIndex = 22;
			this.label11.Text = "Interact with desktop:";
			// 
			// tbServiceName
			// 
			this.tbServiceName.Location = new System.Drawing.Point(320, 33);
			this.tbServiceName.Name = "tbServiceName";
			this.tbServiceName.Size = new System.Drawing.Size(96, 21);
			this.tbServiceName.TabIndex = 13;
			this.tbServiceName.Text = "Sample Service";
			// 
			// tbDisplayName
			// 
			this.tbDisplayName.Location = new System.Drawing.Point(320, 65);
			this.tbDisplayName.Name = "tbDisplayName";
			this.tbDisplayName.Size = new System.Drawing.Size(96, 21);
			this.tbDisplayName.TabIndex = 1;
			this.tbDisplayName.Text = "Sample Service";
			this.tbDisplayName.TextChanged += new System.EventHandler(this.tbDisplayName_TextChanged);
			// 
			// tbDescription
			// 
			this.tbDescription.Location = new System.Drawing.Point(16, 82);
			this.tbDescription.Multiline = true;
			this.tbDescription.Name = "tbDescription";
			this.tbDescription.Size = new System.Drawing.Size(216, 80);
			this.tbDescription.TabIndex = 1;
			this.tbDescription.Text = "Sample service description.";
			this.tbDescription.TextChanged += new System.EventHandler(this.tbDescription_TextChanged);
			// 
			// buttonRun
			// 
			this.buttonRun.Enabled = false;
			this.buttonRun.Location = new System.Drawing.Point(328, 240);
			this.buttonRun.Name = "buttonRun";
			this.buttonRun.Size = new System.Drawing.Size(96, 21);
			this.buttonRun.TabIndex = 21;
			this.buttonRun.Text = "Run service";
			this.buttonRun.Click += new System.EventHandler(this.buttonRun_Click);
			// 
			// tbOrder
			// 
			this.tbOrder.Location = new System.Drawing.Point(120, 344);
			this.tbOrder.Name = "tbOrder";
			this.tbOrder.Size = new System.Drawing.Size(104, 21);
			this.tbOrder.TabIndex = 1;
			this.tbOrder.Text = "";
			this.tbOrder.TextChanged += new System.EventHandler(this.tbOrder_TextChanged);
			// 
			// tbDepends
			// 
			this.tbDepends.Location = new System.Drawing.Point(120, 368);
			this.tbDepends.Name = "tbDepends";
			this.tbDepends.Size = new System.Drawing.Size(104, 21);
			this.tbDepends.TabIndex = 1;
			this.tbDepends.Text = "";
			this.tbDepends.TextChanged += new System.EventHandler(this.tbDepends_TextChanged);
			// 
			// checkBoxInteract
			// 
			this.checkBoxInteract.Location = new System.Drawing.Point(168, 312);
			this.checkBoxInteract.Name = "checkBoxInteract";
			this.checkBoxInteract.Size = new System.Drawing.Size(16, 24);
			this.checkBoxInteract.TabIndex = 23;
			this.checkBoxInteract.CheckedChanged += new System.EventHandler(this.checkBoxInteract_CheckedChanged);
			// 
			// buttonInstall
			// 
			this.buttonInstall.Location = new System.Drawing.Point(232, 272);
			this.buttonInstall.Name = "buttonInstall";
			this.buttonInstall.Size = new System.Drawing.Size(184, 48);
			this.buttonInstall.TabIndex = 1;
			this.buttonInstall.Text = "Install service";
			this.buttonInstall.Click += new System.EventHandler(this.buttonInstall_Click);
			// 
			// radioUser
			// 
			this.radioUser.Location = new System.Drawing.Point(16, 24);
			this.radioUser.Name = "radioUser";
			this.radioUser.Size = new System.Drawing.Size(112, 16);
			this.radioUser.TabIndex = 21;
			this.radioUser.Text = "This account";
			this.radioUser.CheckedChanged += new System.EventHandler(this.radioUser_CheckedChanged);
			// 
			// labelUserName
			// 
			this.labelUserName.Location = new System.Drawing.Point(16, 56);
			this.labelUserName.Name = "labelUserName";
			this.labelUserName.Size = new System.Drawing.Size(72, 16);
			this.labelUserName.TabIndex = 1;
			this.labelUserName.Text = "Username:";
			// 
			// labelPassw
			// 
			this.labelPassw.Location = new System.Drawing.Point(16, 80);
			this.labelPassw.Name = "labelPassw";
			this.labelPassw.Size = new System.Drawing.Size(64, 16);
			this.labelPassw.TabIndex = 1;
			this.labelPassw.Text = "Password:";
			// 
			// labelConfirm
			// 
			this.labelConfirm.Location = new System.Drawing.Point(16, 104);
			this.labelConfirm.Name = "labelConfirm";
			this.labelConfirm.Size = new System.Drawing.Size(88, 16);
			this.labelConfirm.TabIndex = 1;
			this.labelConfirm.Text = "Confirm:";
			// 
			// tbConfirm
			// 
			this.tbConfirm.Location = new System.Drawing.Point(104, 104);
			this.tbConfirm.Name = "tbConfirm";
			this.tbConfirm.PasswordChar = '*';
			this.tbConfirm.Size = new System.Drawing.Size(120, 21);
			this.tbConfirm.TabIndex = 22;
			this.tbConfirm.Text = "Pass";
			// 
			// tbUserName
			// 
			this.tbUserName.Location = new System.Drawing.Point(104, 56);
			this.tbUserName.Name = "tbUserName";
			this.tbUserName.Size = new System.Drawing.Size(120, 21);
			this.tbUserName.TabIndex = 22;
			this.tbUserName.Text = "";
			// 
			// tbPassw
			// 
			this.tbPassw.Location = new System.Drawing.Point(104, 80);
			this.tbPassw.Name = "tbPassw";
			this.tbPassw.PasswordChar = '*';
			this.tbPassw.Size = new System.Drawing.Size(120, 21);
			this.tbPassw.TabIndex = 22;
			this.tbPassw.Text = "";
			// 
			// Form1
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(430, 402);
			this.Controls.Add(this.pictureBox1);
			this.Controls.Add(this.buttonInstall);
			this.Controls.Add(this.tbDescription);
			this.Controls.Add(this.tbDisplayName);
			this.Controls.Add(this.tbServiceName);
			this.Controls.Add(this.comboBox1);
			this.Controls.Add(this.groupBox3);
			this.Controls.Add(this.tbDepends);
			this.Controls.Add(this.tbOrder);
			this.Controls.Add(this.checkBoxInteract);
			this.Controls.Add(this.buttonRun);
			this.Controls.Add(this.label11);
			this.Controls.Add(this.label7);
			this.Controls.Add(this.label6);
			this.Controls.Add(this.label5);
			this.Controls.Add(this.label4);
			this.Controls.Add(this.axRunServiceAx1);
			this.Controls.Add(this.groupBox1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
			this.Name = "Form1";
			this.Text = "Service sample";
			this.Load += new System.EventHandler(this.Form1_Load);
			((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
			this.groupBox1.ResumeLayout(false);
			this.groupBox2.ResumeLayout(false);
			this.groupBox3.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.axRunServiceAx1)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion
	}
}
