Imports System.Collections.Generic
Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports AxRunServiceLib
Imports VB7Example
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The example's jobs, typed and clicked on Form1's own controls. Services go to a folder of the
''' test's own. The test's app domain has no entry assembly, so an installed service has no binary
''' to launch: the service side is a second Form1 in this process.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own folder, named with a new GUID under the temp path, because xUnit
    ''' creates a new instance of this class for every test, so services installed by one test never
    ''' show up in another.
    ''' </summary>
    Private ReadOnly services As String = Path.Combine(Path.GetTempPath(), "RunServiceTests-" & Guid.NewGuid().ToString())
    ''' <summary>
    ''' Every form opened through Open is kept here so Dispose can release it, including the second
    ''' forms that act as the service side.
    ''' </summary>
    Private ReadOnly forms As New List(Of Form)

    Public Sub New()
        ' Set before any form opens. The variable is process-wide, so tests running in parallel
        ' would share it, and the assembly attribute above runs them one at a time.
        Environment.SetEnvironmentVariable("RUNSERVICE_SERVICES", services)
    End Sub

    ''' <summary>
    ''' Forms are disposed first, then the folder is deleted recursively. The Exists check covers
    ''' tests that never installed anything.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form As Form In forms
            form.Dispose()
        Next
        If Directory.Exists(services) Then Directory.Delete(services, True)
    End Sub

    Private Function Open() As Form1
        Dim form As New Form1
        forms.Add(form)
        ' Show raises Load, and DoEvents then runs the messages that are still pending, so the
        ' controls are in their loaded state before the test reads them.
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        ' Searches the whole control tree and takes the first match. A missing name throws
        ' IndexOutOfRangeException and a wrong type throws InvalidCastException, and either one
        ' fails the test.
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        ' Polls for up to 10 seconds and pumps messages every 20 ms, so the forms' handlers and
        ' timers keep running on this thread. The final Assert checks the condition again, so a
        ' timeout fails the test.
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not done() And watch.ElapsedMilliseconds < 10000
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Assert.True(done())
    End Sub

    ''' <summary>
    ''' Clicks the button and closes the message box that the click shows: its caption and text.
    ''' </summary>
    Private Shared Function ClickForMessage(ByVal button As Button) As String
        Dim message As String = Nothing
        ' PerformClick does not return until the message box closes, but the box runs its own
        ' message loop. This WinForms timer ticks inside that loop, finds the modal form, reads
        ' its non-public msgbox_text field and closes it. If no modal form appears, the result
        ' stays Nothing.
        Using timer As New System.Windows.Forms.Timer
            timer.Interval = 100
            AddHandler timer.Tick, Sub(sender, e)
                                       For Each box As Form In Application.OpenForms
                                           If box.Modal Then
                                               ' Caption and text are joined with ": ", so a box
                                               ' with the caption "Warning" yields "Warning: "
                                               ' followed by the text.
                                               message = box.Text & ": " & CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                                               box.Close()
                                               Return
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            button.PerformClick()
        End Using
        Return message
    End Function

    <Fact>
    Public Sub ShowsEveryFieldChoiceAndButtonOnTop()
        Dim form As Form1 = Open()
        ' Walks every control depth-first, using a stack instead of recursion.
        Dim controls As New Stack(Of Control)
        controls.Push(form)
        While controls.Count > 0
            Dim control As Control = controls.Pop()
            For Each child As Control In control.Controls
                controls.Push(child)
            Next
            ' ButtonBase also matches check boxes and radio buttons, so those are checked as well.
            If TypeOf control Is TextBoxBase Or TypeOf control Is ButtonBase Or TypeOf control Is ComboBox Then
                Dim centre As Point = control.PointToScreen(New Point(control.Width \ 2, control.Height \ 2))
                Dim top As Control = form
                Dim under As Control = form
                ' Descends from the form through the visible child under the control's centre
                ' until it reaches the control or finds nothing deeper. If a label covered a
                ' button's centre, the descent would stop at the label and its name would fail the
                ' comparison.
                While under IsNot Nothing And top IsNot control
                    top = under
                    under = top.GetChildAtPoint(top.PointToClient(centre), GetChildAtPointSkip.Invisible)
                End While
                Assert.Equal(control.Name, top.Name)
            End If
        End While
    End Sub

    <Fact>
    Public Sub InstallsAsLocalSystemAndShowsTheSettingsWhenOpenedAgain()
        Dim form As Form1 = Open()
        Find(Of RadioButton)(form, "RadioSystem").Checked = True
        Find(Of CheckBox)(form, "CheckBoxInteract").Checked = True
        Find(Of TextBox)(form, "tbDisplayName").Text = "Test Service"
        Find(Of TextBox)(form, "tbDescription").Text = "First line." & vbCrLf & "Second line."
        Find(Of ComboBox)(form, "ComboBox1").SelectedIndex = 0
        Find(Of TextBox)(form, "tbOrder").Text = "TestGroup"
        Find(Of TextBox)(form, "tbDepends").Text = "OtherService"
        Find(Of Button)(form, "ButtonInstall").PerformClick()
        Assert.Equal("Uninstall service", Find(Of Button)(form, "ButtonInstall").Text)
        Assert.True(Find(Of Button)(form, "ButtonRun").Enabled)

        ' A form opened after the install must show the same values, including the two-line
        ' description with its CRLF, and must offer uninstall.
        Dim again As Form1 = Open()
        Assert.True(Find(Of CheckBox)(again, "CheckBoxInteract").Checked)
        Assert.Equal("Test Service", Find(Of TextBox)(again, "tbDisplayName").Text)
        Assert.Equal("First line." & vbCrLf & "Second line.", Find(Of TextBox)(again, "tbDescription").Text)
        Assert.Equal(0, Find(Of ComboBox)(again, "ComboBox1").SelectedIndex)
        Assert.Equal("TestGroup", Find(Of TextBox)(again, "tbOrder").Text)
        Assert.Equal("OtherService", Find(Of TextBox)(again, "tbDepends").Text)
        Assert.Equal("Uninstall service", Find(Of Button)(again, "ButtonInstall").Text)
    End Sub

    <Fact>
    Public Sub InstallsUnderAUserAccount()
        Dim form As Form1 = Open()
        Find(Of CheckBox)(form, "CheckBoxInteract").Checked = True
        Find(Of RadioButton)(form, "RadioUser").Checked = True
        Find(Of TextBox)(form, "tbUserName").Text = "serviceuser"
        Find(Of TextBox)(form, "tbPassw").Text = "secret"
        Find(Of TextBox)(form, "tbConfirm").Text = "secret"
        Find(Of Button)(form, "ButtonInstall").PerformClick()
        Assert.Equal("Uninstall service", Find(Of Button)(form, "ButtonInstall").Text)
        Assert.False(Find(Of TextBox)(form, "tbUserName").Enabled)

        ' A fresh form's ActiveX control reports the installed account. Interaction with the
        ' desktop is expected to be off even though the box was checked, because a user account
        ' was chosen.
        Dim installed As AxRunServiceAx = Find(Of AxRunServiceAx)(Open(), "AxRunServiceAx1")
        Assert.Equal("serviceuser", installed.ServiceStartName)
        Assert.False(installed.InteractWithDesktop)
    End Sub

    <Fact>
    Public Sub WarnsOfAMissingUserNameOrAConfirmationThatDoesNotMatch()
        Dim form As Form1 = Open()
        Find(Of RadioButton)(form, "RadioUser").Checked = True
        Find(Of TextBox)(form, "tbPassw").Text = "secret"
        ' With only a password filled in, the missing user name is reported. Afterwards a user
        ' name is added and the confirmation differs, which gives the mismatch warning.
        Assert.Equal("Warning: Username, Password and Confirm fields are filled incorrectly.",
                     ClickForMessage(Find(Of Button)(form, "ButtonInstall")))

        Find(Of TextBox)(form, "tbUserName").Text = "serviceuser"
        Find(Of TextBox)(form, "tbConfirm").Text = "other"
        Assert.Equal("Warning: Password does not match! Make sure that the confirmation password matches the password.",
                     ClickForMessage(Find(Of Button)(form, "ButtonInstall")))
        ' After both warnings, the service is still not installed.
        Assert.Equal("Install service", Find(Of Button)(form, "ButtonInstall").Text)
    End Sub

    <Fact>
    Public Sub Uninstalls()
        Dim form As Form1 = Open()
        Dim install As Button = Find(Of Button)(form, "ButtonInstall")
        ' The first click installs and the second uninstalls, since the button toggles. A fresh
        ' form must agree.
        install.PerformClick()
        install.PerformClick()
        Assert.Equal("Install service", install.Text)
        Assert.False(Find(Of Button)(form, "ButtonRun").Enabled)
        Assert.Equal("Install service", Find(Of Button)(Open(), "ButtonInstall").Text)
    End Sub

    <Fact>
    Public Sub RunsTheServiceWindowAndStopsIt()
        Dim form As Form1 = Open()
        Find(Of Button)(form, "ButtonInstall").PerformClick()
        Dim run As Button = Find(Of Button)(form, "ButtonRun")
        run.PerformClick()
        ' The button shows the pending text straight away. The second form opened next plays the
        ' service and must carry the service window title.
        Assert.Equal("Processing request...", run.Text)

        Dim service As Form1 = Open()
        Assert.Equal("Sample Service Window", service.Text)
        WaitFor(Function() run.Text = "Stop service" And run.Enabled)

        run.PerformClick()
        ' Stopping must dispose the service form and restore the button text.
        WaitFor(Function() service.IsDisposed And run.Text = "Run service")
    End Sub

    <Fact>
    Public Sub ReportsAServiceThatCannotBeCreated()
        Dim first As Form1 = Open()
        ' Both forms open before the install, so the second one still offers to install. Its click
        ' then reports that the already-installed service cannot be created.
        Dim second As Form1 = Open()
        Find(Of Button)(first, "ButtonInstall").PerformClick()
        Assert.Equal("Error: Service cannot be created", ClickForMessage(Find(Of Button)(second, "ButtonInstall")))
    End Sub

End Class
