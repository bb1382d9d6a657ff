''' <summary>
''' Provides a window that installs, uninstalls, starts and stops a service through AxRunServiceAx1,
''' and edits the service's settings. Form1_Load names the service from tbServiceName. It then
''' either copies an existing service's settings into the fields or pushes the field values into the
''' control. After that, each field's change handler writes straight to the control, gated by bInit.
''' UpdateControl sets the buttons and account fields from whether the service exists and runs; it
''' is called after Load, after Install and after each finished start or stop, which ButtonRun
''' begins and Timer1 polls for.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    <System.STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New Form1)
    End Sub

    ''' <summary>
    ''' Stays False until Form1_Load, so change events raised while InitializeComponent fills the
    ''' fields do not write to the control.
    ''' </summary>
    Dim bInit As Boolean
    ''' <summary>
    ''' Credential fields follow Enable and CheckBoxInteract gets the opposite, since desktop
    ''' interaction is only offered with the Local System account.
    ''' </summary>
    Private Sub EnableControl(ByVal Enable As Boolean)

        tbConfirm.Enabled = Enable
        tbPassw.Enabled = Enable
        tbUserName.Enabled = Enable
        LabelUserName.Enabled = Enable
        LabelPassw.Enabled = Enable
        LabelConfirm.Enabled = Enable
        CheckBoxInteract.Enabled = Not Enable
    End Sub
    ''' <summary>
    ''' When enabling while RadioUser is not checked, the credential fields stay disabled, so only
    ''' the user account choice can take a name and password.
    ''' </summary>
    Private Sub EnableControlUser(ByVal Enable As Boolean)

        If (Enable And Not RadioUser.Checked) Then
            EnableControl(False)
        Else
            EnableControl(Enable)
        End If

        RadioSystem.Enabled = Enable
        RadioUser.Enabled = Enable
    End Sub
    ''' <summary>
    ''' Once the service exists the account choice is locked, because ButtonInstall_Click sends
    ''' credentials only when creating the service.
    ''' </summary>
    Private Sub UpdateControl()
        If AxRunServiceAx1.IsCreate = True Then
            EnableControlUser(False)
            ButtonInstall.Text = "Uninstall service"
            ButtonRun.Enabled = True
            If AxRunServiceAx1.CurrentState = RSAConst.RSA_SERVICE_RUNNING Then
                ButtonRun.Text = "Stop service"
            Else
                ButtonRun.Text = "Run service"
            End If
        Else
            EnableControlUser(True)
            ButtonInstall.Text = "Install service"
            ButtonRun.Enabled = False
        End If
    End Sub
    Private Sub tbDisplayName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbDisplayName.TextChanged
        If (bInit) Then AxRunServiceAx1.DisplayName = tbDisplayName.Text
    End Sub

    Private Sub tbDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbDescription.TextChanged
        If (bInit) Then AxRunServiceAx1.Description = tbDescription.Text
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Maps list position to start type by offsetting from RSA_SERVICE_AUTO_START: index 0
        ' gives 2, index 1 gives 3 and index 2 gives 4.
        If (bInit) Then AxRunServiceAx1.StartType = ComboBox1.SelectedIndex + RSAConst.RSA_SERVICE_AUTO_START
    End Sub

    Private Sub tbOrder_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOrder.TextChanged
        If (bInit) Then AxRunServiceAx1.LoadOrderGroup = tbOrder.Text
    End Sub

    Private Sub tbDepends_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbDepends.TextChanged
        If (bInit) Then AxRunServiceAx1.Dependencies = tbDepends.Text
    End Sub

    Private Sub CheckBoxInteract_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxInteract.CheckedChanged
        If (bInit) Then AxRunServiceAx1.InteractWithDesktop = CheckBoxInteract.Checked
    End Sub

    Private Sub RadioSystem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioSystem.CheckedChanged
        EnableControl(False)
    End Sub

    Private Sub RadioUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioUser.CheckedChanged
        EnableControl(True)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set before any field is touched, so the assignments below also reach the control through
        ' the change handlers.
        bInit = True
        ' The handler turns index 1 into 1 + 2 = 3, RSA_SERVICE_DEMAND_START, as the default start
        ' type.
        ComboBox1.SelectedIndex = 1
        AxRunServiceAx1.ServiceName = tbServiceName.Text
        ' When the service already exists and reports start-pending, NewThreadService is called
        ' and the window is retitled; both operands of And are evaluated.
        If AxRunServiceAx1.IsCreate And AxRunServiceAx1.CurrentState = RSAConst.RSA_SERVICE_START_PENDING Then
            AxRunServiceAx1.NewThreadService()
            Me.Text = "Sample Service Window"
        End If
        If AxRunServiceAx1.IsCreate = True Then
            CheckBoxInteract.Checked = AxRunServiceAx1.InteractWithDesktop
            tbDisplayName.Text = AxRunServiceAx1.DisplayName
            tbDescription.Text = AxRunServiceAx1.Description
            ' Inverse of the mapping in ComboBox1_SelectedIndexChanged; for example, start type 4
            ' selects index 2.
            ComboBox1.SelectedIndex = AxRunServiceAx1.StartType - RSAConst.RSA_SERVICE_AUTO_START
            tbOrder.Text = AxRunServiceAx1.LoadOrderGroup
            tbDepends.Text = AxRunServiceAx1.Dependencies
        Else
            ' The start type needs no copy here because the SelectedIndex assignment above already
            ' pushed it.
            AxRunServiceAx1.DisplayName = tbDisplayName.Text
            AxRunServiceAx1.Description = tbDescription.Text
            AxRunServiceAx1.LoadOrderGroup = tbOrder.Text
            AxRunServiceAx1.Dependencies = tbDepends.Text
        End If
        UpdateControl()
    End Sub

    Private Sub ButtonInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInstall.Click
        ' For a user account, each failed check shows a warning and exits before CreateService, so
        ' nothing is created and UpdateControl is skipped.
        If (AxRunServiceAx1.IsCreate = False) Then
            If RadioUser.Checked Then
                If ((tbUserName.Text <> "") And (tbPassw.Text <> "")) Then
                    If (tbPassw.Text = tbConfirm.Text) Then
                        AxRunServiceAx1.ServiceStartName = tbUserName.Text
                        AxRunServiceAx1.Password = tbPassw.Text
                        ' The service manager allows desktop interaction with Local System only.
                        CheckBoxInteract.Checked = False
                    Else
                        MessageBox.Show("Password does not match! Make sure that the confirmation password matches the password.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                Else
                    MessageBox.Show("Username, Password and Confirm fields are filled incorrectly.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            Else
                ' The system account choice sends empty credentials, which also discards any left
                ' from an earlier attempt.
                AxRunServiceAx1.ServiceStartName = ""
                AxRunServiceAx1.Password = ""
            End If

            ' UpdateControl still runs after a failure, so the buttons keep showing the
            ' not-installed state.
            If (AxRunServiceAx1.CreateService = False) Then
                MessageBox.Show("Service cannot be created", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            AxRunServiceAx1.DeleteService()
        End If
        UpdateControl()
    End Sub

    Private Sub ButtonRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRun.Click
        ' Timer1_Tick re-enables the button once the service reaches running or stopped, so
        ' repeated clicks cannot issue a second request meanwhile.
        Timer1.Enabled = True
        ButtonRun.Enabled = False
        ButtonRun.Text = "Processing request..."
        If AxRunServiceAx1.IsCreate = True Then
            If AxRunServiceAx1.CurrentState = RSAConst.RSA_SERVICE_RUNNING Then
                AxRunServiceAx1.StopService()
            Else
                AxRunServiceAx1.StartService()
            End If
        End If
    End Sub

    Private Sub AxRunServiceAx1_OnServiceStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxRunServiceAx1.OnServiceStart

    End Sub

    Private Sub AxRunServiceAx1_OnServiceStop(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxRunServiceAx1.OnServiceStop
        ' The window closes when the control reports that the service stopped.
        Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Pending states leave the timer running, so the button stays disabled until one of these
        ' two states is reached.
        If AxRunServiceAx1.CurrentState = RSAConst.RSA_SERVICE_RUNNING Or AxRunServiceAx1.CurrentState = RSAConst.RSA_SERVICE_STOPPED Then
            Timer1.Enabled = False
            ButtonRun.Enabled = True
            UpdateControl()
        End If
    End Sub

End Class
