Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Xml
Imports System.Xml.Serialization

Partial Public Class frmMerge
    Inherits System.Windows.Forms.Form

    Public Class ControlsLocation
        Public picWhatsAppLocation As Point
        Public picWhatsAppSize As Size

        Public picYouTubeLocation As Point
        Public picYouTubeSize As Size

        Public picInstagramLocation As Point
        Public picInstagramSize As Size

        Public picFacebookRenmeViaLocation As Point
        Public picFacebookRenmeViaSize As Size
    End Class

    ''' <summary>
    ''' Opens the YouTube link of the sponsor at AdvertIndex in losAdvertisers with the shell's
    ''' default handler. Any failure, such as an index outside the list or an empty link, is
    ''' swallowed, so the click then does nothing.
    ''' </summary>
    Private Sub picYouTube_Click(sender As Object, e As EventArgs) Handles picYouTube.Click
        Try
            Dim a As Advertiser = losAdvertisers.Item(AdvertIndex)
            System.Diagnostics.Process.Start(a.YouTube)
            a = Nothing
        Catch ex As Exception
            ' Squash exception
        End Try
    End Sub

    ''' <summary>
    ''' Works like picYouTube_Click but opens the sponsor's Instagram value. Failures are swallowed
    ''' the same way.
    ''' </summary>
    Private Sub picInstagram_Click(sender As Object, e As EventArgs) Handles picInstagram.Click
        Try
            Dim a As Advertiser = losAdvertisers.Item(AdvertIndex)
            System.Diagnostics.Process.Start(a.Instagram)
            a = Nothing
        Catch ex As Exception
            ' Squash exception
        End Try
    End Sub

    ''' <summary>
    ''' Advances the sponsor banner by one slide. The timer calls it, and the slide arrows call it
    ''' with sender Nothing. It only draws when bLocked ends up True, and bLocked is set only inside
    ''' the HasValue branch. So when GetInactiveTime returns no value, even an arrow click leaves
    ''' the banner unchanged.
    ''' </summary>
    Private Sub tmrIdle_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrIdle.Tick

        ' Retrieve the time for which the user has been inactive
        Dim inactiveTime As TimeSpan? = _inactiveTimeRetriever.GetInactiveTime()
        ' A Static local, so the list lives as long as this form instance and carries over between
        ' ticks. It records local image paths whose download or load failed, so later ticks show
        ' the fallback image instead of retrying. Nothing removes entries from it.
        Static ErrorControls As New List(Of String)
        Dim bLocked As Boolean = False

        ' Make sure inactivetime does not equal nothing before querying its value
        If inactiveTime.HasValue Then

            ' A Nothing sender marks a manual call from picSlideLeft or picSlideRight. That forces
            ' an advance whatever the window state.
            If sender Is Nothing Then
                bLocked = True
            ElseIf (Application.OpenForms.Count > 1) Or Me.WindowState = FormWindowState.Minimized Then
                ' Another open form or a minimized window stops the slide. Toggling Enabled off
                ' and on restarts the timer's interval, so the count starts again from zero.
                bLocked = False

                ' Reset idle timer
                tmrIdle.Enabled = False
                tmrIdle.Enabled = True
            Else
                ' Otherwise the slide advances, unless FindControlAtCursor returns a control for
                ' which GetParentForm returns a form.
                bLocked = True

                Dim c As Control = FindControlAtCursor(Me)

                If Not c Is Nothing Then
                    If Not GetParentForm(c) Is Nothing Then
                        bLocked = False
                    End If
                Else
                    Console.WriteLine()
                End If
            End If
        End If

        ' Each losSlider entry is a string array. Element 0 is the slide text or an "image:" name,
        ' element 1 is the link target kept in lblMotto.Tag, and element 2 is the tooltip text.
        Try
            If bLocked Then
                ' Moving past the last slide hands control to ShowNextAdvert instead of drawing a
                ' slide here. For example, with 3 slides and nSlider at 2, it becomes 3, which is
                ' greater than 2.
                nSlider += 1

                If nSlider > losSlider.Count - 1 Then
                    ShowNextAdvert(False)
                Else
                    ' A negative index comes only from picSlideLeft. It subtracts 2, so from slide
                    ' 0 the value reaches -1 here, and the code then wraps to the previous
                    ' sponsor.
                    If nSlider < 0 Then
                        nSlider = losSlider.Count - 1

                        ' Back to the last slide of the previous sponsor: ShowNextAdvert steps on by one.
                        AdvertIndex -= 2

                        ShowNextAdvert(True)
                    End If

                    Dim sa() As String = losSlider.Item(nSlider)

                    ' A Nothing entry falls back to the first slide rather than failing on sa(0).
                    If sa Is Nothing Then
                        Console.WriteLine()
                        nSlider = 0
                        sa = losSlider.Item(0)
                    End If

                    Dim s As String = sa(0)

                    ' The prefix test is case-insensitive. Everything after the six characters of
                    ' "image:" is trimmed and used as the file name. For example, "Image:
                    ' logo.png" gives "logo.png", fetched from MyAdvertisersFolderURL &
                    ' "Images/logo.png" and cached as MyAdvertisersFolder\Images\logo.png.
                    If s.ToLower.StartsWith("image:") Then

                        Dim sImage As String = s.Substring(6).Trim
                        Dim url As String = MyAdvertisersFolderURL & "Images/" & sImage
                        Dim MyAdvertisersImagesFolder As String = MyAdvertisersFolder & "\Images\" & sImage

                        ' The slide shown before, released once the new one is in its place.
                        Dim previousImage As Image = pnlMottoImage.BackgroundImage
                        Try
                            Try
                                ' The name is resolved to a full path first. A name such as
                                ' "..\x.png" that lands outside the Images folder is neither
                                ' downloaded nor read; it shows the Unavailable resource instead.
                                If Not IsInsideFolder(MyAdvertisersFolder & "\Images\", MyAdvertisersImagesFolder) Then
                                    pnlMottoImage.BackgroundImage = My.Resources.Unavailable
                                ElseIf Not File.Exists(MyAdvertisersImagesFolder) Then
                                    ' Find uses case-sensitive String.Equals and returns Nothing
                                    ' when the path has never failed. Only in that case is a
                                    ' download attempted.
                                    Dim sDownload As String = ErrorControls.Find(
                                        Function(k As String)
                                            Return k.Equals(MyAdvertisersImagesFolder)
                                        End Function)

                                    ' Do not download image if last time tried and it did not exist (no PC slow down required)
                                    If sDownload Is Nothing Then
                                        ' The image is downloaded only when it is missing on disk.
                                        ' Later ticks find the file and load it straight from the
                                        ' local cache.
                                        Using wc As New WebClient
                                            wc.DownloadFile(url, MyAdvertisersImagesFolder)
                                        End Using

                                        pnlMottoImage.BackgroundImage = LoadImageFile(MyAdvertisersImagesFolder)
                                    Else
                                        pnlMottoImage.BackgroundImage = My.Resources.Unavailable
                                    End If
                                Else
                                    pnlMottoImage.BackgroundImage = LoadImageFile(MyAdvertisersImagesFolder)
                                End If
                            Catch exWC As Exception
                                ' .Net WebClient does not like files being downloaded from a 404 page with a http 200 response even when page status is logged as 404.
                                ErrorControls.Add(MyAdvertisersImagesFolder)
                                ' Any failure in the download or the load lands here. The path has
                                ' already been recorded in ErrorControls, so this image is not
                                ' requested again while the form lives.
                                pnlMottoImage.BackgroundImage = My.Resources.Unavailable
                            End Try
                            ' The old image is disposed only after the new one is assigned, so the
                            ' panel never paints a disposed image. Disposal is skipped when the
                            ' same object is still on display.
                            If previousImage IsNot Nothing AndAlso previousImage IsNot pnlMottoImage.BackgroundImage Then previousImage.Dispose()

                            pnlMottoImage.Visible = True
                            lblMotto.Visible = False

                            ' Image slides keep their link target in lblMotto.Tag too, because
                            ' lblMotto_Click reads the Tag for clicks on the panel as well.
                            lblMotto.Tag = sa(1)

                            ttMerge.IsBalloon = True
                            ttMerge.SetToolTip(pnlMottoImage, sa(2))
                            ' The balloon tooltip stays up for 10000 milliseconds, which is ten
                            ' seconds.
                            ttMerge.AutoPopDelay = 10000
                        Catch exSlide As Exception
                            ' Squash
                        End Try
                    Else
                        ' Label text treats a single ampersand as a mnemonic prefix, so each one
                        ' is doubled to show it literally. For example, "A&B" becomes "A&&B" and
                        ' displays as "A&B".
                        s = Replace(s, "&", "&&")
                        ' White is the default, kept whenever the sponsor has no BannerForeColor
                        ' or its value cannot be turned into a color.
                        lblMotto.ForeColor = Color.White

                        Try
                            Dim cAdvertiser As Advertiser = losAdvertisers.Item(AdvertIndex)

                            If Not String.IsNullOrEmpty(cAdvertiser.BannerForeColor) Then
                                Dim xcolor As Color = Color.White
                                ' Values starting with "#" or "&H" are treated as hex. Spaces are
                                ' removed and "&H" becomes "#", so "&H FF0000" turns into
                                ' "#FF0000" for ColorTranslator.FromHtml. Any other value goes to
                                ' GetColorFromString.
                                If cAdvertiser.BannerForeColor.StartsWith("#") Or cAdvertiser.BannerForeColor.StartsWith("&H") Then
                                    xcolor = System.Drawing.ColorTranslator.FromHtml(cAdvertiser.BannerForeColor.Replace(" ", "").Replace("&H", "#").Trim)
                                Else
                                    xcolor = GetColorFromString(cAdvertiser.BannerForeColor)
                                End If

                                lblMotto.ForeColor = xcolor
                            End If
                        Catch
                            Console.WriteLine()
                        End Try

                        lblMotto.Visible = True
                        pnlMottoImage.Visible = False
                        ' Showing a text slide hides the image panel and drops its background, so
                        ' a later image slide finds no previous image to dispose.
                        pnlMottoImage.BackgroundImage = Nothing

                        lblMotto.Text = s

                        lblMotto.Tag = sa(1)

                        ttMerge.IsBalloon = True
                        ttMerge.SetToolTip(lblMotto, sa(2))
                        ttMerge.AutoPopDelay = 10000
                    End If
                End If
            End If
        Catch ex As Exception
            ' Squash
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves three controls and always opens lblMotto.Tag, which tmrIdle_Tick fills
    ''' from element 1 of the current slide. An empty or unusable Tag throws, and the exception is
    ''' swallowed.
    ''' </summary>
    Private Sub lblMotto_Click(sender As Object, e As EventArgs) Handles pnlFeatures.Click, lblMotto.Click, pnlMottoImage.Click
        Try
            System.Diagnostics.Process.Start(lblMotto.Tag)
        Catch ex As Exception
            ' Squash exception if action cancelled by user
        End Try
    End Sub

    Private Sub btnFeatures_Click(sender As Object, e As EventArgs) Handles btnFeatures.Click
        Try
            ' The page path is appended directly, so MyPDFBookmarksOnlineURL must end with a slash
            ' for the URL to be well formed.
            Dim sHTML As String = MyPDFBookmarksOnlineURL & "Settings/Features.html"
            System.Diagnostics.Process.Start(sHTML)
        Catch ex As Exception
            ' Squash exception if action cancelled by user
        End Try
    End Sub

    Private Sub picSlideLeft_Click(sender As Object, e As EventArgs) Handles picSlideLeft.Click
        Try
            ' tmrIdle_Tick adds 1 before drawing, so subtracting 2 gives a net step back of one
            ' slide. For example, 2 becomes 0 and slide 1 is shown. From slide 0 the value becomes
            ' -2 and then -1, which triggers the wrap to the previous sponsor.
            nSlider -= 2

            tmrIdle_Tick(Nothing, Nothing)
        Catch
            ' Squash
        End Try
    End Sub

    Private Sub picSlideRight_Click(sender As Object, e As EventArgs) Handles picSlideRight.Click
        Try
            ' A Nothing sender bypasses the idle checks, so each click moves forward exactly one
            ' slide.
            tmrIdle_Tick(Nothing, Nothing)
        Catch
            ' Squash
        End Try
    End Sub

    Private Sub cboProfiles_LostFocus(sender As Object, e As EventArgs) Handles cboProfiles.LostFocus
        Try
            ' Suggests an output name from the profile only while the file name box is empty, so a
            ' typed name is never overwritten. For example, profile "Reports" gives "Reports.pdf".
            If cboProfiles.Text.Trim.Length > 0 Then
                If txtMergeFileName.Text.Trim.Length = 0 Then
                    txtMergeFileName.Text = cboProfiles.Text & ".pdf"
                End If
            End If
        Catch
            ' Squash
        End Try
    End Sub

    Private Sub btnSelectPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectPDF.Click
        Try
            BrowseForFiles.Title = "Select Merge PDF File"
            BrowseForFiles.Multiselect = False
            BrowseForFiles.FileName = ""
            BrowseForFiles.Filter = "PDF Files|*.pdf"
            BrowseForFiles.FilterIndex = 0
            BrowseForFiles.ValidateNames = False
            BrowseForFiles.CheckFileExists = True
            BrowseForFiles.CheckPathExists = True
            ' The dialog opens in the current merge folder. Only an existing file can be chosen,
            ' and the choice is split into a name box and a folder box.
            BrowseForFiles.InitialDirectory = txtMergePath.Text

            If BrowseForFiles.ShowDialog = Windows.Forms.DialogResult.OK Then
                Cursor = Cursors.WaitCursor

                Me.Focus()

                txtMergeFileName.Text = Path.GetFileName(BrowseForFiles.FileName)
                txtMergePath.Text = Path.GetDirectoryName(BrowseForFiles.FileName)
                slMerge.Text = ""

                Application.DoEvents()
            End If
        Catch

        End Try

        ' The cursor reset and the Status refresh run after the Try, so they also happen when the
        ' dialog is cancelled or throws.
        Cursor = Cursors.Default

        Status()

    End Sub

    Private Sub AdvertLink_MouseEnter(sender As Object, e As EventArgs) Handles llLocationRenmeVia.MouseEnter, lblMotto.MouseEnter, picYouTube.MouseEnter, picInstagram.MouseEnter, llAdvertiserLogoWebsite.MouseEnter, picFacebookRenmeVia.MouseEnter, llAdvertiserName.MouseEnter
        Try
            ' The controls are told apart by a case-insensitive Name comparison. Only four of the
            ' seven wired controls have a branch, so hovering a picture box changes nothing.
            Dim c As Control = CType(sender, Control)
            Dim sName As String = c.Name
            Dim fStyle As FontStyle = c.Font.Style

            ' Only a font that is exactly Bold keeps its boldness under the underline. Any other
            ' style becomes plain Underline, for example Bold Italic becomes Underline.
            If fStyle = FontStyle.Bold Then
                fStyle = FontStyle.Bold Or FontStyle.Underline
            Else
                fStyle = FontStyle.Underline
            End If

            If sName.ToLower.Equals(llAdvertiserName.Name.ToLower) Then
                llAdvertiserName.Font = New Font(llAdvertiserName.Font, fStyle)
            ElseIf sName.ToLower.Equals(llLocationRenmeVia.Name.ToLower) Then
                llLocationRenmeVia.Font = New Font(llLocationRenmeVia.Font, FontStyle.Underline)
            ElseIf sName.ToLower.Equals(lblMotto.Name.ToLower) Then
                lblMotto.Font = New Font(lblMotto.Font, FontStyle.Bold Or FontStyle.Underline)
            ElseIf sName.ToLower.Equals(llAdvertiserLogoWebsite.Name.ToLower) Then
                llAdvertiserLogoWebsite.Font = New Font(llAdvertiserLogoWebsite.Font, fStyle)
            End If
        Catch ex As Exception
            ' Squash
        End Try
    End Sub

    Private Sub AdvertLink_MouseLeave(sender As Object, e As EventArgs) Handles llLocationRenmeVia.MouseLeave, lblMotto.MouseLeave, picYouTube.MouseLeave, picInstagram.MouseLeave, llAdvertiserLogoWebsite.MouseLeave, picFacebookRenmeVia.MouseLeave, llAdvertiserName.MouseLeave
        Try
            Dim c As Control = CType(sender, Control)
            Dim sName As String = c.Name
            Dim fStyle As FontStyle = c.Font.Style

            ' This reverses the hover style. Exactly Underline goes back to Regular, and any other
            ' style, such as Bold Underline, becomes Bold. lblMotto and llLocationRenmeVia are
            ' reset to fixed styles instead.
            If fStyle = FontStyle.Underline Then
                fStyle = FontStyle.Regular
            Else
                fStyle = FontStyle.Bold
            End If

            If sName.ToLower.Equals(llAdvertiserName.Name.ToLower) Then
                llAdvertiserName.Font = New Font(llAdvertiserName.Font, fStyle)
            ElseIf sName.ToLower.Equals(llLocationRenmeVia.Name.ToLower) Then
                llLocationRenmeVia.Font = New Font(llLocationRenmeVia.Font, FontStyle.Regular)
            ElseIf sName.ToLower.Equals(lblMotto.Name.ToLower) Then
                lblMotto.Font = New Font(lblMotto.Font, FontStyle.Bold)
            ElseIf sName.ToLower.Equals(llAdvertiserLogoWebsite.Name.ToLower) Then
                llAdvertiserLogoWebsite.Font = New Font(llAdvertiserLogoWebsite.Font, fStyle)
            End If
        Catch ex As Exception
            ' Squash
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new bitmap larger than the source by the border thickness on every side, fills it
    ''' with the border color and draws the source offset by that thickness. For example, 100x50
    ''' with thickness 3 gives 106x56 with the source at (3,3). The caller owns the returned bitmap,
    ''' and the source is left undisposed.
    ''' </summary>
    Private Function CreateFramedImage(ByVal Source As Image, ByVal BorderColor As Color, ByVal BorderThickness As Integer) As Image
        Dim bmp As New Bitmap(Source.Width + BorderThickness * 2, Source.Height + BorderThickness * 2)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.Clear(BorderColor)
        g.DrawImage(Source, BorderThickness, BorderThickness)
        g.Dispose()
        Return bmp
    End Function

    Private Function IsInsideFolder(ByVal sFolder As String, ByVal sFile As String) As Boolean
        ' Both paths are made absolute, which collapses ".." segments. A trailing separator is
        ' added so that a folder "C:\Ads\Images" does not match "C:\Ads\ImagesOld\x.png". An
        ' invalid path makes GetFullPath throw to the caller.
        Dim sBase As String = Path.GetFullPath(sFolder)
        If Not sBase.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            sBase &= Path.DirectorySeparatorChar
        End If
        ' The comparison ignores case, so "C:\ADS\IMAGES\a.png" counts as inside "C:\Ads\Images\".
        ' By contrast, "C:\Ads\Images\..\a.png" resolves to "C:\Ads\a.png" and does not.
        Return Path.GetFullPath(sFile).StartsWith(sBase, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Sub btnAccount_Click(sender As Object, e As EventArgs) Handles btnAccount.Click
        Try
            Dim bReload As Boolean = False
            Dim f As New frmAccountInfo
            ' Tag starts empty so that a non-empty Tag after the dialog closes means the account
            ' dialog asked for a reload. The Tag is read before Dispose.
            f.Tag = "" ' Safety Guard
            f.ShowDialog()
            If Not String.IsNullOrEmpty(f.Tag) Then
                bReload = True
            End If

            f.Dispose()
            f = Nothing

            If bReload Then
                LoadApplicationDefaults()
            End If
        Catch
            ' Squash
        End Try
    End Sub

    Private Sub llAdvertiseHere_Click(sender As Object, e As EventArgs) Handles llAdvertiseHere.Click
        Try
            ' Opens a new message in the default mail client. A missing mailto handler makes
            ' Process.Start throw, and the exception is swallowed.
            System.Diagnostics.Process.Start("mailto:support@company.example?Subject=Advertising Query - PDF-Bookmarks")
        Catch

        End Try
    End Sub

    Private Function SaveAdvertiser(ByVal cAdvertiser As Advertiser) As Boolean
        Dim bSaved As Boolean = False

        Try
            Dim sFileName As String
            Dim serializer As XmlSerializer
            Dim writer As StreamWriter
        Catch ex As Exception
            Console.WriteLine()
        End Try

        Return bSaved
    End Function

    Private Sub picAdvertPrevious_Click(sender As Object, e As EventArgs) Handles picAdvertPrevious.Click
        Try
            ' Subtracting 2 lets ShowNextAdvert's forward step land one sponsor back. For example,
            ' index 3 becomes 1, and ShowNextAdvert then shows 2.
            AdvertIndex -= 2
            ShowNextAdvert(False)
        Catch
            ' Squash
        End Try
    End Sub

    Private Sub picAdvertNext_Click(sender As Object, e As EventArgs) Handles picAdvertNext.Click
        Try
            ShowNextAdvert(False)
        Catch
            ' Squash
        End Try
    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        Dim f As New frmAdmin
        ' The admin dialog is modal. ResetApplication is checked only after it closes; when set,
        ' the Reset setting is saved before the main form closes.
        f.ShowDialog()
        f.Dispose()
        f = Nothing

        If ResetApplication Then
            SetAppSetting("Reset", True)
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause and acts only once attached to a browser's
    ''' DocumentCompleted event. It hooks LinkClick onto every link of the document just loaded in
    ''' wbInfo.
    ''' </summary>
    Private Sub webBrowser_DocumentCompleted(ByVal sender As Object, ByVal e As WebBrowserDocumentCompletedEventArgs)
        For i As Integer = 0 To wbInfo.Document.Links.Count - 1
            AddHandler wbInfo.Document.Links(i).Click, AddressOf LinkClick
        Next i
    End Sub

    Private Sub LinkClick(ByVal sender As Object, ByVal e As EventArgs)
        ' When my custom script is redirected this code will be called
        bCancel = True
    End Sub

    Private Sub webBrowser_Navigating(ByVal sender As Object, ByVal e As WebBrowserNavigatingEventArgs)
        ' Only link-started navigations are cancelled, and the flag is cleared so later
        ' navigations proceed normally. The keyword tests ignore case and the first match wins;
        ' for example, a URL containing both "loadfiles" and "close" clicks the upload files
        ' button. Any other link opens the features page.
        If bCancel Then
            e.Cancel = True
            bCancel = False

            ' Client wants to buy.
            If e.Url.ToString.ToLower.Contains("LoadFiles".ToLower) Then
                btnUploadFiles.PerformClick()
            ElseIf e.Url.ToString.ToLower.Contains("Loadfolder".ToLower) Then
                btnUploadFolders.PerformClick()
            ElseIf e.Url.ToString.ToLower.Contains("upgrade".ToLower) Then
                Dim licenseCode As String = getLicenseCode()
                ' "%0D%0A" encodes line breaks in the mailto body. The license code from
                ' getLicenseCode is placed in the message text.
                Process.Start("mailto:support@company.example?Subject=Upgrade Request - PDF-Bookmarks&Body=Hi Support,%0D%0A%0D%0APlease can you provide pricing for the PRO version of " & My.Application.Info.Title & "%0D%0A%0D%0ALicense Code: " & licenseCode & ".%0D%0A%0D%0A")
                Application.DoEvents()

                Thread.Sleep(SleepWaitTimeOut) ' Dont use enough time to pause thread if bringing up another application
                ' After waiting SleepWaitTimeOut, Ctrl+End goes to whichever window has focus,
                ' meant to move the caret to the end of the new message body. With wait set to
                ' True, SendKeys blocks until the keys are processed.
                My.Computer.Keyboard.SendKeys("^{END}", True)

            ElseIf e.Url.ToString.ToLower.Contains("close".ToLower) Then
                wbInfo.Visible = False
            Else
                btnFeatures.PerformClick()
            End If
        End If
    End Sub

    Private Sub chkShowAlerts_CheckedChanged(sender As Object, e As EventArgs)
        ' The formloaded guard stops changes made while the form is still loading from being saved
        ' as the ShowAlerts setting.
        If formloaded Then
            SetAppSetting("ShowAlerts", chkShowAlerts.Checked)
            Status()
        End If
    End Sub

    Private Sub txtMergeFileName_Enter(sender As Object, e As EventArgs) Handles txtMergeFileName.Enter
        Try
            ' Called without a Title, SetPlaceHolder only clears the box's child controls.
            ' Entering the box therefore removes any placeholder label.
            SetPlaceHolder(txtMergeFileName)

        Catch

        End Try
    End Sub

    Private Sub grpAdvert_Paint(sender As Object, e As PaintEventArgs) Handles grpAdvert.Paint
        ' see https://stackoverflow.com/questions/54584337/changing-group-box-text-fore-color

        Try
            ' Set the text color of the GroupBox
            Dim g As Graphics = e.Graphics
            ' The implicit cast from sender relies on Option Strict being off. A sender that is
            ' not a GroupBox throws, and the exception is swallowed.
            Dim grp As GroupBox = sender
            ' The box is cleared to its BackColor first, then the caption is drawn at (7,0) in the
            ' box's ForeColor. This is how the caption gets its own text color.
            g.Clear(grp.BackColor)
            Using textBrush As New SolidBrush(grp.ForeColor)
                g.DrawString(grp.Text, grp.Font, textBrush, New PointF(7, 0))
            End Using
        Catch

        End Try
    End Sub

    Public Sub SetPlaceHolder(ByVal txtBox As TextBox, Optional ByVal Title As String = Nothing)
        ' Creates an instance of a label control that clears txtBox when it is clicked-on.
        ' Intended for use as a prompt.
        Try
            ' All child controls of the box are removed first. Calling this again never stacks
            ' labels, and a call without a Title simply removes the placeholder.
            txtBox.Controls.Clear()

            If txtBox.Text.Length = 0 Then
                If Not String.IsNullOrEmpty(Title) Then
                    ' The label is only added when the box is empty and a Title is given. It is
                    ' inset by one pixel, so a 200x20 box gets a 198x18 label at (1,1), and it is
                    ' named "pl_" plus the box's name.
                    Dim placeholder As New Label With {
                        .BackColor = Color.Transparent,
                        .Location = New Point(1, 1),
                        .Size = New Size(txtBox.Width - 2, txtBox.Height - 2),
                        .Text = Title,
                        .TextAlign = ContentAlignment.TopLeft,
                        .ForeColor = Color.Gray,
                        .BorderStyle = BorderStyle.None
                    }

                    placeholder.Name = "pl_" & txtBox.Name
                    AddHandler placeholder.MouseClick, AddressOf PlaceHolderClickHandler
                    txtBox.Controls.Add(placeholder)
                    placeholder.Visible = True
                End If
            End If

        Catch

        End Try
    End Sub

    Private Sub PlaceHolderClickHandler(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            ' The parent is captured before clearing, because removing the label from its parent
            ' leaves sender.parent as Nothing. The calls are late-bound through Object.
            Dim oParent As Object = sender.parent
            sender.parent.controls.clear
            oParent.focus
        Catch
            ' Squash Exception
            Console.WriteLine()
        End Try
    End Sub
End Class

Public Class Alert
    ''' <summary>
    ''' A plain data holder with public fields, the shape XmlSerializer reads and writes. Every text
    ''' field defaults to Nothing except Expires.
    ''' </summary>
    Public ID As String = Nothing
    Public Advertiser As String = Nothing
    Public Header As String = Nothing
    Public Caption As String = Nothing
    Public AlertText As String = Nothing
    Public AlertUrl As String = Nothing
    Public Expires As String = "01 January 2050"
    Public htmlData As String = Nothing
End Class

Public Class Profile
    ''' <summary>
    ''' Files starts as Nothing, unlike Advertiser.Features, so code reading a new Profile must
    ''' handle a missing list.
    ''' </summary>
    Public Files As List(Of String())
    Public MergeFileName As String = Nothing
    Public RemoveNumericPrefix As Boolean = True
    Public OutputPath As String = Nothing
    Public DefaultImportFolder As String = Nothing
    Public NoBookmarks As Boolean = False
    Public AutoLoadLastProfile As Boolean = True
End Class

' From now on if you need to extend the XML in PDF-Bookmarks just add a new property
' Serialisation then works until you read an old version then default a property
' If you need to change a property in an existing field, then consider adding a new property.
' Add a property and toggle between old and new to be backwards compatible

Public Class Advertiser
    ''' <summary>
    ''' Colors, bold flags and alignments are stored as strings rather than typed values.
    ''' tmrIdle_Tick reads BannerForeColor either as hex starting with "#" or "&amp;H", or as text
    ''' passed to GetColorFromString.
    ''' </summary>
    Public Priority As Integer = 0
    Public IdleTimerValue As Integer = 7000
    Public BannerForeColor As String = "White"
    Public BannerBackColor As String = Nothing ' Nothing = None or Default
    Public LogoTextForeColor As String = "White"
    Public LogoTextFontBold As String = "False"
    Public CompanyLogo As Image = Nothing
    Public CompanyLogoSmall As Image = Nothing
    Public CompanyLogoURL As String = Nothing
    Public CompanyLogoSmallURL As String = Nothing
    Public CompanyLogoSmallAlign As String = "TopLeft"
    Public CompanyLogoSmallTooltipText As String = Nothing
    Public CompanyLogoSmallURI As String = Nothing
    Public CompanyName As String = Nothing
    Public ShowCompanyName As String = "Yes"
    Public CompanyNameAlign As String = "TopCenter" ' TopRight|TopCenter|TopLeft|BottomRight|BottomCenter|BottomLeft|Center
    Public Address As String = Nothing
    Public AddressMap As String = Nothing
    Public Website As String = Nothing
    Public WebsiteForeColor As String = "White"
    Public WebsiteFontBold As String = "False"
    Public WebsiteAlign As String = "BottomLeft"
    Public WebsiteFontSize As String = "Small"
    Public PhoneNo As String = Nothing
    Public EmailAddress As String = Nothing
    Public Facebook As String = Nothing
    Public YouTube As String = Nothing
    Public Instagram As String = Nothing
    Public WhatsApp As String = Nothing
    ''' <summary>
    ''' Features is created empty with each new instance, so it is never Nothing on a freshly
    ''' constructed Advertiser.
    ''' </summary>
    Public Features As List(Of String()) = New List(Of String())
End Class
