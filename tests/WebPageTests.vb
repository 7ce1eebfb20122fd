Imports System.Reflection
Imports System.Threading

''' <summary>
''' Web pages open through the browser stand-in (stubs/urls first on PATH, log in BROWSER_LOG),
''' the full-version window and the ad window show their texts and price, and the activation
''' refuses a wrong and ignores an empty code.
''' </summary>
Public Class WebPageTests
    Implements IDisposable

    ''' <summary>
    ''' Found once for the class by walking up from the test binaries' folder.
    ''' </summary>
    Private Shared ReadOnly Stubs As String = FindStubs()
    ''' <summary>
    ''' Each test instance gets a log name of its own, so one test never reads a URL another test
    ''' logged.
    ''' </summary>
    Private ReadOnly Log As String = Path.Combine(Path.GetTempPath(), "hab-browser-" & Guid.NewGuid().ToString("N") & ".log")
    ''' <summary>
    ''' Kept to be put back in Dispose, since the tests change the shared language.
    ''' </summary>
    Private ReadOnly Language As String = MainOptions.Language

    Public Sub New()
        Dim Urls As String = Path.Combine(Stubs, "urls")
        ' stubs/urls goes to the front of PATH only once per process: later instances find it
        ' already leading and add nothing. The colon is the Unix PATH separator.
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(Urls & ":") Then
            Environment.SetEnvironmentVariable("PATH", Urls & ":" & Environment.GetEnvironmentVariable("PATH"))
        End If
        Environment.SetEnvironmentVariable("BROWSER_LOG", Log)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        MainOptions.Language = Language
        File.Delete(Log)
    End Sub

    <Fact>
    Public Sub MainHelp_OpensThePageOfEachLanguageSoftwareTypeAndEdition()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            For Each Lang As String In {"Deutsch", "English", "Espanol"}
                MainOptions.Language = Lang
                ' The German page is index.php and every other language takes index_en.php. The
                ' version parameter is DL for the free download, DLP with the full version and CD
                ' for the CD software type.
                Dim Page As String = "http://www.budget-app.example/" & If(Lang = "Deutsch", "index.php", "index_en.php") & "?os=win&version="
                MainOptions.FullVersion = False
                Assert.Equal(Page & "DL", Opened(Main.btnHelp))
                MainOptions.FullVersion = True
                Assert.Equal(Page & "DLP", Opened(Main.btnHelp))
                MainOptions.FullVersion = False
                ' SoftwareType goes back to DL inside the loop so each language starts from the
                ' download version; Finally repeats this in case an assertion fails.
                SoftwareType = "CD"
                Assert.Equal(Page & "CD", Opened(Main.btnHelp))
                SoftwareType = "DL"
            Next
        Finally
            MainOptions.FullVersion = False
            SoftwareType = "DL"
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RegisterAndEvaluationHelp_OpenThePageOfEachLanguage()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Click(Main.btnOverView)
        ' The evaluation window opens without blocking, so exactly one is found after the click.
        Dim Eval As frmEvaluation = Application.OpenForms.OfType(Of frmEvaluation)().Single()
        Try
            For Each Lang As String In {"Deutsch", "English", "Espanol"}
                MainOptions.Language = Lang
                ' Only German gets lan=de; English and Spanish both get lan=en.
                Assert.Equal("http://www.software-vendor.example/php/registration/register.php?softw=HB&lan=" & If(Lang = "Deutsch", "de", "en"), Opened(Main.btnRegister))
                Assert.Equal("http://www.budget-help.example/" & If(Lang = "Deutsch", "eval_01.php", "eval_01_en.php") & "?show=&os=win", Opened(Eval.btnHelp))
            Next
        Finally
            Eval.Close()
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FullVersionButton_OpensWindowWithPrice_BuyOpensPage_WrongCodeRefused_EmptyIgnored()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Dim Shown As frmFullVersion = Nothing
        ' Empty and Wrong are filled inside the dialog's handler, which runs before Click returns.
        Dim Description As String = "", Pages As New List(Of String), Empty, Wrong As List(Of String)
        Dim StaysOpen As Boolean = False, AllSelected As Boolean = False
        Assert.True(Main.btnFullVersion.Visible)
        ' Everything happens inside the handler because the full-version window is modal: once
        ' Close runs, ShowDialog returns and the click can finish.
        TestHome.OnDialog(
            Sub(f)
                Shown = TryCast(f, frmFullVersion)
                Description = Shown.lblDescription.Text
                For Each Lang As String In {"Deutsch", "English", "Espanol"}
                    MainOptions.Language = Lang
                    ' The language is switched while the window stays open, and the buy button
                    ' follows it on each click.
                    Pages.Add(Opened(Shown.btnBuy))
                Next
                ' From here on the language is English, so the refusal text compared below is the
                ' English one.
                MainOptions.Language = "English"
                ' An empty box does nothing, by the button and by Enter.
                Shown.txtActivationCode.Text = ""
                Empty = MessagesOf(
                    Sub()
                        Shown.btnActivate.PerformClick()
                        ' Enter in the box, character 13, goes to the private KeyPress handler as
                        ' the event would send it.
                        TestHome.CallPrivate(Shown, "txtActivationCode_KeyPress", Shown.txtActivationCode, New KeyPressEventArgs(ChrW(13)))
                    End Sub)
                Shown.txtActivationCode.Text = "WRONG-CODE-0"
                Wrong = MessagesOf(AddressOf Shown.btnActivate.PerformClick)
                StaysOpen = Shown.Visible
                AllSelected = Shown.txtActivationCode.SelectionLength = Shown.txtActivationCode.Text.Length
                Shown.Close()
            End Sub)
        ' The handler is registered first, since this click blocks until the window closes.
        Click(Main.btnFullVersion)
        Try
            Assert.NotNull(Shown)
            Assert.Empty(Empty)
            Assert.Equal("To buy the full version 'Household Accounting Book 9.0 Premium' for only 5.49 €, please click here...", Description)
            ' German takes fullvers.php, while English and Spanish take fullvers_en.php, all with
            ' version=DL.
            Assert.Equal({"http://www.budget-docs.example/fullvers.php?version=DL", "http://www.budget-docs.example/fullvers_en.php?version=DL",
                          "http://www.budget-docs.example/fullvers_en.php?version=DL"}, Pages.ToArray())
            Assert.Equal({"Activation was not successfull. Please check the entered code for errors! For any questions, please contact us at www.support-site.example!"}, Wrong.ToArray())
            Assert.True(StaysOpen)
            Assert.True(AllSelected)
            Assert.False(MainOptions.FullVersion)
            Assert.True(Main.btnFullVersion.Visible)
        Finally
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AdWindow_ShowsConvertedPrice_BuyOpensFullVersion_MoreInfoOpensPageOfEachLanguageAndFunction()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        ' Currencies and both options are shared state; they are saved here and restored in
        ' Finally.
        Dim Saved() As Curr = Currencies, SavedDef As Curr = MainOptions.DefCurr, SavedRate As Boolean = MainOptions.CurrentExchRate
        Dim Description As String = "", BuyOpened As Boolean = False, AdStaysOpen As Boolean = False
        Try
            ' Today's rate of the default currency converts the euro price: 1 / 0.5 * 5.49 = 10.98.
            Currencies = {New Curr With {.Name = "EUR", .Factor = 1, .CurrencyDate = Today},
                          New Curr With {.Name = "USD", .Factor = 0.5, .CurrencyDate = Today}}
            MainOptions.DefCurr = Currencies(1)
            MainOptions.CurrentExchRate = True
            TestHome.OnDialog(
                Sub(f)
                    Dim Ad As frmFullVersionAd = DirectCast(f, frmFullVersionAd)
                    Description = Ad.lblDescription.Text
                    ' This handler is registered inside the ad's handler before Buy is clicked,
                    ' because the full-version window opens modally from the ad window.
                    TestHome.OnDialog(
                        Sub(g)
                            BuyOpened = TypeOf g Is frmFullVersion AndAlso DirectCast(g, frmFullVersion).lblDescription.Text.Contains("5.49 € (10.98 USD)")
                            g.Close()
                        End Sub)
                    Ad.btnBuyFullVers.PerformClick()
                    AdStaysOpen = Ad.Visible
                    Ad.Close()
                End Sub)
            ' In the free version the expenses button opens the ad window for its function.
            Click(Main.btnExpenses)
            Assert.Equal("The supplementary function 'graphical distribution' requires the full version of this software. You can buy this full version for 5.49 € (10.98 USD).", Description)
            Assert.True(BuyOpened)
            Assert.True(AdStaysOpen)
            Assert.False(MainOptions.FullVersion)

            ' Under a German culture the price text "5.49" still reads as 5.49 € in all three places.
            Dim Culture As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
            Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                ' Neither window is shown. Calling the private language methods directly rebuilds
                ' their texts under the German culture, which formats the converted amount as
                ' 10,98 while the euro price stays 5.49.
                Using Ad As New frmFullVersionAd With {.FunctionName = "Expenses"}, Full As New frmFullVersion
                    TestHome.CallPrivate(Main, "SetLanguageMain")
                    TestHome.CallPrivate(Ad, "SetLanguageFullVersionAd")
                    TestHome.CallPrivate(Full, "SetLanguageFullVersion")
                    Assert.All({Main.btnFullVersion.Text, Ad.lblDescription.Text, Full.lblDescription.Text}, Sub(t) Assert.Contains("5.49 € (10,98 USD)", t))
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = Culture
            End Try

            For Each Lang As String In {"Deutsch", "English", "Espanol"}
                MainOptions.Language = Lang
                For Each Func As String In {"Expenses", "Development", "Print"}
                    Dim Ad As New frmFullVersionAd With {.FunctionName = Func}
                    Ad.Show()
                    ' LinkLabel's protected OnLinkClicked raises LinkClicked as a real click
                    ' would, and reflection is the way to reach it from outside.
                    Dim Page As String = Opened(Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ad.lnkMoreInfo, {New LinkLabelLinkClickedEventArgs(Nothing)}))
                    Ad.Close()
                    ' Expenses maps to eval_02, Development to eval_03 and Print to eval_04, with
                    ' _en for every language but German: Development in English gives
                    ' eval_03_en.php?os=win.
                    Assert.Equal("http://www.budget-planner.example/eval_0" & If(Func = "Expenses", "2", If(Func = "Development", "3", "4")) & If(Lang = "Deutsch", "", "_en") & ".php?os=win", Page)
                Next
            Next
        Finally
            Currencies = Saved
            MainOptions.DefCurr = SavedDef
            MainOptions.CurrentExchRate = SavedRate
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RewardAccountLink_OpensItsUrl_FromMainGridAndOptions()
        Dim Url As String = "http://www.reward-test.example/account"
        ' The link is made below stubs/urls at a path built from the URL's parts (http:, the host
        ' and account) and points at stubs/browser. ln -sf replaces a link left from an earlier
        ' run.
        Dim Link As String = Path.Combine(Stubs, "urls", "http:", "www.reward-test.example", "account")
        Directory.CreateDirectory(Path.GetDirectoryName(Link))
        Process.Start("ln", "-sf """ & Path.Combine(Stubs, "browser") & """ """ & Link & """").WaitForExit()
        Dim Folder As String = TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            ' The option is set and the window closed. The CSV then gains one account row with
            ' today's date and the URL, and a new main window reads that row on start.
            MainOptions.ShowRewardPoints = True
            Main.Close()
            File.AppendAllText(Path.Combine(Folder, "HBDaten/RewardPoints.csv"), "Miles;" & Today.ToShortDateString() & ";0;" & Url & ";" & vbCrLf)
            Main = TestHome.StartMain()
            Main.tabTableMain.SelectedTab = Main.tabRewPoints
            Application.DoEvents()
            Dim Grid As DataGridView = Main.dgvRewPoints
            Grid.Rows(0).Selected = True
            ' The press point is 5 pixels past the first two columns and 5 below the header, in
            ' the first row's third column: with columns 100 and 80 wide, X is 185.
            Dim Down As New MouseEventArgs(MouseButtons.Left, 1, Grid.Columns(0).Width + Grid.Columns(1).Width + 5, Grid.ColumnHeadersHeight + 5, 0)
            Assert.Equal(Url, Opened(Sub() TestHome.CallPrivate(Main, "dgvRewPoints_MouseDown", Grid, Down)))

            Dim Page As String = ""
            TestHome.OnDialog(
                Sub(f)
                    Dim Options As frmOptions = DirectCast(f, frmOptions)
                    Options.lstRewAccounts.SelectedIndex = 0
                    Page = Opened(Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Options.lblRewLink, {New LinkLabelLinkClickedEventArgs(Nothing)}))
                    ' Cancel closes the dialog, letting the click on the options button return.
                    TestHome.Click(Options, "Cancel")
                End Sub)
            Click(Main.btnOptions)
            Assert.Equal(Url, Page)
        Finally
            MainOptions.ShowRewardPoints = False
            Main.Close()
            File.Delete(Link)
            ' The host folder holds only the link, so it can be removed once the link is gone.
            Directory.Delete(Path.GetDirectoryName(Link))
        End Try
    End Sub

    ''' <summary>Clicks Button, selecting its menu tab first as a user would.</summary>
    Private Shared Sub Click(Button As Button)
        If TypeOf Button.Parent Is TabPage Then DirectCast(Button.Parent.Parent, TabControl).SelectedTab = DirectCast(Button.Parent, TabPage)
        Button.PerformClick()
    End Sub

    Private Function Opened(Button As Button) As String
        Return Opened(Sub() Click(Button))
    End Function

    ''' <summary>Runs Job and returns the URL the browser stand-in logged for it, or the message it showed.</summary>
    Private Function Opened(Job As Action) As String
        ' The log is cleared first so a URL from an earlier job is never returned.
        File.Delete(Log)
        Dim Shown As List(Of String) = MessagesOf(Job)
        ' A message box takes precedence over the log: its first text comes back with the prefix
        ' "message: ", so a test expecting a URL fails showing what was said.
        If Shown.Count > 0 Then Return "message: " & Shown(0)
        ' Polls every 50 ms for up to 10 seconds until the log ends in a line feed, that is, a
        ' finished line; the whole log is returned trimmed.
        Dim Until As Date = Now.AddSeconds(10)
        Do While Now < Until
            If File.Exists(Log) AndAlso File.ReadAllText(Log).EndsWith(vbLf) Then Return File.ReadAllText(Log).TrimEnd()
            Thread.Sleep(50)
        Loop
        Return "(nothing opened)"
    End Function

    ''' <summary>Runs Job, answers every message box it shows with OK and returns their texts.</summary>
    Private Shared Function MessagesOf(Job As Action) As List(Of String)
        Dim Texts As New List(Of String)
        ' A Windows Forms timer ticks only while messages are pumped, here inside the modal loop
        ' of each box that Job shows.
        Dim Ticker As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler Ticker.Tick,
            Sub()
                ' Boxes are recognised by Mono's MessageBoxForm type name. The list is copied
                ' first because clicking OK closes the box and changes OpenForms.
                For Each Box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.GetType().Name = "MessageBoxForm").ToList()
                    Texts.Add(TestHome.MessageText(Box))
                    TestHome.Click(Box, "OK")
                Next
            End Sub
        Ticker.Start()
        Try
            Job()
        Finally
            ' Disposing stops the timer even if Job throws.
            Ticker.Dispose()
        End Try
        Return Texts
    End Function

    Private Shared Function FindStubs() As String
        Dim Folder As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(Folder, "stubs"))
            ' BaseDirectory ends with a slash, which is trimmed so that GetDirectoryName moves up
            ' one level instead of returning the same folder. With no stubs folder anywhere, the
            ' walk reaches the root, GetDirectoryName gives Nothing and Path.Combine throws.
            Folder = Path.GetDirectoryName(Folder.TrimEnd("/"c))
        Loop
        Return Path.Combine(Folder, "stubs")
    End Function
End Class
