/*
 * Builds a window that installs, uninstalls, starts and stops a service through axRunServiceAx1,
 * copying each edit in the form's text boxes, combo box and check box into the matching property
 * of that control. On load it either reads an existing service's settings into the controls or
 * pushes the form's defaults into axRunServiceAx1. If the service is pending start, the form calls
 * NewThreadService and retitles itself. UpdateControl recomputes which controls are enabled and
 * what the buttons say from IsCreate and CurrentState after each change. A Run or Stop click
 * disables its button and starts timer1, which polls until the state settles on running or
 * stopped.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace CSharpExample
{
	public partial class Form1 : System.Windows.Forms.Form
	{
		private System.Windows.Forms.PictureBox pictureBox1;
		private System.Windows.Forms.GroupBox groupBox1;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.GroupBox groupBox2;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.Label label7;
		private System.Windows.Forms.ComboBox comboBox1;
		private System.Windows.Forms.GroupBox groupBox3;
		private System.Windows.Forms.Label label11;
		private System.Windows.Forms.Label label12;
		private System.Windows.Forms.TextBox tbServiceName;
		private System.Windows.Forms.TextBox tbDisplayName;
		private System.Windows.Forms.TextBox tbDescription;
		private System.Windows.Forms.TextBox tbOrder;
		private System.Windows.Forms.TextBox tbDepends;
		private System.Windows.Forms.TextBox tbUserName;
		private System.Windows.Forms.TextBox tbPassw;
		private System.Windows.Forms.TextBox tbConfirm;
		private System.Windows.Forms.Button buttonInstall;
		private System.Windows.Forms.Button buttonRun;
		private System.Windows.Forms.CheckBox checkBoxInteract;
		private System.Windows.Forms.RadioButton radioSystem;
		private System.Windows.Forms.RadioButton radioUser;
		private System.Windows.Forms.Label labelPassw;
		private System.Windows.Forms.Label labelConfirm;
		private System.Windows.Forms.Label labelUserName;
		private System.Windows.Forms.Timer timer1;
		private AxRunServiceLib.AxRunServiceAx axRunServiceAx1;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components;

		public Form1()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		static void Main() 
		{
			Application.Run(new Form1());
		}

		/// <summary>
		/// The credential fields and the desktop-interaction box are always set to opposite states:
		/// true enables the user name, password and confirm boxes and their labels, and disables
		/// checkBoxInteract.
		/// </summary>
		private void EnableControl(bool Enable)
		{
			tbConfirm.Enabled = Enable;
			tbPassw.Enabled = Enable;
			tbUserName.Enabled = Enable;
			labelUserName.Enabled = Enable;
			labelPassw.Enabled = Enable;
			labelConfirm.Enabled = Enable;
			checkBoxInteract.Enabled = !Enable;
		}

		/// <summary>
		/// Enabling with radioUser unchecked still keeps the credential fields disabled and the
		/// interaction box enabled. Disabling locks the credential fields and both radio buttons,
		/// but leaves checkBoxInteract enabled.
		/// </summary>
		private void EnableControlUser(bool Enable)
		{
			if(Enable && !radioUser.Checked)
				EnableControl(false);
			else
				EnableControl(Enable);
			radioSystem.Enabled = Enable;
			radioUser.Enabled = Enable;
		}

		/// <summary>
		/// Called after load, after each install or uninstall, and when timer1 sees a settled
		/// state, so the captions track the service's actual state.
		/// </summary>
		private void UpdateControl()
		{
			if(axRunServiceAx1.IsCreate)
			{
				EnableControlUser(false);

				buttonInstall.Text = "Uninstall service";

				buttonRun.Enabled = true;
				// Any other state, including stopped or a pending state, shows "Run service".
				if(axRunServiceAx1.CurrentState == RSAConst.RSA_SERVICE_RUNNING)
					buttonRun.Text = "Stop service";
				else
					buttonRun.Text = "Run service";
			}
			else
			{
				EnableControlUser(true);

				buttonInstall.Text = "Install service";

				buttonRun.Enabled = false;
			}
		}

		private void tbDisplayName_TextChanged(object sender, System.EventArgs e)
		{
			axRunServiceAx1.DisplayName = tbDisplayName.Text;
		}

		private void tbDescription_TextChanged(object sender, System.EventArgs e)
		{
		    axRunServiceAx1.Description = tbDescription.Text;
		}

		private void comboBox1_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// With the start-type constants, index 0 gives StartType 2, index 1 gives 3 and index
			// 2 gives 4.
			axRunServiceAx1.StartType = comboBox1.SelectedIndex + RSAConst.RSA_SERVICE_AUTO_START; // index from 2
		}

		private void tbOrder_TextChanged(object sender, System.EventArgs e)
		{
		    axRunServiceAx1.LoadOrderGroup = tbOrder.Text;
		}

		private void tbDepends_TextChanged(object sender, System.EventArgs e)
		{
		    axRunServiceAx1.Dependencies = tbDepends.Text;
		}

		private void checkBoxInteract_CheckedChanged(object sender, System.EventArgs e)
		{
		    axRunServiceAx1.InteractWithDesktop = checkBoxInteract.Checked;
		}

		private void radioSystem_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableControl(false);
		}

		private void radioUser_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableControl(true);
		}

		private void Form1_Load(object sender, System.EventArgs e)
		{
			// Index 1 maps to StartType 3 through comboBox1_SelectedIndexChanged, the default for
			// a service that does not exist yet.
			comboBox1.SelectedIndex = 1;
			// ServiceName is set before IsCreate or CurrentState is read below.
			axRunServiceAx1.ServiceName = tbServiceName.Text;
			if(axRunServiceAx1.IsCreate)
			{
				// A process launched while the service is starting hands the service work to
				// NewThreadService and keeps this form as the service's window.
				if(axRunServiceAx1.CurrentState == RSAConst.RSA_SERVICE_START_PENDING)
				{
					axRunServiceAx1.NewThreadService(); // Running in a service
					this.Text = "Sample Service Window";
				}

				checkBoxInteract.Checked = axRunServiceAx1.InteractWithDesktop;
				tbDisplayName.Text = axRunServiceAx1.DisplayName;
				tbDescription.Text = axRunServiceAx1.Description;
				// This is the inverse of the mapping in comboBox1_SelectedIndexChanged: for
				// example, StartType 4 selects index 2.
				comboBox1.SelectedIndex = axRunServiceAx1.StartType - RSAConst.RSA_SERVICE_AUTO_START; // index from 0
				tbOrder.Text = axRunServiceAx1.LoadOrderGroup;
				tbDepends.Text = axRunServiceAx1.Dependencies;
			}
			else
			{
			    // When no service exists yet, the form's defaults are pushed into the control, so
			    // CreateService uses them even if the user never edits a field.
			    axRunServiceAx1.DisplayName = tbDisplayName.Text;
			    axRunServiceAx1.Description = tbDescription.Text;
			    axRunServiceAx1.LoadOrderGroup = tbOrder.Text;
			    axRunServiceAx1.Dependencies = tbDepends.Text;
			}
			UpdateControl();
		}

		private void buttonInstall_Click(object sender, System.EventArgs e)
		{
			if(!axRunServiceAx1.IsCreate)
			{
				if(radioUser.Checked)
				{
					// Both the user name and password must be non-empty before the confirmation is
					// compared by exact string equality.
					if(tbUserName.Text != "" && tbPassw.Text != "")
					{
						if(tbPassw.Text == tbConfirm.Text)
						{
						    axRunServiceAx1.ServiceStartName = tbUserName.Text;
						    axRunServiceAx1.Password = tbPassw.Text;
						    // The service manager allows desktop interaction with Local System only.
						    checkBoxInteract.Checked = false;
						}
						else
						{
							MessageBox.Show("Password does not match! Make sure that " +
								"the confirmation password matches the password.", "Warning", 
								MessageBoxButtons.OK, MessageBoxIcon.Warning);
							return;
						}
					}
					else
					{
						MessageBox.Show("Username, Password and Confirm fields are filled incorrectly.", 
							"Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning);
						return;
					}
				}
				else
				{
				    // For the system account, any previously stored account and password are
				    // cleared before creation.
				    axRunServiceAx1.ServiceStartName = "";
				    axRunServiceAx1.Password = "";
				}
				// A failed creation only shows a message; UpdateControl still runs afterwards and
				// reflects whatever IsCreate now reports.
				if(!axRunServiceAx1.CreateService())
					MessageBox.Show("Service cannot be created", "Error", 
                        MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
			else
			{
			    // When a service exists, the same button uninstalls it; the result of
			    // DeleteService is not checked.
			    axRunServiceAx1.DeleteService();
			}
			UpdateControl();
		}

		private void buttonRun_Click(object sender, System.EventArgs e)
		{
			// Only timer1_Tick re-enables buttonRun, once the state becomes running or stopped.
			timer1.Enabled = true; // do not allow other operations unless service state change occurs
			buttonRun.Enabled = false;
			buttonRun.Text = "Processing request...";
			// If IsCreate is false, no request is sent, and the button stays disabled until the
			// timer sees a running or stopped state.
			if(axRunServiceAx1.IsCreate)
			{
				if(axRunServiceAx1.CurrentState == RSAConst.RSA_SERVICE_RUNNING)
				    axRunServiceAx1.StopService();
				else
				    axRunServiceAx1.StartService();
			}
		}

		private void axRunServiceAx1_OnServiceStart(object sender, System.EventArgs e)
		{
		}

		private void axRunServiceAx1_OnServiceStop(object sender, System.EventArgs e)
		{
			// The form closes when the control raises its stop event.
			Close();
		}

		private void timer1_Tick(object sender, System.EventArgs e)
		{ // check state of the service
			// Pending states leave the timer ticking, so the controls stay locked until the start
			// or stop completes.
			if(axRunServiceAx1.CurrentState == RSAConst.RSA_SERVICE_RUNNING || 
			   axRunServiceAx1.CurrentState == RSAConst.RSA_SERVICE_STOPPED)
			{
				timer1.Enabled = false;
				buttonRun.Enabled = true;
				UpdateControl();
			}
		}
	}
}
