' Holds application-wide state and helpers: folder paths and online locations, the startup
' routine, and utilities for network checks, window activation, bitmap recolouring, file-lock
' checks, control lookup and user checks. Main optionally wipes the application data folder when a
' stored Reset setting is on, then runs frmMerge modally. getMacAddress supplies the machine
' identity used by the license code, so its interface filtering decides which secret a machine
' gets. The folder and URL properties are computed once, when the module is initialized.
Imports System.IO, System.Net, System.Net.NetworkInformation, System.Drawing.Imaging, System.Runtime.InteropServices, System.Text

Module modMerge
    Public MyLicenseKey As String = ""
    Public IsLicensed As Boolean = False


    ''' <summary>
    ''' The settings, profiles and advertisers folders all sit under the same AppData parent that
    ''' Main deletes on reset; the temp folder does not.
    ''' </summary>
    Public Property MySettingsFolder As String = Environ("AppData") & "\SolviRa\MergeFiles\Settings"
    Public Property MyProfilesFolder As String = Environ("AppData") & "\SolviRa\MergeFiles\Profiles"
    Public Property MyTempFolder As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\PDF-Bookmarks"
    Public Property MyAdvertisersFolder As String = Environ("AppData") & "\SolviRa\MergeFiles\Advertisers"
    ' PDF_BOOKMARKS_ONLINE_URL points the online folder elsewhere, such as at a copy on this machine.
    Public Property MyPDFBookmarksOnlineURL As String = If(Environment.GetEnvironmentVariable("PDF_BOOKMARKS_ONLINE_URL"), "https://alleto.co.za/wp-content/uploads/PDF-Bookmarks/")
    ''' <summary>
    ''' Built once from MyPDFBookmarksOnlineURL at initialization, so the environment override
    ''' applies here too, but later assignments to MyPDFBookmarksOnlineURL do not update it.
    ''' </summary>
    Public Property MyAdvertisersFolderURL As String = MyPDFBookmarksOnlineURL & "Advertisers/"
    Public Property ResetApplication As Boolean = False
    Public IsWindows64bit As Boolean = False
    Public SleepWaitTimeOut As Integer = 1500

    ''' <summary>
    ''' Reset is cleared before deletion starts. The deletion is then retried, pumping messages
    ''' between tries, until DeleteDirectory reports success. Because Or evaluates both sides, the
    ''' call still runs on the check that ends the loop, so there are at most 1002 attempts.
    ''' </summary>
    Sub Main()
        If My.Computer.FileSystem.DirectoryExists(modMerge.MySettingsFolder) Then
            If GetAppSetting("Reset", False) = True Then
                SetAppSetting("Reset", False)
                Dim loopcount As Integer = 0
                If Not String.IsNullOrEmpty(Environ("AppData")) Then
                    Dim dirAppData As String = Environ("AppData") & "\SolviRa\MergeFiles"
                    If Directory.Exists(dirAppData) = True Then
                        Do Until DeleteDirectory(dirAppData, True, False) = True Or loopcount > 1000

                            Application.DoEvents()
                            loopcount += 1
                        Loop
                    End If
                End If
            End If
        End If
        ' ShowDialog blocks until the form closes; the form is then disposed and Main returns.
        Dim nFrmMerge As New frmMerge
        nFrmMerge.ShowDialog()
        nFrmMerge.Dispose()
        nFrmMerge = Nothing
    End Sub

    ''' <summary>
    ''' Returns True as soon as the response stream opens; any failure, including DNS or HTTP
    ''' errors, returns False. No response body is read.
    ''' </summary>
    Public Function CheckForInternetConnection() As Boolean
        Try
            Using client = New WebClient()
                Using stream = client.OpenRead("http://google.com/generate_204")
                    Return True
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function

    Public Sub ActivateBrowser()
        ' Looks only at processes named chrome that own a main window and brings the first one
        ' found to the front; nothing happens when none qualify.
        Dim processes As Process() = Process.GetProcessesByName("chrome")
        Dim procList As List(Of Process) = processes.ToList
        Dim procL As List(Of Process) = procList.FindAll(Function(x) (x.MainWindowHandle <> Nothing))
        Console.WriteLine()
        If procL.Count > 0 Then
            Dim handle As Integer = procL(0).MainWindowHandle
            BringWindowToTop(handle)
            SetForegroundWindow(handle)
        End If

    End Sub

    ''' <summary>
    ''' Prints the pixel format of a bundled slider image, recolours its opaque black pixels to
    ''' another opaque colour and writes the result to a fixed file path.
    ''' </summary>
    Public Sub test1()
        Dim bmp As Bitmap = My.Resources.Slider_Base_Black

        Console.WriteLine(bmp.PixelFormat)
        ReplaceColor(bmp, Color.FromArgb(&HFF, &H0, &H0, &H0), Color.FromArgb(&HFF, &HB, &H53, &H93))
        bmp.Save("C:\Users\Wellenor\OneDrive - Lanredex Computers\Desktop\Paste\Slider.bmp")
    End Sub
    ''' <summary>
    ''' Locks the bitmap's pixels, scans every row and column, and overwrites each pixel equal to
    ''' oldColor under Color's = operator, so alpha must match as well. Exceptions are caught and
    ''' only a blank console line is written.
    ''' </summary>
    Public Sub ReplaceColor(ByRef bmp As Bitmap, ByVal oldColor As Color, ByVal newColor As Color)
        Try
            Dim lockedbmp As LockBitmap = New LockBitmap(bmp)
            lockedbmp.LockBits()

            For y As Integer = 0 To lockedbmp.Height - 1
                For x As Integer = 0 To lockedbmp.Width - 1
                    Dim pxlcolor As Color = lockedbmp.GetPixel(x, y)
                    If pxlcolor = oldColor Then lockedbmp.SetPixel(x, y, newColor)
                Next
            Next

            lockedbmp.UnlockBits()
        Catch ex As Exception
            Console.WriteLine()
        End Try
    End Sub

    <DllImport("User32.DLL")>
    Public Function SetForegroundWindow(ByVal hWnd As Integer) As Integer
    End Function
    <DllImport("User32.DLL")>
    Private Function BringWindowToTop(ByVal Hwnd As Integer) As Integer
    End Function
    ''' <summary>
    ''' Returns the address, as PhysicalAddress's separator-free hex string, of the first interface
    ''' that is not PPP, loopback or tunnel, has a non-empty address and differs from the fixed
    ''' excluded value. The pick follows the order in which the system lists interfaces. Any
    ''' exception, or no match, gives an empty string. License secrets derive from this value, so
    ''' changing the filter changes the secret for every key.
    ''' </summary>
    Public Function getMacAddress() As String
        Dim NetworkInterfaces() As NetworkInterface
        Dim thisNetInterface As NetworkInterface

        Dim result As String = ""

        Try

            NetworkInterfaces = NetworkInterface.GetAllNetworkInterfaces()
            Dim macAddress As String = String.Empty
            For Each thisNetInterface In NetworkInterfaces

                Select Case thisNetInterface.NetworkInterfaceType
                    Case NetworkInterfaceType.Ppp, NetworkInterfaceType.Loopback, NetworkInterfaceType.Tunnel
                    Case Else
                        If ((thisNetInterface.GetPhysicalAddress().ToString() <> String.Empty) And (thisNetInterface.GetPhysicalAddress().ToString() <> "00000000000000E0")) Then
                            result = thisNetInterface.GetPhysicalAddress().ToString()
                            Exit For
                        End If
                End Select

            Next
            getMacAddress = result
        Catch Err As Exception

            getMacAddress = String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Tries to open the file for read-write with no sharing and closes it at once. Any failure,
    ''' including a missing file, is reported as open; the IsFileLocked branch does not change the
    ''' result.
    ''' </summary>
    Public Function IsFileOpen(ByVal file As System.IO.FileInfo) As Boolean

        Dim stream As System.IO.FileStream = Nothing
        Dim fileOpen As Boolean = False

        Try

            stream = file.Open(IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
            stream.Close()

        Catch ex As Exception
            fileOpen = True ''### The file is unavailable because it is:
            '### still being written to
            '### or being processed by another thread
            '### or does not exist (has already been processed)
            If TypeOf ex Is IO.IOException AndAlso IsFileLocked(ex) Then
                ' use whatever code is required to cope with the locked, inaccessible file
            End If

        End Try

        Return fileOpen

    End Function

    ''' <summary>
    ''' Keeps the low 16 bits of the exception's HRESULT, where a Win32 error code sits, and accepts
    ''' only codes 32 and 33.
    ''' </summary>
    Private Function IsFileLocked(ByVal exception As Exception) As Boolean

        Dim errorCode As Integer = Runtime.InteropServices.Marshal.GetHRForException(exception) And &HFFFF
        Return errorCode = 32 OrElse errorCode = 33

    End Function

    ''' <summary>
    ''' Only looks up whether the ProgID is registered; Outlook is not started. Any error gives
    ''' False.
    ''' </summary>
    Public Function IsOutlookInstalled() As Boolean
        Dim result As Boolean = False
        Try
            Dim outlookType As Type

            Dim outlookProgId As String = "Outlook.Application"
            outlookType = Type.GetTypeFromProgID(outlookProgId)

            If outlookType IsNot Nothing Then
                result = True
            End If

        Catch

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Form.Bounds and Cursor.Position are both in screen coordinates, so the test includes the
    ''' title bar and borders. The position is then converted to client coordinates, where a point
    ''' on the title bar becomes negative and finds no child.
    ''' </summary>
    Public Function FindControlAtCursor(form As Form) As Control
        ' Get current mouse position.
        Dim pos As Point = Cursor.Position
        ' Get the control at the mouse position.
        If form.Bounds.Contains(pos) = True Then
            Return FindControlAtPoint(form, form.PointToClient(pos))
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Searches depth-first. The first visible child in the Controls collection whose bounds
    ''' contain the point is searched in turn, with the point shifted by that child's Left and Top,
    ''' and the deepest hit is returned. Later siblings are not checked once one child matches.
    ''' </summary>
    Private Function FindControlAtPoint(container As Control, pos As Point) As Control
        ' Go thru all child control
        For Each child As Control In container.Controls
            ' Skip invisible control
            If Not child.Visible Then Continue For
            ' Get child bound.
            Dim bound As Rectangle = child.Bounds
            ' Check if mouse in within the child's bound.
            If bound.Contains(pos) Then
                ' Call recursive function to find child control in this child.
                Dim ctrl As Control = FindControlAtPoint(child, New Point(pos.X - child.Left, pos.Y - child.Top))
                ' If the recursive function return something not Nothing, return it as the found control.
                If ctrl IsNot Nothing Then Return ctrl
                ' Return this child. Otherwise.
                Return child
            End If

            ' Not in parent's bound. Just continue to find next child control.
        Next

        ' No control return.
        Return Nothing
    End Function

    ''' <summary>
    ''' Walks up the Parent chain and returns the first GroupBox or Panel named grpAdvert or
    ''' pnlAdvert, compared without case. obj starts as parent, so each pair of tests checks the
    ''' same control. A control with no parent is still tested before Nothing is returned.
    ''' </summary>
    Public Function GetParentForm(parent As Control) As Control
        Dim obj As Control = parent

        If TypeOf obj Is GroupBox Or TypeOf parent Is GroupBox Or TypeOf obj Is Panel Or TypeOf parent Is Panel Then
            If obj.Name.ToLower.Equals("grpAdvert".ToLower) Or parent.Name.ToLower.Equals("grpAdvert".ToLower) Or obj.Name.ToLower.Equals("pnlAdvert".ToLower) Or parent.Name.ToLower.Equals("pnlAdvert".ToLower) Then
                Return obj
            End If
        End If

        If obj.Parent Is Nothing Then
            Return Nothing
        Else
            If parent IsNot Nothing Then
                Return GetParentForm(parent.Parent)
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' A colour given by its name, such as "White"; an unknown name gives White.
    ''' </summary>
    Public Function GetColorFromString(colorName As String) As Color
        Dim namedColor As Color = Color.FromName(colorName.Trim)
        Return If(namedColor.IsKnownColor, namedColor, Color.White)
    End Function

    ''' <summary>
    ''' Returns True only for two fixed computer-name and user-name pairs read from the environment;
    ''' And binds tighter than Or, so either pair alone suffices.
    ''' </summary>
    Public Function IsAdminUser() As Boolean
        Dim result As Boolean = False
        Try
            If Environ("COMPUTERNAME") = "WELLENOR-HP-LAPTOP" And Environ("USERNAME") = "Wellenor" Or Environ("COMPUTERNAME") = "HP-PROBOOK" And Environ("USERNAME") = "Gardelin" Then
                result = True
            End If
        Catch

        End Try
        Return result
    End Function

End Module
