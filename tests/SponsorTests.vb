''' <summary>
''' The sponsor panel and the alerts fed from the online folder, and the help page over the list.
''' The idle timer is stopped so that each test steps the slides itself, as the arrows do.
''' </summary>
Public Class SponsorTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for every fact, so this constructor runs Fresh once
    ''' before each test.
    ''' </summary>
    Public Sub New()
        Fresh()
    End Sub

    ''' <summary>
    ''' LastAlertID is set to "2026-12", the ID that the alert test later sees stored after its
    ''' alert was shown, so this alert stays away; with tmrIdle off, slides only change when a test
    ''' runs a click or a tick itself.
    ''' </summary>
    Private Shared Function OpenWithSponsors() As frmMerge
        SetAppSetting("LastAlertID", "2026-12")
        Dim f As frmMerge = OpenMain()
        f.tmrIdle.Enabled = False
        Return f
    End Function

    ''' <summary>
    ''' The name link is empty when no sponsors were loaded, as the offline test shows.
    ''' </summary>
    Private Shared Function Sponsor(f As frmMerge) As String
        Return f.llAdvertiserName.Text
    End Function

    ''' <summary>
    ''' One string tells both kinds of slide apart: an image slide reads as "image " plus the
    ''' background width, such as "image 200", and a text slide reads as the motto label's text.
    ''' </summary>
    Private Shared Function Slide(f As frmMerge) As String
        Return If(f.pnlMottoImage.Visible, "image " & f.pnlMottoImage.BackgroundImage.Width, f.lblMotto.Text)
    End Function

    <Fact>
    Public Sub PanelShowsTheSponsorWithOnlyTheIconsItHas()
        ' The sponsors asserted below come only while the OnlineFolder fixture is in scope;
        ' without it the panel stays empty.
        Using online As New OnlineFolder()
            Dim f As frmMerge = OpenWithSponsors()
            ' On opening, the panel shows the first sponsor in the list, with every contact field
            ' filled in.
            Assert.Equal("Northwind Print Shop", Sponsor(f))
            Assert.Equal({"+1 555 0100", "sales@northwind.example", "12 Example Street, Sampletown", "https://northwind.example/"},
                         {f.lblPhoneNo.Text, f.llAdvertiserEmail.Text, f.llLocationRenmeVia.Text, f.llAdvertiserLogoWebsite.Text})
            Assert.Equal(340, f.pnlAdvert.BackgroundImage.Width)
            Assert.Equal(56, f.picLogoSmall.Image.Width)
            ' The first sponsor has all four social icons, and the panel takes its back colour
            ' #1F3A5F from that sponsor.
            Assert.True({f.picYouTube, f.picWhatsApp, f.picInstagram, f.picFacebookRenmeVia}.All(Function(p) p.Visible))
            Assert.Equal(ColorTranslator.FromHtml("#1F3A5F").ToArgb, f.pnlAdvert.BackColor.ToArgb)
            ' The icon positions are taken before switching, so that the icons left after the
            ' switch can be checked to have moved into the freed places.
            Dim youTubePlace As Point = f.picYouTube.Location
            Dim whatsAppPlace As Point = f.picWhatsApp.Location

            f.picAdvertNext.Visible = True
            Run(f, "picAdvertNext_Click", Nothing, EventArgs.Empty)
            Assert.Equal("Contoso Legal Supplies", Sponsor(f))
            Assert.False(f.picYouTube.Visible)
            Assert.False(f.picFacebookRenmeVia.Visible)
            ' Contoso has neither YouTube nor Facebook, so WhatsApp moves up to YouTube's row and
            ' Instagram moves up to WhatsApp's old row.
            Assert.Equal(youTubePlace.Y, f.picWhatsApp.Top)
            ' The right edges line up: for example, if YouTube sat at X 300 with a picYouTubeSize
            ' width of 24, then a WhatsApp icon 20 wide lands at Left 304.
            Assert.Equal(youTubePlace.X + f.myControlsClass.picYouTubeSize.Width - f.picWhatsApp.Width, f.picWhatsApp.Left)
            Assert.Equal(whatsAppPlace.Y, f.picInstagram.Top)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SlidesStepAcrossSponsorsBothWaysAndWrapAround()
        Using online As New OnlineFolder()
            Dim f As frmMerge = OpenWithSponsors()
            Dim seen As New List(Of String)
            ' The eight steps are three Northwind slides, one step that brings in Contoso, two
            ' Contoso slides, one step that brings Northwind back, and then its first slide again.
            For i As Integer = 1 To 8
                Run(f, "picSlideRight_Click", Nothing, EventArgs.Empty)
                seen.Add(Sponsor(f) & ": " & Slide(f))
            Next
            ' Past a sponsor's last slide the next sponsor comes in; its first slide follows.
            Assert.Equal({"Northwind Print Shop: PRINT | BIND | DELIVER", "Northwind Print Shop: image 200", "Northwind Print Shop: Free delivery on orders over 100 pages",
                          "Contoso Legal Supplies: Free delivery on orders over 100 pages", "Contoso Legal Supplies: Files, folders && tabs for every matter", "Contoso Legal Supplies: image 16",
                          "Northwind Print Shop: image 16", "Northwind Print Shop: PRINT | BIND | DELIVER"}, seen)
            ' Before a sponsor's first slide comes the previous sponsor's last.
            Run(f, "picSlideLeft_Click", Nothing, EventArgs.Empty)
            ' Stepping left changes the sponsor and the slide together, so there is no in-between
            ' step as there is when stepping right.
            Assert.Equal("Contoso Legal Supplies: image 16", Sponsor(f) & ": " & Slide(f))
            Run(f, "picSlideLeft_Click", Nothing, EventArgs.Empty)
            Assert.Equal("Contoso Legal Supplies: Files, folders && tabs for every matter", Sponsor(f) & ": " & Slide(f))
            Run(f, "picSlideLeft_Click", Nothing, EventArgs.Empty)
            Assert.Equal("Northwind Print Shop: Free delivery on orders over 100 pages", Sponsor(f) & ": " & Slide(f))
            ' picAdvertPrevious changes only the sponsor; with two sponsors, two presses wrap back
            ' to where the list started.
            Run(f, "picAdvertPrevious_Click", Nothing, EventArgs.Empty)
            Assert.Equal("Contoso Legal Supplies", Sponsor(f))
            Run(f, "picAdvertPrevious_Click", Nothing, EventArgs.Empty)
            Assert.Equal("Northwind Print Shop", Sponsor(f))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SlidesChangeWhileTheMouseIsOutsideThePanelAndStayOverIt()
        Using online As New OnlineFolder()
            Dim f As frmMerge = OpenWithSponsors()
            Run(f, "picSlideRight_Click", Nothing, EventArgs.Empty)
            ' The cursor rests over pnlFeatures, which is the panel the test name means; a tick
            ' there leaves the first slide up.
            Cursor.Position = f.pnlFeatures.PointToScreen(New Point(10, 10))
            ' DoEvents handles the pending messages, so mouse events from the move are dealt with
            ' before the tick is run.
            Application.DoEvents()
            ' The timer is off, so its Tick handler is called by hand, with the timer as the
            ' sender.
            Run(f, "tmrIdle_Tick", f.tmrIdle, EventArgs.Empty)
            Assert.Equal("PRINT | BIND | DELIVER", Slide(f))
            Cursor.Position = f.ActiveListView.PointToScreen(New Point(10, 10))
            Application.DoEvents()
            ' With the cursor over the list, outside the panel, the same tick moves on to the next
            ' slide.
            Run(f, "tmrIdle_Tick", f.tmrIdle, EventArgs.Empty)
            Assert.Equal("image 200", Slide(f))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub BannerColourIsGivenByNameOrByCode()
        Using online As New OnlineFolder()
            Dim f As frmMerge = OpenWithSponsors()
            Run(f, "picSlideRight_Click", Nothing, EventArgs.Empty)
            Assert.Equal(Color.White.ToArgb, f.lblMotto.ForeColor.ToArgb)
            Run(f, "picAdvertNext_Click", Nothing, EventArgs.Empty)
            Run(f, "picSlideRight_Click", Nothing, EventArgs.Empty)
            ' The two sponsors give their motto colours in different forms, one by name and one by
            ' code; both must come out as the intended colour.
            Assert.Equal(Color.FromArgb(&HFF, &HD7, 0).ToArgb, f.lblMotto.ForeColor.ToArgb)
            Assert.Equal(Color.Yellow, GetColorFromString("Yellow"))
            ' An unknown name falls back to white, the same colour the first sponsor's motto gets.
            Assert.Equal(Color.White, GetColorFromString("NoSuchColour"))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub LinksHandTheSponsorsAddressesOn()
        ' An empty Messages list at the end shows that none of the link handlers raised a dialog.
        Using online As New OnlineFolder(), dialogs As New Dialogs()
            Dim f As frmMerge = OpenWithSponsors()
            Run(f, "picSlideRight_Click", Nothing, EventArgs.Empty)
            ' Mono cannot hand an address to the system: each handler reaches Process.Start and the
            ' failure is swallowed. The addresses are those of the sponsor on show.
            For Each handler As String In {"llAdvertiserName_Click", "picWhatsApp_Click", "picYouTube_Click", "picInstagram_Click", "picFacebookRenmeVia_Click", "llLocationRenmeVia_Click", "lblMotto_Click", "btnFeatures_Click", "llAdvertiseHere_Click"}
                Run(f, handler, Nothing, EventArgs.Empty)
            Next
            Run(f, "llAdvertiserEmail_LinkClicked", Nothing, New LinkLabelLinkClickedEventArgs(Nothing))
            ' The private list losAdvertisers, indexed by AdvertIndex, gives the advertiser now on
            ' show; its addresses are the ones the handlers above were given.
            Dim shown As Advertiser = CType(Field(f, "losAdvertisers"), List(Of Advertiser))(CInt(Field(f, "AdvertIndex")))
            Assert.Equal("https://northwind.example/", shown.Website)
            Assert.Equal("https://chat.example/15550100", shown.WhatsApp)
            Assert.Equal("https://facebook.example/northwind", shown.Facebook)
            ' The street address appears in the map link with its spaces turned into "+".
            Assert.Equal("https://maps.example/?q=12+Example+Street,+Sampletown", shown.AddressMap)
            ' The link for the slide on show is kept in the motto label's Tag.
            Assert.Equal("https://northwind.example/print", f.lblMotto.Tag)
            Using web As New Net.WebClient()
                ' The features page is fetched directly, to confirm the online folder serves it
                ' under MyPDFBookmarksOnlineURL.
                Assert.Contains("<h2>Features</h2>", web.DownloadString(MyPDFBookmarksOnlineURL & "Settings/Features.html"))
            End Using
            Assert.Empty(dialogs.Messages)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ActiveAlertIsShownOnceUntilAlertsAreReset()
        Using online As New OnlineFolder(), dialogs As New Dialogs()
            Dim shown As New List(Of String)
            ' When the alert form comes up, this answer records its header and caption and presses
            ' Close, so each showing is counted once.
            dialogs.Answer(Sub(alert)
                               Dim a As frmAlert = CType(alert, frmAlert)
                               shown.Add(a.AlertHeader & ": " & a.AlertCaption)
                               Dialogs.Press(a, "Close")
                           End Sub)
            OpenMain().Close()
            Assert.Equal({"Northwind Print Shop: Bundles printed overnight"}, shown)
            ' Showing the alert stores its ID, and the next opening finds that ID already seen.
            Assert.Equal("2026-12", GetAppSetting("LastAlertID", ""))

            OpenMain().Close()
            Assert.Single(shown)

            ' LastAlertID is cleared here, so only ShowAlerts being False keeps the alert from
            ' showing on this third opening.
            SetAppSetting("LastAlertID", "")
            SetAppSetting("ShowAlerts", "False")
            OpenMain().Close()
            Assert.Single(shown)
            Assert.Empty(dialogs.Unanswered)
        End Using
    End Sub

    <Fact>
    Public Sub DoNotShowAlertsAgainKeepsThemAwayUntilAdminResets()
        Using online As New OnlineFolder(), dialogs As New Dialogs()
            dialogs.Answer(Sub(alert)
                               ' Ticking the checkbox before closing is what writes ShowAlerts as
                               ' "False".
                               CType(alert, frmAlert).chkAlerts.Checked = True
                               Dialogs.Press(alert, "Close")
                           End Sub)
            OpenPro().Close()
            Assert.Equal("False", GetAppSetting("ShowAlerts", ""))
            SetAppSetting("LastAlertID", "")
            OpenPro().Close()
            ' Messages still holds only the first alert: clearing LastAlertID alone does not bring
            ' it back while ShowAlerts is False.
            Assert.Single(dialogs.Messages)

            Dim admin As New frmAdmin
            admin.Show()
            ' "Yes" answers the reset confirmation that the admin button raises.
            dialogs.Answer("Yes")
            admin.btnResetAlerts.PerformClick()
            admin.Close()
            dialogs.Answer(Sub(alert) Dialogs.Press(alert, "Close"))
            OpenPro().Close()
            ' There are three messages: the first alert, the reset confirmation, and the alert
            ' shown again after the reset.
            Assert.Equal(3, dialogs.Messages.Count)
            Assert.Empty(dialogs.Unanswered)
        End Using
    End Sub

    <Fact>
    Public Sub ExpiredAndShownAlertsAreNotChosen()
        Using online As New OnlineFolder(), dialogs As New Dialogs()
            Dim alerts As String = File.ReadAllText(online.Folder & "/Settings/Alerts.xml")
            ' Moving the expiry into the past leaves no alert to choose, so cAlert stays Nothing.
            File.WriteAllText(online.Folder & "/Settings/Alerts.xml", alerts.Replace("31 December 2050", "31 December 2020"))
            Dim f As frmMerge = OpenMain()
            Assert.Null(Field(f, "cAlert"))
            f.Close()

            ' A newer alert after it: the older one does not come back once the newer was shown.
            File.WriteAllText(online.Folder & "/Settings/Alerts.xml", alerts.Replace("</ArrayOfAlert>", "<Alert><ID>2027-01</ID><Expires>31 December 2050</Expires></Alert></ArrayOfAlert>"))
            SetAppSetting("LastAlertID", "2027-01")
            f = OpenMain()
            Assert.Null(Field(f, "cAlert"))
            f.Close()
            Assert.Empty(dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub WithoutTheServerThePanelIsEmptyAndTheProgramWorks()
        Using dialogs As New Dialogs()
            ' Without the online folder there are no sponsors: the name is empty, the icons are
            ' hidden, and the arrow and slide clicks below must run against the empty list.
            Dim f As frmMerge = OpenWithSponsors()
            Assert.Equal("", Sponsor(f))
            Assert.False(f.picWhatsApp.Visible)
            Run(f, "picAdvertNext_Click", Nothing, EventArgs.Empty)
            Run(f, "picSlideRight_Click", Nothing, EventArgs.Empty)
            Dim pdf As String = MakePdf(TestFolder("offline") & "/Only.pdf", 1, 500)
            ' The dialog is answered with the PDF's path after "file:", and loading still puts
            ' exactly one item in the list.
            dialogs.Answer("file:" & pdf)
            f.btnUploadFiles.PerformClick()
            Assert.Equal(1, f.ActiveListView.Items.Count)
            Assert.Empty(dialogs.Unanswered)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub HelpPageLiesOverTheEmptyListAndItsLinksWork()
        ' CodeBase is a URI, so it is turned into a local path before the folder of the assembly
        ' holding frmMerge is found, and Info.html is read from there.
        Dim page As String = File.ReadAllText(Path.Combine(Path.GetDirectoryName(New Uri(GetType(frmMerge).Assembly.CodeBase).LocalPath), "Info.html"))
        ' Every link name the help page hands to the form must be present as an href in the page.
        For Each link As String In {"LoadFiles", "LoadFolder", "upgrade", "features", "close"}
            Assert.Contains("href=""" & link & """", page)
        Next
        Using dialogs As New Dialogs()
            Dim f As frmMerge = OpenMain()
            Assert.True(f.wbInfo.Visible)
            ' The help page covers the whole list while the list is empty.
            Assert.True(f.wbInfo.Bounds.Contains(f.ActiveListView.Bounds))
            ' F1 reaches ProcessCmdKey with an empty Message, and each press toggles the help
            ' page.
            Run(f, "ProcessCmdKey", New Message(), Keys.F1)
            Assert.False(f.wbInfo.Visible)
            Run(f, "ProcessCmdKey", New Message(), Keys.F1)
            Assert.True(f.wbInfo.Visible)

            dialogs.Answer("Cancel")
            Follow(f, "LoadFiles")
            Assert.Equal("Select Source Documents (PDF Only)", dialogs.Messages.Last)
            dialogs.Answer("Cancel")
            Follow(f, "LoadFolder")
            ' Following LoadFolder raised a second dialog, the folder chooser, which the "Cancel"
            ' answer dismissed.
            Assert.Equal(2, dialogs.Messages.Count)
            Follow(f, "features")
            Follow(f, "close")
            Assert.False(f.wbInfo.Visible)

            Dim pdf As String = MakePdf(TestFolder("help") & "/Only.pdf", 1, 500)
            f.wbInfo.Visible = True
            dialogs.Answer("file:" & pdf)
            f.btnUploadFiles.PerformClick()
            ' Loading a file hides the help page, and clearing the list shows it again.
            Assert.False(f.wbInfo.Visible)
            Run(f, "btnClear_Click", Nothing, EventArgs.Empty)
            Assert.True(f.wbInfo.Visible)
            Assert.Empty(dialogs.Unanswered)
            f.Close()
        End Using
    End Sub

    ''' <summary>
    ''' What the page's link does: its click handler marks it, then the navigation it starts runs.
    ''' </summary>
    Private Shared Sub Follow(f As frmMerge, link As String)
        Run(f, "LinkClick", Nothing, EventArgs.Empty)
        ' The second argument is the target frame name; an empty string means the browser's main
        ' frame.
        Run(f, "webBrowser_Navigating", f.wbInfo, New WebBrowserNavigatingEventArgs(New Uri("file:///opt/help/" & link), ""))
    End Sub
End Class
