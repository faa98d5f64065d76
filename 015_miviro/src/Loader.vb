' Hosts the application's main MDI window: it themes the title bars at construction, then on load
' either shows a login child or, when an auto-login check succeeds, builds the dashboard and
' management child forms. LoadDashboard and LoadManagement switch between those two children,
' which are kept in shared module fields, and each adjusts the title bars, window caption and grid
' auto-refresh. A full-screen mode is toggled through a hotkey message handled in WndProc; it
' cooperates with the Resize handler through RecordPreviousSize, PreviousSize and
' PreviousWindowState so that leaving full screen restores the earlier size. Closing goes through
' CloseDashboard, which asks for confirmation and persists settings before the process ends.
Imports System.Windows.Forms
Imports EngineProxy
Imports ModuleComm.Commons.DataContracts
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Telerik.WinControls
Imports System.IO

Public Class Loader

#Region "Members"
    Public Declare Function ShowScrollBar Lib "user32" (ByVal hwnd As IntPtr, ByVal wBar As Integer, ByVal bShow As Integer) As Integer
    Private Declare Function SetWindowText Lib "user32" Alias "SetWindowTextA" (ByVal hWnd As IntPtr, ByVal lpString As String) As Boolean
    Public Declare Auto Function GetWindowLong Lib "user32" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
    Public Declare Auto Function SetWindowLong Lib "user32" (ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    Private Const GWL_EXSTYLE As Integer = -20
    Private Const WS_EX_CLIENTEDGE As Integer = &H200
    Public Const WM_HOTKEY As Integer = &H312
    Public Declare Function RegisterHotKey Lib "user32" ( _
     ByVal hwnd As IntPtr, _
     ByVal id As Integer, _
     ByVal fsModifiers As Integer, _
     ByVal vk As Integer) As Integer
    Public Declare Function UnregisterHotKey Lib "user32" ( _
     ByVal hwnd As IntPtr, _
     ByVal id As Integer) As Integer
    ''' <summary>
    ''' While True, the Resize handler saves the current size and state; ProcessFullScreenToggle
    ''' clears it during its own resizing so the saved values stay those from before the toggle.
    ''' </summary>
    Private RecordPreviousSize As Boolean = True
    Private IsInFullScreenMode As Boolean = False
    Private PreviousSize As Size
    Private PreviousWindowState As FormWindowState = FormWindowState.Normal
    ''' <summary>
    ''' Hotkey id checked against WParam in WndProc and passed to UnregisterHotKey when the form
    ''' closes.
    ''' </summary>
    Private Const FULLSCREEN_ID As Integer = 11
    Private Const F11_KEY As Integer = 122
    ''' <summary>
    ''' Set to False after the first LoadDashboard, so only later switches wrap their changes in
    ''' SuspendDrawing/ResumeDrawing.
    ''' </summary>
    Dim FirstTimeLoading As Boolean = True
    Private Declare Function DrawMenuBar Lib "user32.dll" (ByVal hwnd As IntPtr) As IntPtr
    Private Const MF_BYCOMMAND As Long = &H0
    Private Const SC_MAXIMIZE As Integer = 61488
    Private Declare Function RemoveMenu Lib "user32.dll" (ByVal hMenu As IntPtr, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer
    <DllImport("user32.dll", EntryPoint:="GetSystemMenu")> _
    Private Shared Function GetSystemMenu(ByVal hWnd As IntPtr, ByVal bRevert As Boolean) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="EnableMenuItem")> _
    Private Shared Function EnableMenuItem(ByVal hMenu As IntPtr, ByVal wIDEnableItem As Integer, ByVal wEnable As Integer) As Integer
    End Function
#End Region

#Region "Main"

    ''' <summary>
    ''' ControlBox is turned off before InitializeComponent, and the client-edge border of the MDI
    ''' area is removed right after it.
    ''' </summary>
    Public Sub New()
        Me.ControlBox = False
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        SetMdiClientBorder(False)
        'update form title
        SetWindowText(Me.Handle, "eyeShare Studio")
        Me.Icon = My.Resources.renvelin
        Me.VerticalScroll.Enabled = False
        Me.HorizontalScroll.Enabled = False

        ' Starts at the login page's size, a little taller, and is centred by hand on the primary
        ' screen's working area.
        Me.Size = New Size(LoginPage.Size)
        Me.Height = Me.Height + 23
        Me.RadTitleBar2.TitleBarElement.TitleBarFill.NumberOfColors = 2
        Me.RadTitleBar1.TitleBarElement.MaximizeButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        Me.RadTitleBar1.TitleBarElement.MinimizeButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        eyeShareEditionCheck()
        Public_Subs.GetInstallationPath()
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2
        Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2

        Me.RadTitleBar2.Visible = False
        Me.RadTitleBar1.Visible = True

        Me.RadApplicationMenu1.Image = Global.miviro.My.Resources.Resources.RenvelinIcon322.ToBitmap()
        Me.RadApplicationMenu1.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter

        Me.RadTitleBar1.TitleBarElement.Text = "eyeShare Studio"
        Me.RadTitleBar1.TitleBarElement.Caption = "eyeShare Studio"
        Me.RadTitleBar2.TitleBarElement.Text = ""

        Me.DashboardMenu.Image = Global.miviro.My.Resources.Resources.chart_32.ToBitmap()
        Me.OnLineHelpMenu.Image = Global.miviro.My.Resources.Resources.help32.ToBitmap()
        Me.OnLineTutorials.Image = Global.miviro.My.Resources.Resources.pro_video_cam_32.ToBitmap()
        Me.AboutMenu.Image = Global.miviro.My.Resources.Resources.BtnAbout.ToBitmap()
        Me.LicenseInfoMenu.Image = Global.miviro.My.Resources.Resources.certificate_32.ToBitmap()
        Me.ExitMenu.Image = Global.miviro.My.Resources.Resources.ExitBtn32.ToBitmap()

        CType(Me.RadTitleBar1.GetChildAt(0).GetChildAt(0), Primitives.FillPrimitive).NumberOfColors = 2
        Me.VerticalScroll.Enabled = False
        Me.HorizontalScroll.Enabled = False

        ' Registers a theme file stored beside the executing assembly so the application menu can
        ' use the "RenvelinGray" theme by name.
        Dim ts As ThemeSource = New ThemeSource()
        Dim rtm As RadThemeManager = New RadThemeManager()
        ts.StorageType = ThemeStorageType.FileName
        ts.ThemeLocation = Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "RenvelinGray.xml")
        rtm.LoadedThemes.AddRange(New ThemeSource() {ts})
        Me.RadApplicationMenu1.ThemeName = "RenvelinGray"
    End Sub

    'Login if first time of eyeshare services
    Public Function LoginFirstTime() As Boolean
        'Check if services and engine are started
        Dim found As Boolean = False
        ' Queries WMI for running processes; the name match is case-insensitive and partial.
        Dim colProcesses = GetObject("winmgmts://localhost").InstancesOf("win32_process")
        For Each objProcess In colProcesses
            If InStr(LCase(objProcess.name), LCase("eyeshare server")) Then
                found = True
                Exit For
            End If
        Next
        If Not found Then Return False

        Dim lic As String = ""
        Dim res As New SerializableDictionary
        Dim Conn As New SqlClient.SqlConnection
        Dim EngService As EngineServiceProxy = Nothing
        Try
            eyeShareServerIP = "127.0.0.1"
            EngService = EngineProxy.EngineProxy.GetEngineService(eyeShareServerIP, "11000")
            EngService.Open()
            'Set license
            lic = EngService.LicenseMode
            If lic <> "NoLicense" Then
                Return False
            End If
            'end Set license
            res("Type") = "Dashboard"
            res = EngService.GetModuleConfiguration(res)
            connectionstring = res("ConnectionString")
            Conn.ConnectionString = connectionstring
            ' Opened and closed straight away only to prove the connection string works; a failure
            ' throws into the Catch and yields False.
            Conn.Open()
            Conn.Close()
            productkey = EngService.GetProductKey
            ReadSystemSettings()
            'settings to do auto login
            LoggedInUserRule = 1
            LoggedInUserName = "Admin"
            LoggedInUserNumber = 1
            userrolename = "Admin"
            userrolenumber = 1
            userfirstname = "Admin"
            LoggedInUserSiteNumber = 0
            userlastname = "Admin"
        Catch ex As Exception
            Return False
        Finally
            ' The proxy is closed on every exit path, including the early Return False for a
            ' licensed mode.
            If EngService IsNot Nothing Then EngService.Close()
        End Try
        Return True
    End Function
#End Region

#Region "Form Maximize"

    ''' <summary>
    ''' Deletes the Maximize command from the window's system menu by its command id and redraws the
    ''' menu bar; RestoreSystemMenu brings it back by asking Windows to revert the menu to its
    ''' default copy.
    ''' </summary>
    Private Sub RemoveMaximizeSystemMenu()
        Dim systemMenuHandle As IntPtr = GetSystemMenu(Me.Handle, False)
        RemoveMenu(systemMenuHandle, SC_MAXIMIZE, MF_BYCOMMAND)
        Dim drawMenu As Long = DrawMenuBar(systemMenuHandle)
    End Sub

    Public Sub RestoreSystemMenu()
        GetSystemMenu(Me.Handle, True)
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case WM_HOTKEY
                If m.WParam.ToInt32() = FULLSCREEN_ID Then
                    ProcessFullScreenToggle()
                End If
            Case 70
                Me.SetMaximumSize(Me.IsInFullScreenMode)
        End Select
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Full-screen mode uses the whole bounds of the screen holding the window, otherwise the
    ''' working area, which leaves out the taskbar. IIf evaluates both sizes and returns Object,
    ''' hence the CType.
    ''' </summary>
    Private Function GetMaximumSize(ByVal forFullScreenMode As Boolean) As Size
        Dim ourScreen As Screen = Screen.FromHandle(Me.Handle)
        Return CType(IIf(forFullScreenMode, ourScreen.Bounds.Size, ourScreen.WorkingArea.Size), Size)
    End Function

    Private Sub SetMaximumSize(ByVal forFullScreenMode As Boolean)
        Dim newMax As Size = Me.GetMaximumSize(forFullScreenMode)
        ' Does nothing when the limit is unchanged or the window is minimized; otherwise the same
        ' limit is copied to every MDI child so maximized children match the parent.
        If Not Me.MaximumSize.Equals(newMax) AndAlso Not (Me.WindowState = FormWindowState.Minimized) Then
            Me.MaximumSize = newMax
            For Each mdiChild As Form In MyBase.MdiChildren
                mdiChild.MaximumSize = newMax
            Next
        End If
    End Sub

#End Region

#Region "Load Form"
    ''' <summary>
    ''' Stores this form in the shared LoaderForm field first, since LoadControls and other code
    ''' reach the window through it.
    ''' </summary>
    Private Sub Loader_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoaderForm = Me
        Me.RemoveMaximizeSystemMenu()
        If Not LoginFirstTime() Then
            Dim l As New LoginPage
            l.MdiParent = Me
            l.Dock = DockStyle.Fill
            l.Show()
        Else
            LoadControls()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the program should exit: after the user confirms (NotificationResult equal
    ''' to 2), it saves dashboard settings, writes the current page to tbl_settings, releases the
    ''' dashboard license and closes server communication. Cancelling returns False, while an
    ''' exception is logged and still returns True so the exit goes ahead.
    ''' </summary>
    Public Function CloseDashboard() As Boolean
        Try
            Dim notifyF As New Notification
            notifyF.LoadNotification(Notification.IsOKCancelEnum.OKAndCancel, Notification.MessageTypeEnum.MessageQuestion, "Are you sure you want to exit?", Notification.DialogModeEnum.ShowDialog, Me)
            If NotificationResult = 2 Then
                DashboardForm.SaveSettings()
                'save current page
                Database.ExecuteSQLStmt("update tbl_settings set value  = '" & Replace(eyeShareSettings._Page, "'", "''") & "' where name = 'Page'")
                Server.DashboardLicenseRemove(DashboardID, Me.ParentForm)
                Server.ServerCommunicateionClose()
                Return True
            End If
            Return False
        Catch ex As Exception
            writelog(2, "Unable to exit properly from the dashboard")
            Return True
        End Try
    End Function
    ''' <summary>
    ''' A True result ends the process with End; otherwise the close is cancelled and the window
    ''' stays open.
    ''' </summary>
    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.FormClosing
        UnregisterHotKey(Me.Handle, FULLSCREEN_ID)

        If CloseDashboard() Then
            End
        End If
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Finds the first MdiClient among the form's controls and sets or clears WS_EX_CLIENTEDGE in
    ''' its extended style; the width is then changed by one so the control is laid out again after
    ''' the style change.
    ''' </summary>
    Private Sub SetMdiClientBorder(ByVal showBorder As Boolean)
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is MdiClient Then
                Dim value As Integer = GetWindowLong(ctrl.Handle, GWL_EXSTYLE)
                If showBorder Then
                    value = value Or WS_EX_CLIENTEDGE
                Else
                    value = value And (Not WS_EX_CLIENTEDGE)
                End If
                SetWindowLong(ctrl.Handle, GWL_EXSTYLE, value)
                ctrl.Width = ctrl.Width + 1
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Hides the main window behind a wait form while the dashboard and management forms are
    ''' created as filling MDI children; DoEvents lets the wait form paint during the slow
    ''' construction. User roles 2 and 3, or a saved page of "1", open the dashboard first, any
    ''' other case opens management, and the window is then maximized and shown.
    ''' </summary>
    Public Sub LoadControls()
        Public_Subs.LoaderForm.Visible = False
        Dim loading As New LoadingWait
        loading.Show(Public_Subs.LoaderForm)
        Me.Update()
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor

        DashboardForm = New DashboardPage
        Application.DoEvents()
        Public_Subs.Management = New MainManagement
        DashboardForm.MdiParent = Me
        Public_Subs.Management.MdiParent = Me
        DashboardForm.Dock = DockStyle.Fill
        Public_Subs.Management.Dock = DockStyle.Fill
        Public_Subs.LoaderForm.MinimumSize = New Size(1024, 600)
        Me.ShowInTaskbar = True
        loading.Close()
        Me.Update()
        If LoggedInUserRule = 2 OrElse LoggedInUserRule = 3 OrElse eyeShareSettings._Page = "1" Then
            LoadDashboard()
        Else
            LoadManagement()
        End If
        Public_Subs.LoaderForm.WindowState = FormWindowState.Maximized
        Public_Subs.LoaderForm.Visible = True
        Cursor.Current = Cursors.Default
    End Sub

#Region "Load Dashboard & Management"

    ''' <summary>
    ''' On the first call the window is already hidden by LoadControls, so drawing is only suspended
    ''' on later switches. Hides management, shows the dashboard with the first title bar and sets
    ''' the caption.
    ''' </summary>
    Public Sub LoadDashboard()
        If Not FirstTimeLoading Then
            Me.SuspendDrawing()
        End If
        Public_Subs.Management.Hide()

        Me.RadTitleBar2.Visible = False
        Me.RadTitleBar1.Visible = True
        Me.ShowInTaskbar = True
        DashboardForm.show_dashboard()
        Me.RadTitleBar1.BringToFront()
        DashboardForm.Show()
        Me.RadTitleBar1.TitleBarElement.Text = "eyeShare Dashboard"
        Me.RadTitleBar1.TitleBarElement.Caption = "eyeShare Dashboard"
        SetWindowText(Me.Handle, "eyeShare Dashboard")
        Dim grid As eyeShareGrid.Grid
        ' The management grid, when one is stored in Panel2.Tag, stops refreshing automatically
        ' while the dashboard is in front.
        If Public_Subs.Management.SplitContainer1.Panel2.Tag IsNot Nothing Then
            grid = DirectCast(Public_Subs.Management.SplitContainer1.Panel2.Tag, eyeShareGrid.Grid)
            grid.DoAutomaticRefresh = False
        End If
        If Not FirstTimeLoading Then
            Me.ResumeDrawing()
        End If
        If FirstTimeLoading Then
            FirstTimeLoading = False
        End If
    End Sub

    Public Sub LoadManagement()
        ' Full screen is left before switching, so management always appears in normal or
        ' maximized mode.
        If Me.IsInFullScreenMode Then
            ProcessFullScreenToggle()
        End If
        Me.SuspendDrawing()

        Me.RadTitleBar2.Visible = True
        Me.RadTitleBar1.Visible = False
        Me.RadTitleBar2.BringToFront()
        Public_Subs.Management.Show()
        DashboardForm.Hide()
        If Public_Subs.Management.SplitContainer1.Panel2.Tag IsNot Nothing Then
            Dim reloadData As Boolean = False
            Dim grid As eyeShareGrid.Grid = DirectCast(Public_Subs.Management.SplitContainer1.Panel2.Tag, eyeShareGrid.Grid)
            ' Every stored grid reloads its data, but only schedule, module and active-log grids
            ' have automatic refresh turned back on.
            Select Case grid.GetType
                Case GetType(SchedulesControl), GetType(ModulesControl), GetType(ActiveLogsControl)
                    reloadData = True
            End Select
            grid.ReloadData("")

            If reloadData Then
                grid.DoAutomaticRefresh = True
            End If
        End If

        RadTitleBar1.Text = ""
        Me.NameLabel.Text = UserNameLabel()
        ' Users tied to a site (number above zero) get the site name appended to the label.
        If LoggedInUserSiteNumber > 0 Then
            Me.NameLabel.Text &= " (" & get_user_site(LoggedInUserNumber) & ")"
        End If
        Dim newTitle As String = "eyeShare Management Studio"
        SetWindowText(Me.Handle, newTitle)
        Me.ResumeDrawing()

    End Sub

    Private Sub DashboardMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DashboardMenu.Click
        LoadDashboard()
    End Sub

    Private Sub ExitMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenu.Click
        If CloseDashboard() Then
            End
        End If
    End Sub

    ''' <summary>
    ''' The About form is disposed after its modal display closes.
    ''' </summary>
    Private Sub AboutMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutMenu.Click
        Dim about As New Information
        about.ShowDialog(Me)
        about.Dispose()
    End Sub

    Private Sub LicenseMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenseInfoMenu.Click
        Dim frmLicense As New LicenseDetails
        frmLicense.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Opens the help address stored under OnlineHelpURL in TBL_Settings, or a built-in address
    ''' when the setting is empty; any error from the query or from starting the browser is ignored.
    ''' </summary>
    Private Sub OnlineHelpMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnLineHelpMenu.Click
        Try
            Dim FileName As String = ExecuteQuery("select Value from TBL_Settings where Name = 'OnlineHelpURL'", "Value")
            If Not String.IsNullOrEmpty(FileName) Then
                System.Diagnostics.Process.Start(FileName)
            Else
                System.Diagnostics.Process.Start("http://www.vendor.example/Support/UserGuide.html")
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Unlike help, nothing opens when the OnlineTutorials setting is empty; errors are ignored as
    ''' well.
    ''' </summary>
    Private Sub OnLineTutorials_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnLineTutorials.Click
        Try
            Dim FileName As String = ExecuteQuery("select Value from TBL_Settings where Name = 'OnlineTutorials'", "Value")
            If Not String.IsNullOrEmpty(FileName) Then
                System.Diagnostics.Process.Start(FileName)
            End If

        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Saves the size and state only outside full screen and outside a toggle, so PreviousSize
    ''' always holds the last normal layout.
    ''' </summary>
    Private Sub Windows_Resized(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not Me.IsInFullScreenMode AndAlso Me.RecordPreviousSize Then
            Me.PreviousSize = Me.Size
            Me.PreviousWindowState = Me.WindowState
        End If
    End Sub

    Private Sub Global_KeyPress(ByVal sender As Object, ByVal e As Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyValue = F11_KEY Then
            Dim z As Integer = 3
        End If
    End Sub

    ''' <summary>
    ''' Recording is suspended for the whole toggle so the resizes it triggers do not replace the
    ''' saved layout. Leaving full screen restores the saved state and size and shows the title bar
    ''' again. Entering sets the flag to True, raises the maximum to the screen bounds, sets Size to
    ''' the working-area size (Not True is False), then maximizes and hides the title bar.
    ''' </summary>
    Public Sub ProcessFullScreenToggle()
        Me.RecordPreviousSize = False
        If Me.IsInFullScreenMode Then
            'toggle off
            Me.IsInFullScreenMode = Not (Me.IsInFullScreenMode)
            Me.WindowState = PreviousWindowState
            Me.Size = PreviousSize
            Me.RadTitleBar1.Visible = True
            MyBase.UpdateBounds()
        Else
            'toggle on
            Me.IsInFullScreenMode = Not (Me.IsInFullScreenMode)
            Me.SetMaximumSize(Me.IsInFullScreenMode)
            Me.Size = Me.GetMaximumSize(Not (Me.IsInFullScreenMode))
            Me.WindowState = FormWindowState.Maximized
            MyBase.Invalidate()
            MyBase.UpdateBounds()
            Me.RadTitleBar1.Visible = False
        End If
        Me.RecordPreviousSize = True
    End Sub


    Private Sub BtnDashboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDashboard.Click
        LoaderForm.LoadDashboard()
    End Sub

#End Region

    ''' <summary>
    ''' The "Free" license mode disables both dashboard entry points, the menu item and the button;
    ''' any other mode enables them.
    ''' </summary>
    Public Sub eyeShareEditionCheck()
        If LicenseMode = "Free" Then
            DashboardMenu.Enabled = False
            BtnDashboard.Enabled = False
        Else
            DashboardMenu.Enabled = True
            BtnDashboard.Enabled = True
        End If
    End Sub

End Class
