Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Interop
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Namespace ICQA
Partial Class MainWindow
    ''' <summary>
    ''' One instance field per tool form. Each click handler below creates a form only when its
    ''' field is Nothing or the form is disposed, and the form's FormClosed handler sets the field
    ''' back to Nothing, so at most one copy of each tool is open.
    ''' </summary>
    Private adjustmentFormInstance As Form1 = Nothing
    Private adminFormInstance As AdminForm = Nothing
    Private storeLookupInstance As StoreLookupForm = Nothing
    Private cartonizeTFInstance As CartonizeTFForm = Nothing
    Private lpnAuditInstance As LPNAuditForm = Nothing

    ''' <summary>
    ''' These settings are read when the window is constructed. CheckForUpdates declares a local
    ''' currentVersion that shadows this field and reads My.Settings.AppVersion again.
    ''' </summary>
    Private currentVersion As String = My.Settings.AppVersion
    Private UpdateFileUrl As String = My.Settings.UpdateExeUrl
    Private latestVersionUrl As String = My.Settings.LatestVersionUrl
    ''' <summary>
    ''' EnumWindows walks every top-level window and calls the supplied callback for each one.
    ''' FindExcelWindowByProcessAndFile uses it to locate a workbook window.
    ''' </summary>
    <DllImport("user32.dll")>
    Private Shared Function EnumWindows(ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' The enumeration callback returns True to keep enumerating and False to stop at the current
    ''' window.
    ''' </summary>
    Private Delegate Function EnumWindowsProc(hWnd As IntPtr, lParam As IntPtr) As Boolean

    <DllImport("user32.dll")>
    Private Shared Function GetWindowThreadProcessId(ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
    End Function

    ''' <summary>
    ''' GetWindowText copies up to nMaxCount characters of a window's title into the StringBuilder.
    ''' Unicode marshalling keeps non-ASCII file names intact.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Unicode)>
    Private Shared Function GetWindowText(ByVal hWnd As IntPtr, ByVal lpString As System.Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
    End Function

    <DllImport("user32.dll")>
    Private Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function

    ''' <summary>
    ''' Ctrl+Shift+D opens the debug settings dialog modally after a password prompt. Both modifier
    ''' bits must be set, and other modifiers are not excluded.
    ''' </summary>
    Private Sub MainWindow_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control AndAlso (Keyboard.Modifiers And ModifierKeys.Shift) = ModifierKeys.Shift AndAlso e.Key = Key.D Then
            ' InputBox returns an empty string when the user cancels or leaves the box blank.
            ' Because of that, the ElseIf below shows no error for a cancel.
            Dim enteredPassword As String = InputBox("Enter admin password:", "Access Restricted", "")
            If enteredPassword = "<ADMIN_PASSWORD>" Then
                Dim debugForm As New frmDebugSettings()
                debugForm.ShowDialog()
            ElseIf enteredPassword <> "" Then
                System.Windows.Forms.MessageBox.Show("Incorrect password.", "Access Denied")
            End If
            ' The key is marked handled whether or not the password matched, so the shortcut never
            ' reaches controls inside the window.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This runs from MainWindow_Loaded. It downloads a version string, compares it with the
    ''' configured AppVersion, and, if the user agrees, downloads the new executable beside the
    ''' running one. It then hands over to a batch script and closes this window.
    ''' </summary>
    Public Sub CheckForUpdates()
        ' Ensure TLS 1.2 is used for HTTPS connection
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

        Try
            Using client As New System.Net.WebClient()
                ' Trim strips the trailing newline a text file usually carries, so a file
                ' containing "1.2.0" followed by a newline still parses. A network failure here is
                ' caught by the outer Catch and reported as a failed update check.
                Dim latestVersionString As String = client.DownloadString(latestVersionUrl).Trim()
                Dim latestVersion As Version = Nothing
                Dim currentVersion As Version

                ' Defensive check for version parsing
                Try
                    ' System.Version accepts two to four numeric components such as "1.4.2". Any
                    ' other text makes the method exit silently with no message.
                    latestVersion = New Version(latestVersionString)
                Catch ex As Exception
                    Exit Sub
                End Try

                ' A malformed AppVersion setting throws here. The outer Catch then reports it as
                ' an update-check failure.
                currentVersion = New Version(My.Settings.AppVersion)

                ' Version compares component by component, so 1.10 is newer than 1.9 even though a
                ' string comparison would order them the other way.
                If latestVersion > currentVersion Then
                    Dim result = System.Windows.Forms.MessageBox.Show(
                    "A new version is available: " & latestVersion.ToString() & vbCrLf &
                    "You are running version " & currentVersion.ToString() & "." & vbCrLf & vbCrLf &
                    "Would you like to download and install the latest update now?",
                    "Update Available",
                    System.Windows.Forms.MessageBoxButtons.YesNo,
                    System.Windows.Forms.MessageBoxIcon.Information)

                    If result = System.Windows.Forms.DialogResult.Yes Then
                        ' The new file is saved as the current path plus ".new", because Windows
                        ' will not let a running executable be overwritten. The script swaps the
                        ' files after this process exits.
                        Dim exePath As String = System.Diagnostics.Process.GetCurrentProcess().MainModule.FileName
                        Try
                            client.DownloadFile(UpdateFileUrl, exePath & ".new")
                            System.Windows.Forms.MessageBox.Show("Download complete! Click OK to finish installing the update.", "Update Downloaded")
                            ' The script must start before Close so it is already waiting while
                            ' this process shuts down.
                            CreateUpdateScriptAndRun(exePath)
                            Me.Close()
                        Catch ex As Exception
                            System.Windows.Forms.MessageBox.Show("Download failed: " & ex.Message)
                        End Try
                    End If
                Else

                End If
            End Using
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Update check failed: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This writes and launches update_me.bat in the executable's folder. The script waits 2
    ''' seconds for this process to exit, then deletes the old exe and renames the ".new" file to
    ''' the original file name. It then restarts the program and finally deletes itself.
    ''' </summary>
    Private Sub CreateUpdateScriptAndRun(ByVal currentExePath As String)
        Dim batPath As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(currentExePath), "update_me.bat")
        ' Quotes are doubled because paths may contain spaces. rename takes only a bare file name
        ' as its second argument, hence GetFileName. start needs the empty "" title argument,
        ' because otherwise it treats the first quoted argument as a window title. %~f0 expands to
        ' the script's own full path.
        Dim batCmds As String = "@echo off" & vbCrLf &
                            "timeout /t 2 > nul" & vbCrLf &
                            "del """ & currentExePath & """ > nul" & vbCrLf &
                            "rename """ & currentExePath & ".new"" """ & System.IO.Path.GetFileName(currentExePath) & """" & vbCrLf &
                            "start """" """ & currentExePath & """" & vbCrLf &
                            "del ""%~f0"" & exit" & vbCrLf

        System.IO.File.WriteAllText(batPath, batCmds)
        ' The script runs with a hidden window, so the user sees only the program restarting.
        System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(batPath) With {.WindowStyle = ProcessWindowStyle.Hidden})
    End Sub

    ''' <summary>
    ''' The window is docked to the left edge and centred vertically on the primary screen. For
    ''' example, a 1080-high screen and a 400-high window give Top = 340. hideTimer is created here,
    ''' and the mouse handlers added below all depend on it existing.
    ''' </summary>
    Public Sub Window_Loaded(sender As Object, e As RoutedEventArgs)

        Me.Left = 0
        Me.Top = (SystemParameters.PrimaryScreenHeight - Me.Height) / 2

        Me.Topmost = True

        ' After the mouse leaves, 2.5 seconds pass before HideTimer_Tick decides whether to
        ' collapse the window.
        hideTimer = New DispatcherTimer With {
            .Interval = TimeSpan.FromSeconds(2.5)
        }
        AddHandler hideTimer.Tick, AddressOf HideTimer_Tick
        AddHandler Me.LocationChanged, AddressOf Window_LocationChanged
        AddHandler Me.MouseEnter, AddressOf Window_MouseEnter
        AddHandler Me.MouseLeave, AddressOf Window_MouseLeave
        AddHandler Me.MouseLeftButtonDown, AddressOf Window_MouseLeftButtonDown
        AddHandler Me.MouseLeftButtonUp, AddressOf Window_MouseLeftButtonUp
        AddHandler Me.MouseMove, AddressOf Window_MouseMove
        ' Animations are built here because layout has run by Loaded, so MainPanel.ActualHeight is
        ' normally available.
        SetupAnimations()
    End Sub

    ''' <summary>
    ''' This returns the first top-level window owned by processId whose title contains fileName,
    ''' ignoring case, or IntPtr.Zero if none matches. Excel puts the workbook name in its window
    ''' title, which is what the match relies on.
    ''' </summary>
    Private Function FindExcelWindowByProcessAndFile(ByVal processId As Integer, ByVal fileName As String) As IntPtr
        Dim targetHwnd As IntPtr = IntPtr.Zero
        EnumWindows(Function(hWnd, lParam)
                        Dim pid As Integer = 0
                        GetWindowThreadProcessId(hWnd, pid)
                        If pid = processId Then
                            Dim windowTitle As New System.Text.StringBuilder(512)
                            GetWindowText(hWnd, windowTitle, windowTitle.Capacity)
                            Dim titleText = windowTitle.ToString()
                            ' A substring match is used because the title also contains text other
                            ' than the file name.
                            If titleText.IndexOf(fileName, StringComparison.OrdinalIgnoreCase) >= 0 Then
                                targetHwnd = hWnd
                                ' Returning False stops EnumWindows after the first match. The
                                ' captured targetHwnd then carries the result out of the lambda.
                                Return False
                            End If
                        End If
                        Return True
                    End Function, IntPtr.Zero)
        Return targetHwnd
    End Function

    ''' <summary>
    ''' GWL_STYLE selects the window style word in Get/SetWindowLong. WS_SIZEBOX is the
    ''' resizable-border bit, which Concatenate_Click clears.
    ''' </summary>
    Private Const GWL_STYLE As Integer = -16
    Private Const WS_SIZEBOX As Integer = &H40000

    <DllImport("user32.dll")>
    Private Shared Function SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    End Function

    <DllImport("user32.dll")>
    Private Shared Function GetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
    End Function

    <DllImport("user32.dll")>
    Private Shared Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As UInteger) As Boolean
    End Function
    ''' <summary>
    ''' SW_RESTORE un-minimizes or un-maximizes a window. The SWP flags control what SetWindowPos
    ''' changes.
    ''' </summary>
    Private Const SW_RESTORE As Integer = 9
    Private Const SWP_NOMOVE As UInteger = &H2
    Private Const SWP_NOZORDER As UInteger = &H4
    Private Const SWP_NOACTIVATE As UInteger = &H10
    Private Const SWP_SHOWWINDOW As UInteger = &H40

    ''' <summary>
    ''' Collapse state. The window shrinks to a strip 30 high for the panel and 42 for the border,
    ''' which keeps the same 12-unit border margin used when expanded. isCollapsed guards against
    ''' replaying a storyboard.
    ''' </summary>
    Private hideTimer As DispatcherTimer
    Private collapseStoryboard As Storyboard
    Private expandStoryboard As Storyboard
    Private Const CollapsedHeight As Double = 30
    Private Const AnimationDuration As Double = 0.32
    Private isCollapsed As Boolean = False
    ''' <summary>
    ''' isExpandedManually is set when a click expands the window and cleared when the timer
    ''' collapses it.
    ''' </summary>
    Private isExpandedManually As Boolean = False
    Private quickLinksWindow As LinksWindow = Nothing
    ''' <summary>
    ''' linksOnRight records which side of this window the links window, and the Excel window from
    ''' Concatenate_Click, should sit on. It is updated both by moves and by PositionLinksWindow.
    ''' </summary>
    Private linksOnRight As Boolean = True
    Private isMouseOverWindow As Boolean = False
    ''' <summary>
    ''' Only the most recently launched Excel process is kept. MainWindow_Closed asks it to close.
    ''' </summary>
    Private concatenateProcess As Process = Nothing

    ''' <summary>
    ''' This builds two storyboards, each animating MainPanel and MainBorder heights together over
    ''' 0.32 s with cubic ease. The expanded height is captured once here. If the panel has not been
    ''' laid out yet (height 0), it is measured with unlimited space to get its natural height.
    ''' </summary>
    Public Sub SetupAnimations()
        Dim expandedHeight As Double = MainPanel.ActualHeight
        If expandedHeight = 0 Then
            MainPanel.Measure(New Size(Double.PositiveInfinity, Double.PositiveInfinity))
            expandedHeight = MainPanel.DesiredSize.Height
        End If

        collapseStoryboard = New Storyboard()
        expandStoryboard = New Storyboard()

        ' Collapse Animation
        Dim collapseAnim1 As New DoubleAnimation With {
            .To = CollapsedHeight,
            .Duration = TimeSpan.FromSeconds(AnimationDuration),
            .EasingFunction = New CubicEase With {.EasingMode = EasingMode.EaseInOut}
        }
        Storyboard.SetTarget(collapseAnim1, MainPanel)
        Storyboard.SetTargetProperty(collapseAnim1, New PropertyPath("Height"))
        collapseStoryboard.Children.Add(collapseAnim1)

        ' 42 is CollapsedHeight plus the same 12-unit border margin the expand animation uses.
        Dim collapseAnim2 As New DoubleAnimation With {
            .To = 42,
            .Duration = TimeSpan.FromSeconds(AnimationDuration),
            .EasingFunction = New CubicEase With {.EasingMode = EasingMode.EaseInOut}
        }
        Storyboard.SetTarget(collapseAnim2, MainBorder)
        Storyboard.SetTargetProperty(collapseAnim2, New PropertyPath("Height"))
        collapseStoryboard.Children.Add(collapseAnim2)

        ' Expand Animation
        Dim expandAnim1 As New DoubleAnimation With {
            .To = expandedHeight,
            .Duration = TimeSpan.FromSeconds(AnimationDuration),
            .EasingFunction = New CubicEase With {.EasingMode = EasingMode.EaseInOut}
        }
        Storyboard.SetTarget(expandAnim1, MainPanel)
        Storyboard.SetTargetProperty(expandAnim1, New PropertyPath("Height"))
        expandStoryboard.Children.Add(expandAnim1)

        ' The border stays 12 units taller than the panel; for example, a 300-high panel gives a
        ' 312-high border.
        Dim expandAnim2 As New DoubleAnimation With {
            .To = expandedHeight + 12,
            .Duration = TimeSpan.FromSeconds(AnimationDuration),
            .EasingFunction = New CubicEase With {.EasingMode = EasingMode.EaseInOut}
        }
        Storyboard.SetTarget(expandAnim2, MainBorder)
        Storyboard.SetTargetProperty(expandAnim2, New PropertyPath("Height"))
        expandStoryboard.Children.Add(expandAnim2)

        ' Set initial heights
        MainPanel.Height = expandedHeight
        ' Explicit heights replace Auto, giving the animations a numeric starting value to
        ' interpolate from.
        MainBorder.Height = expandedHeight + 12
    End Sub

    ''' <summary>
    ''' Cursor.Position is in screen pixels, and IsCursorOverWindow converts it. The timer is
    ''' stopped in both branches, so collapse happens only if the cursor is outside both windows at
    ''' this one tick. Otherwise nothing happens until the next MouseLeave restarts the timer.
    ''' </summary>
    Public Sub HideTimer_Tick(sender As Object, e As EventArgs)
        Dim currentCursor = System.Windows.Forms.Cursor.Position

        ' Check if the mouse is over the main window
        Dim isOverMainWindow As Boolean = IsCursorOverWindow(Me, currentCursor)

        ' Check if the mouse is over the links window
        Dim isOverLinks As Boolean = False
        ' The links window is checked only while visible, because converting coordinates needs a
        ' shown window.
        If quickLinksWindow IsNot Nothing AndAlso quickLinksWindow.IsVisible Then
            isOverLinks = IsCursorOverWindow(quickLinksWindow, currentCursor)
        End If

        ' Only hide (collapse) if the mouse is NOT over either window
        If Not (isOverMainWindow OrElse isOverLinks) Then
            ' Opacity drops to 0.8 even when the window is already collapsed.
            Me.Opacity = 0.8
            If Not isCollapsed Then
                collapseStoryboard.Begin()
                isCollapsed = True
            End If
            hideTimer.Stop()
            isExpandedManually = False
        Else
            ' Mouse is over one of the windows, so do NOT hide (collapse)
            hideTimer.Stop()
        End If
    End Sub

    ''' <summary>
    ''' This clamps the window so at least 20 units stay on the virtual screen. For example, with
    ''' the virtual screen starting at 0 and a window 300 wide, Left cannot go below -280. It then
    ''' chooses the side for the links window and repositions it.
    ''' </summary>
    Public Sub Window_LocationChanged(sender As Object, e As EventArgs)
        Dim screenLeft = SystemParameters.VirtualScreenLeft
        Dim screenTop = SystemParameters.VirtualScreenTop
        Dim screenWidth = SystemParameters.VirtualScreenWidth
        Dim screenHeight = SystemParameters.VirtualScreenHeight

        Dim windowWidth = Me.ActualWidth
        Dim windowHeight = Me.ActualHeight

        Dim visibleAreaMargin As Double = 20
        Dim minLeft = screenLeft - (windowWidth - visibleAreaMargin)
        Dim maxLeft = screenLeft + screenWidth - visibleAreaMargin
        Dim minTop = screenTop - (windowHeight - visibleAreaMargin)
        Dim maxTop = screenTop + screenHeight - visibleAreaMargin

        If Me.Left < minLeft Then Me.Left = minLeft
        If Me.Left > maxLeft Then Me.Left = maxLeft
        If Me.Top < minTop Then Me.Top = minTop
        If Me.Top > maxTop Then Me.Top = maxTop

        Dim screenWidthPrimary = SystemParameters.PrimaryScreenWidth
        Dim linksWidth As Double = If(quickLinksWindow IsNot Nothing, quickLinksWindow.Width, 0.0)
        ' For example, with a primary width of 1920, Left 1500, a window 300 wide and links 250
        ' wide, the sum is 2050 > 1920, so the links go left. Between the two thresholds, the
        ' previous side is kept.
        If Me.Left + Me.ActualWidth + linksWidth > screenWidthPrimary Then
            linksOnRight = False
        ElseIf Me.Left < linksWidth Then
            linksOnRight = True
        End If

        PositionLinksWindow()
    End Sub

    ''' <summary>
    ''' This returns the overlap area of two rectangles in pixels, or 0 when they do not overlap.
    ''' For example, (0,0,10,10) and (5,5,10,10) overlap 5 by 5, giving 25.
    ''' </summary>
    Private Function RectangleIntersection(r1 As System.Drawing.Rectangle, r2 As System.Drawing.Rectangle) As Integer
        Dim overlapWidth = Math.Max(0, Math.Min(r1.Right, r2.Right) - Math.Max(r1.Left, r2.Left))
        Dim overlapHeight = Math.Max(0, Math.Min(r1.Bottom, r2.Bottom) - Math.Max(r1.Top, r2.Top))
        Return overlapWidth * overlapHeight
    End Function

    ''' <summary>
    ''' Entering the window cancels any pending collapse and restores full opacity. It does not
    ''' expand a collapsed window; only a click does that.
    ''' </summary>
    Private Sub Window_MouseEnter(sender As Object, e As MouseEventArgs)
        isMouseOverWindow = True
        Me.Opacity = 1.0
        If hideTimer.IsEnabled Then
            hideTimer.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Leaving starts the 2.5-second countdown to HideTimer_Tick.
    ''' </summary>
    Private Sub Window_MouseLeave(sender As Object, e As MouseEventArgs)
        isMouseOverWindow = False
        hideTimer.Start()
    End Sub


    ''' <summary>
    ''' Click-versus-drag tracking for the collapsed strip. The press position is recorded relative
    ''' to the window, and movement beyond DRAG_THRESHOLD units on either axis counts as a drag.
    ''' </summary>
    Private mouseDownPos As Point
    Private mouseIsDown As Boolean = False
    Private Const DRAG_THRESHOLD As Double = 4
    ''' <summary>
    ''' When collapsed, the mouse is captured so MouseMove and MouseUp can decide between a drag and
    ''' a click. When expanded, the window drags at once. DragMove returns only after the button is
    ''' released, so the links window is repositioned at the final spot.
    ''' </summary>
    Private Sub Window_MouseLeftButtonDown(sender As Object, e As Input.MouseButtonEventArgs)
        If isCollapsed Then
            mouseDownPos = e.GetPosition(Me)
            mouseIsDown = True
            Me.CaptureMouse()
        Else
            ' DragMove throws if the left button is not down, hence this check.
            If e.LeftButton = Input.MouseButtonState.Pressed Then
                Me.DragMove()
                PositionLinksWindow()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A release within 4 units of the press on both axes counts as a click and expands the window.
    ''' For example, a press at (10,10) and release at (12,13) give dx 2 and dy 3, so the window
    ''' expands.
    ''' </summary>
    Private Sub Window_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs)
        If isCollapsed AndAlso mouseIsDown Then
            Me.ReleaseMouseCapture()
            mouseIsDown = False

            ' Mouse.GetPosition is used because the window still held capture until the release
            ' just above.
            Dim pos As Point = Mouse.GetPosition(Me)
            Dim dx As Double = Math.Abs(pos.X - mouseDownPos.X)
            Dim dy As Double = Math.Abs(pos.Y - mouseDownPos.Y)

            If dx < DRAG_THRESHOLD AndAlso dy < DRAG_THRESHOLD Then
                expandStoryboard.Begin()
                isCollapsed = False
                isExpandedManually = True
                Me.Opacity = 1.0
                If hideTimer.IsEnabled Then hideTimer.Stop()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Once movement exceeds the threshold, capture is released and a native drag starts.
    ''' mouseIsDown is cleared so the later button-up is not taken as a click. A movement of exactly
    ''' 4 on an axis neither starts a drag here nor counts as a click on release.
    ''' </summary>
    Private Sub Window_MouseMove(sender As Object, e As Input.MouseEventArgs)
        If isCollapsed AndAlso mouseIsDown AndAlso e.LeftButton = Input.MouseButtonState.Pressed Then
            Dim pos As Point = e.GetPosition(Me)
            Dim dx As Double = Math.Abs(pos.X - mouseDownPos.X)
            Dim dy As Double = Math.Abs(pos.Y - mouseDownPos.Y)
            If dx > DRAG_THRESHOLD OrElse dy > DRAG_THRESHOLD Then
                mouseIsDown = False
                Me.ReleaseMouseCapture()
                Try
                    ' DragMove throws InvalidOperationException if the button was released
                    ' meanwhile, so that case is ignored.
                    Me.DragMove()
                Catch
                End Try
            End If
        End If
        ' When the pointer is within 4 units of the left edge, the window is shown fully opaque.
        If e.GetPosition(Me).X <= 4 Then Me.Opacity = 1.0
    End Sub



    ''' <summary>
    ''' TransformFromDevice scales pixels to device-independent units. At 150% scaling, pixel 300
    ''' becomes 200. Bounds are inclusive on all four sides. The window must be shown, or
    ''' PresentationSource.FromVisual yields Nothing.
    ''' </summary>
    Public Function IsCursorOverWindow(win As Window, screenPos As Drawing.Point) As Boolean
        ' The cursor position is in device pixels and the window bounds in device-independent units.
        Dim pos As Point = PresentationSource.FromVisual(win).CompositionTarget.TransformFromDevice.Transform(New Point(screenPos.X, screenPos.Y))
        Dim winLeft = win.Left
        Dim winTop = win.Top
        Dim right = winLeft + win.ActualWidth
        Dim bottom = winTop + win.ActualHeight
        Return (pos.X >= winLeft AndAlso pos.X <= right AndAlso
            pos.Y >= winTop AndAlso pos.Y <= bottom)
    End Function

    ''' <summary>
    ''' Closing raises MainWindow_Closed, which asks the Excel helper to close.
    ''' </summary>
    Public Sub Exit_Click(sender As Object, e As RoutedEventArgs)

        Close()
    End Sub

    ''' <summary>
    ''' This opens the adjustment form or brings the existing one forward. It is placed 100 pixels
    ''' in from the top-left of the working area of the screen holding this window; a working area
    ''' starting at (1920,0) puts it at (2020,100). A minimized form is restored before activation.
    ''' </summary>
    Public Sub AdjustmentForm_Click(sender As Object, e As RoutedEventArgs)
        If adjustmentFormInstance Is Nothing OrElse adjustmentFormInstance.IsDisposed Then
            adjustmentFormInstance = New Form1()
            adjustmentFormInstance.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Dim currentScreen = System.Windows.Forms.Screen.FromHandle(New Interop.WindowInteropHelper(Me).Handle)
            adjustmentFormInstance.Location = New System.Drawing.Point(currentScreen.WorkingArea.Left + 100, currentScreen.WorkingArea.Top + 100)
            adjustmentFormInstance.Show()
            AddHandler adjustmentFormInstance.FormClosed, Sub() adjustmentFormInstance = Nothing
        Else
            If adjustmentFormInstance.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
                adjustmentFormInstance.WindowState = System.Windows.Forms.FormWindowState.Normal
            End If
            adjustmentFormInstance.BringToFront()
            adjustmentFormInstance.Activate()
        End If

    End Sub

    ''' <summary>
    ''' Same single-instance pattern as AdjustmentForm_Click, applied to the admin form.
    ''' </summary>
    Public Sub Admin_Click(sender As Object, e As RoutedEventArgs)
        If adminFormInstance Is Nothing OrElse adminFormInstance.IsDisposed Then
            adminFormInstance = New AdminForm()
            adminFormInstance.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Dim currentScreen = System.Windows.Forms.Screen.FromHandle(New Interop.WindowInteropHelper(Me).Handle)
            adminFormInstance.Location = New System.Drawing.Point(currentScreen.WorkingArea.Left + 100, currentScreen.WorkingArea.Top + 100)
            adminFormInstance.Show()
            AddHandler adminFormInstance.FormClosed, Sub() adminFormInstance = Nothing
        Else
            If adminFormInstance.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
                adminFormInstance.WindowState = System.Windows.Forms.FormWindowState.Normal
            End If
            adminFormInstance.BringToFront()
            adminFormInstance.Activate()
        End If

    End Sub

    ''' <summary>
    ''' This writes the embedded workbook to a temp .xlsm with a GUID in its name, so each launch
    ''' has a distinct file and a unique title to search for. It opens the file in Excel, then fixes
    ''' the workbook window at 465 by 750 beside this window. The size border is removed, and the
    ''' window is kept inside the current screen's working area.
    ''' </summary>
    Public Sub Concatenate_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim tempPath = IO.Path.Combine(IO.Path.GetTempPath(), "Concatenate_" & Guid.NewGuid().ToString() & ".xlsm")
            IO.File.WriteAllBytes(tempPath, My.Resources.ConcatenateTemplate)

            Dim proc As New Process()
            proc.StartInfo.FileName = "excel.exe"
            proc.StartInfo.Arguments = """" & tempPath & """"
            proc.EnableRaisingEvents = True
            proc.Start()
            ' Besides WaitForInputIdle, a 1-second pause gives Excel time to title the workbook
            ' window. If no window is found, Excel keeps its own placement and no error is shown.
            proc.WaitForInputIdle()
            concatenateProcess = proc
            System.Threading.Thread.Sleep(1000)

            Dim fileName = IO.Path.GetFileName(tempPath)
            Dim hwnd As IntPtr = FindExcelWindowByProcessAndFile(proc.Id, fileName)
            If hwnd <> IntPtr.Zero Then
                ShowWindow(hwnd, SW_RESTORE)
                Dim styleBits = GetWindowLong(hwnd, GWL_STYLE)
                ' And Not clears only the resize-border bit and leaves the other style bits
                ' unchanged.
                styleBits = styleBits And Not WS_SIZEBOX
                SetWindowLong(hwnd, GWL_STYLE, styleBits)

                Dim newWidth As Integer = 465
                Dim newHeight As Integer = 750


                Dim xPos As Integer = CInt(Me.Left)
                Dim yPos As Integer = CInt(Me.Top)
                Dim ww As Integer = CInt(Me.ActualWidth)


                Dim excelX As Integer
                ' The Excel window follows the links side. With this window at Left 0 and 200 wide
                ' it goes to X 200; on the left of a window at 1500 it goes to 1500 − 465 = 1035.
                If linksOnRight Then
                    excelX = xPos + ww
                Else
                    excelX = xPos - newWidth
                End If


                Dim currentScreen = System.Windows.Forms.Screen.FromHandle(New Interop.WindowInteropHelper(Me).Handle)


                Dim minX As Integer = currentScreen.WorkingArea.Left
                Dim minY As Integer = currentScreen.WorkingArea.Top
                Dim maxX As Integer = currentScreen.WorkingArea.Right
                Dim maxY As Integer = currentScreen.WorkingArea.Bottom

                ' The right edge is clamped first and the left edge after, so the left edge wins
                ' when the working area is narrower than 465.
                If excelX + newWidth > maxX Then
                    excelX = maxX - newWidth
                End If


                If excelX < minX Then excelX = minX

                Dim excelY As Integer = yPos
                ' Vertically, the Excel window starts level with this window's top, is pulled up
                ' if its bottom would pass the working area, then kept below the top.
                If excelY + newHeight > maxY Then excelY = maxY - newHeight
                If excelY < minY Then excelY = minY

                ' SWP_NOZORDER makes the zero hWndInsertAfter irrelevant. SWP_NOACTIVATE leaves
                ' focus where it was.
                SetWindowPos(hwnd, IntPtr.Zero, excelX, excelY, newWidth, newHeight, SWP_NOZORDER Or SWP_NOACTIVATE Or SWP_SHOWWINDOW)

            End If
        Catch ex As Exception
            ' Any failure while writing the temp file, starting Excel or placing its window ends
            ' here with a message.
            System.Windows.Forms.MessageBox.Show("Failed to open Excel: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same single-instance pattern as AdjustmentForm_Click, applied to the store lookup form.
    ''' </summary>
    Public Sub Storelookup_click(sender As Object, e As RoutedEventArgs)
        If storeLookupInstance Is Nothing OrElse storeLookupInstance.IsDisposed Then
            storeLookupInstance = New StoreLookupForm()
            storeLookupInstance.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Dim currentScreen = System.Windows.Forms.Screen.FromHandle(New Interop.WindowInteropHelper(Me).Handle)
            storeLookupInstance.Location = New System.Drawing.Point(currentScreen.WorkingArea.Left + 100, currentScreen.WorkingArea.Top + 100)

            storeLookupInstance.Show()
            AddHandler storeLookupInstance.FormClosed, Sub() storeLookupInstance = Nothing
        Else
            If storeLookupInstance.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
                storeLookupInstance.WindowState = System.Windows.Forms.FormWindowState.Normal
            End If
            storeLookupInstance.BringToFront()
            storeLookupInstance.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Same single-instance pattern, applied to the cartonize form.
    ''' </summary>
    Public Sub CartonizeTF_click(sender As Object, e As RoutedEventArgs)
        If cartonizeTFInstance Is Nothing OrElse cartonizeTFInstance.IsDisposed Then
            cartonizeTFInstance = New CartonizeTFForm()
            cartonizeTFInstance.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Dim currentScreen = System.Windows.Forms.Screen.FromHandle(New System.Windows.Interop.WindowInteropHelper(Me).Handle)
            cartonizeTFInstance.Location = New System.Drawing.Point(currentScreen.WorkingArea.Left + 100, currentScreen.WorkingArea.Top + 100)

            cartonizeTFInstance.Show()
            AddHandler cartonizeTFInstance.FormClosed, Sub() cartonizeTFInstance = Nothing
        Else
            If cartonizeTFInstance.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
                cartonizeTFInstance.WindowState = System.Windows.Forms.FormWindowState.Normal
            End If
            cartonizeTFInstance.BringToFront()
            cartonizeTFInstance.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Same single-instance pattern, applied to the LPN audit form.
    ''' </summary>
    Public Sub LPNAudit_click(sender As Object, e As RoutedEventArgs)
        If lpnAuditInstance Is Nothing OrElse lpnAuditInstance.IsDisposed Then
            lpnAuditInstance = New LPNAuditForm()
            lpnAuditInstance.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Dim currentScreen = System.Windows.Forms.Screen.FromHandle(New System.Windows.Interop.WindowInteropHelper(Me).Handle)
            lpnAuditInstance.Location = New System.Drawing.Point(currentScreen.WorkingArea.Left + 100, currentScreen.WorkingArea.Top + 100)

            lpnAuditInstance.Show()
            AddHandler lpnAuditInstance.FormClosed, Sub() lpnAuditInstance = Nothing
        Else
            If lpnAuditInstance.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
                lpnAuditInstance.WindowState = System.Windows.Forms.FormWindowState.Normal
            End If
            lpnAuditInstance.BringToFront()
            lpnAuditInstance.Activate()
        End If
    End Sub

    ''' <summary>
    ''' A hidden or absent links window is replaced with a new instance, positioned before Show so
    ''' it appears in place. A visible one only receives focus.
    ''' </summary>
    Public Sub QuickLinks_Click(sender As Object, e As RoutedEventArgs)
        If quickLinksWindow Is Nothing OrElse Not quickLinksWindow.IsVisible Then
            quickLinksWindow = New LinksWindow()
            PositionLinksWindow()
            quickLinksWindow.Show()
        Else
            quickLinksWindow.Focus()
        End If
    End Sub

    ''' <summary>
    ''' This places the links window flush against the current side of this window, top-aligned with
    ''' it. It flips sides if it would leave the primary screen horizontally and clamps it
    ''' vertically within the primary screen height. Nothing happens if no links window exists.
    ''' </summary>
    Public Sub PositionLinksWindow()
        If quickLinksWindow Is Nothing Then Exit Sub

        Dim screenWidthPrimary As Double = SystemParameters.PrimaryScreenWidth
        Dim screenHeightPrimary As Double = SystemParameters.PrimaryScreenHeight

        Dim iraLeft As Double = Me.Left
        Dim iraTop As Double = Me.Top
        Dim iraWidth As Double = Me.ActualWidth
        Dim iraHeight As Double = Me.ActualHeight

        Dim linksWidth As Double = quickLinksWindow.Width
        Dim linksHeight As Double = quickLinksWindow.Height

        Dim linksLeft As Double
        Dim linksTop As Double = iraTop

        If linksOnRight Then
            linksLeft = iraLeft + iraWidth
            ' For example, with this window at Left 1700 and 200 wide, links 300 wide and a
            ' primary width of 1920: 1900 + 300 > 1920, so the links flip to Left 1400.
            If linksLeft + linksWidth > screenWidthPrimary Then
                linksOnRight = False
                linksLeft = iraLeft - linksWidth
            End If
        Else
            linksLeft = iraLeft - linksWidth
            ' After flipping back to the right, the right edge is not rechecked.
            If linksLeft < 0 Then
                linksOnRight = True
                linksLeft = iraLeft + iraWidth
            End If
        End If

        ' For example, with Top 900, links 300 high and a screen 1080 high: 1200 > 1080, so Top
        ' becomes 780.
        If linksTop + linksHeight > screenHeightPrimary Then
            linksTop = screenHeightPrimary - linksHeight
        ElseIf linksTop < 0 Then
            linksTop = 0
        End If
        quickLinksWindow.Left = linksLeft
        quickLinksWindow.Top = linksTop
    End Sub

    ''' <summary>
    ''' CloseMainWindow sends Excel a close request rather than killing it, so Excel may still
    ''' prompt about the workbook. Errors are ignored so shutdown continues.
    ''' </summary>
    Private Sub MainWindow_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        Try
            If concatenateProcess IsNot Nothing AndAlso Not concatenateProcess.HasExited Then
                concatenateProcess.CloseMainWindow()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The update check runs synchronously on the UI thread, so the window waits for the network
    ''' requests before responding.
    ''' </summary>
    Private Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        CheckForUpdates()
    End Sub

End Class
End Namespace
