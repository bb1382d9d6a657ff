/*
 * Drives the example form as a user would: each xunit test opens Form1 instances, sets controls
 * found by name, clicks buttons and checks what the controls show afterwards. The constructor
 * points RUNSERVICE_SERVICES at a fresh folder, and Dispose closes every opened form before
 * deleting that folder. Forms opened in one test share the folder, so a later Open sees what an
 * earlier form installed. Tests that wait on the service pump the message loop with
 * Application.DoEvents, so timer ticks and events marshalled through BeginInvoke run on the test
 * thread.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using AxRunServiceLib;
using CSharpExample;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace CSharpTests
{
    /// <summary>
    /// The example's jobs, typed and clicked on Form1's own controls. Services go to a folder of the
    /// test's own. The test's app domain has no entry assembly, so an installed service has no binary
    /// to launch: the service side is a second Form1 in this process.
    /// </summary>
    public class Form1Tests : IDisposable
    {
        /// <summary>
        /// xunit creates a new instance for each test, so each test gets its own Guid-named folder.
        /// </summary>
        private readonly string services = Path.Combine(Path.GetTempPath(), "RunServiceTests-" + Guid.NewGuid());
        private readonly List<Form> forms = new List<Form>();

        public Form1Tests()
        {
            // The variable is process-wide and is read on every service-manager call, which is why
            // parallel tests are disabled for the assembly.
            Environment.SetEnvironmentVariable("RUNSERVICE_SERVICES", services);
        }

        public void Dispose()
        {
            // Forms are disposed first, which detaches each control's event sink before the folder
            // goes away.
            foreach (Form form in forms)
                form.Dispose();
            // A test that never installs leaves no folder to delete.
            if (Directory.Exists(services))
                Directory.Delete(services, true);
        }

        private Form1 Open()
        {
            Form1 form = new Form1();
            forms.Add(form);
            form.Show();
            // Show runs the form's Load handler; pumping here lets queued messages settle before
            // the test reads controls.
            Application.DoEvents();
            return form;
        }

        private static T Find<T>(Form form, string name) where T : Control
        {
            // The search is recursive, so controls nested in group boxes are found; a missing name
            // throws on index 0.
            return (T)form.Controls.Find(name, true)[0];
        }

        private static void WaitFor(Func<bool> done)
        {
            Stopwatch watch = Stopwatch.StartNew();
            // Polls for up to 10 seconds, pumping messages every 20 ms; the final Assert
            // re-evaluates the condition, so a timeout fails the test instead of hanging it.
            while (!done() && watch.ElapsedMilliseconds < 10000)
            {
                Application.DoEvents();
                Thread.Sleep(20);
            }
            Assert.True(done());
        }

        /// <summary>
        /// Clicks the button and closes the message box that the click shows: its caption and text.
        /// </summary>
        private static string ClickForMessage(Button button)
        {
            // PerformClick blocks inside the message box's modal loop, and this timer ticks inside
            // that loop. It reads the box's caption and private msgbox_text field, then closes the
            // box so the click returns. If no box appears, the result stays null.
            string message = null;
            using (System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer())
            {
                timer.Interval = 100;
                timer.Tick += delegate
                {
                    foreach (Form box in Application.OpenForms)
                        if (box.Modal)
                        {
                            message = box.Text + ": " + box.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(box);
                            box.Close();
                            return;
                        }
                };
                timer.Start();
                button.PerformClick();
            }
            return message;
        }

        [Fact]
        public void ShowsEveryFieldChoiceAndButtonOnTop()
        {
            Form1 form = Open();
            Stack<Control> controls = new Stack<Control>(new Control[] { form });
            while (controls.Count > 0)
            {
                Control control = controls.Pop();
                // Children are pushed before the type filter, so group boxes are skipped but their
                // contents are still visited.
                foreach (Control child in control.Controls)
                    controls.Push(child);
                if (!(control is TextBoxBase || control is ButtonBase || control is ComboBox))
                    continue;
                Point centre = control.PointToScreen(new Point(control.Width / 2, control.Height / 2));
                Control top = form;
                // Descends through the visible child at the centre point until it reaches the
                // control or finds nothing there. For tbConfirm it steps from the form to
                // groupBox3 and then to tbConfirm; if another control covers it, top ends on that
                // control instead.
                for (Control under = form; under != null && top != control; under = top.GetChildAtPoint(top.PointToClient(centre), GetChildAtPointSkip.Invisible))
                    top = under;
                Assert.Equal(control.Name, top.Name);
            }
        }

        [Fact]
        public void InstallsAsLocalSystemAndShowsTheSettingsWhenOpenedAgain()
        {
            Form1 form = Open();
            Find<RadioButton>(form, "radioSystem").Checked = true;
            Find<CheckBox>(form, "checkBoxInteract").Checked = true;
            Find<TextBox>(form, "tbDisplayName").Text = "Test Service";
            Find<TextBox>(form, "tbDescription").Text = "First line.\r\nSecond line.";
            // Index 0 is "Automatic".
            Find<ComboBox>(form, "comboBox1").SelectedIndex = 0;
            Find<TextBox>(form, "tbOrder").Text = "TestGroup";
            Find<TextBox>(form, "tbDepends").Text = "OtherService";
            Find<Button>(form, "buttonInstall").PerformClick();
            Assert.Equal("Uninstall service", Find<Button>(form, "buttonInstall").Text);
            Assert.True(Find<Button>(form, "buttonRun").Enabled);

            // A second form reads the installed settings back from the shared folder.
            Form1 again = Open();
            Assert.True(Find<CheckBox>(again, "checkBoxInteract").Checked);
            Assert.Equal("Test Service", Find<TextBox>(again, "tbDisplayName").Text);
            Assert.Equal("First line.\r\nSecond line.", Find<TextBox>(again, "tbDescription").Text);
            Assert.Equal(0, Find<ComboBox>(again, "comboBox1").SelectedIndex);
            Assert.Equal("TestGroup", Find<TextBox>(again, "tbOrder").Text);
            Assert.Equal("OtherService", Find<TextBox>(again, "tbDepends").Text);
            Assert.Equal("Uninstall service", Find<Button>(again, "buttonInstall").Text);
        }

        [Fact]
        public void InstallsUnderAUserAccount()
        {
            Form1 form = Open();
            Find<CheckBox>(form, "checkBoxInteract").Checked = true;
            Find<RadioButton>(form, "radioUser").Checked = true;
            Find<TextBox>(form, "tbUserName").Text = "serviceuser";
            Find<TextBox>(form, "tbPassw").Text = "secret";
            Find<TextBox>(form, "tbConfirm").Text = "secret";
            Find<Button>(form, "buttonInstall").PerformClick();
            Assert.Equal("Uninstall service", Find<Button>(form, "buttonInstall").Text);
            Assert.False(Find<TextBox>(form, "tbUserName").Enabled);

            AxRunServiceAx installed = Find<AxRunServiceAx>(Open(), "axRunServiceAx1");
            Assert.Equal("serviceuser", installed.ServiceStartName);
            // The test expects no desktop interaction to be stored for a user-account install,
            // even with the box checked.
            Assert.False(installed.InteractWithDesktop);
        }

        [Fact]
        public void WarnsOfAMissingUserNameOrAConfirmationThatDoesNotMatch()
        {
            Form1 form = Open();
            Find<RadioButton>(form, "radioUser").Checked = true;
            Find<TextBox>(form, "tbPassw").Text = "secret";
            // A password without a user name gives the first warning; a filled name with a
            // mismatched confirmation gives the second.
            Assert.Equal("Warning: Username, Password and Confirm fields are filled incorrectly.",
                ClickForMessage(Find<Button>(form, "buttonInstall")));

            Find<TextBox>(form, "tbUserName").Text = "serviceuser";
            Find<TextBox>(form, "tbConfirm").Text = "other";
            Assert.Equal("Warning: Password does not match! Make sure that the confirmation password matches the password.",
                ClickForMessage(Find<Button>(form, "buttonInstall")));
            Assert.Equal("Install service", Find<Button>(form, "buttonInstall").Text);
        }

        [Fact]
        public void Uninstalls()
        {
            Form1 form = Open();
            Button install = Find<Button>(form, "buttonInstall");
            // The first click installs and the second uninstalls; the form opened afterwards
            // confirms the service folder is gone.
            install.PerformClick();
            install.PerformClick();
            Assert.Equal("Install service", install.Text);
            Assert.False(Find<Button>(form, "buttonRun").Enabled);
            Assert.Equal("Install service", Find<Button>(Open(), "buttonInstall").Text);
        }

        [Fact]
        public void RunsTheServiceWindowAndStopsIt()
        {
            Form1 form = Open();
            Find<Button>(form, "buttonInstall").PerformClick();
            Button run = Find<Button>(form, "buttonRun");
            // With no entry assembly, no binary is launched, so the service stays start-pending
            // until a form takes the service side.
            run.PerformClick();
            Assert.Equal("Processing request...", run.Text);

            // This second form, opened while the service is pending, is expected to become the
            // service window and report it running.
            Form1 service = Open();
            Assert.Equal("Sample Service Window", service.Text);
            WaitFor(() => run.Text == "Stop service" && run.Enabled);

            // This click leaves a Stop request; the service loop takes it, and the service form is
            // expected to close itself.
            run.PerformClick();
            WaitFor(() => service.IsDisposed && run.Text == "Run service");
        }

        [Fact]
        public void ReportsAServiceThatCannotBeCreated()
        {
            Form1 first = Open();
            // Both forms open before anything is installed, so the second still offers Install.
            // Its click then fails because the service folder already exists.
            Form1 second = Open();
            Find<Button>(first, "buttonInstall").PerformClick();
            Assert.Equal("Error: Service cannot be created", ClickForMessage(Find<Button>(second, "buttonInstall")));
        }
    }
}
