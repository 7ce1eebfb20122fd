Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

''' <summary>
''' The calculator, the currency calculator and the daily exchange rates, read from the
''' stand-in feed in stubs/ecb through a local http.server used as web proxy. Every test goes
''' through it, since each start of the main window asks for the feed.
''' </summary>
Public Class CalculatorTests
    Implements IDisposable

    Private ReadOnly OldProxy As IWebProxy = WebRequest.DefaultWebProxy
    Private ReadOnly Feed As Process = StartFeed()

    Public Sub Dispose() Implements IDisposable.Dispose
        WebRequest.DefaultWebProxy = OldProxy
        If Not Feed.HasExited Then Feed.Kill()
        Feed.WaitForExit()
        Feed.Dispose()
    End Sub

    <Fact>
    Public Sub Calculator_OneWindow_ComputesKeysAndButtons()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            Main.tabMenuMain.SelectedTab = Main.tabMenuTools
            Main.btnCalc.PerformClick()
            Application.DoEvents()
            Dim Calc As frmCalculator = Application.OpenForms.OfType(Of frmCalculator)().Single()
            Assert.False(Main.btnCalc.Enabled)
            Keys(Calc, "12+3*2" & vbCr)
            Assert.Equal("30", Calc.lblResult.Text)
            Keys(Calc, ChrW(27))
            Assert.Equal("0", Calc.lblResult.Text)
            For Each Btn As Button In {Calc.btn2, Calc.btn0, Calc.btn0, Calc.btnPlus, Calc.btn1, Calc.btn0, Calc.btnPerc, Calc.btnEnter}
                Btn.PerformClick()
            Next
            Assert.Equal("220", Calc.lblResult.Text)
            Calc.Close()
            Assert.True(Main.btnCalc.Enabled)
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub Calculator_Rules_ChainsPercentPointAndSign()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            Main.tabMenuMain.SelectedTab = Main.tabMenuTools
            Main.btnCalc.PerformClick()
            Dim Calc As frmCalculator = Application.OpenForms.OfType(Of frmCalculator)().Single()
            ' Left to right, not by precedence; the display shows each step.
            Keys(Calc, "2+3*")
            Assert.Equal("5", Calc.lblResult.Text)
            Keys(Calc, "4" & vbCr)
            Assert.Equal("20", Calc.lblResult.Text)
            ' A second operator right after the first is ignored.
            Keys(Calc, ChrW(8) & "9-+4" & vbCr)
            Assert.Equal("5", Calc.lblResult.Text)
            ' A digit after = starts a new number; percent alone divides by 100.
            Keys(Calc, "50%" & vbCr)
            Assert.Equal("0.5", Calc.lblResult.Text)
            ' Both "." and "," give the separator once; +/- toggles the sign.
            Keys(Calc, ChrW(8) & "1..5,")
            Assert.Equal("1.5", Calc.lblResult.Text)
            Calc.btnSign.PerformClick()
            Keys(Calc, "*2" & vbCr)
            Assert.Equal("-3", Calc.lblResult.Text)
            ' A lone "-" from +/- on a fresh display counts as 0.
            Keys(Calc, ChrW(27))
            Calc.btnSign.PerformClick()
            Keys(Calc, "+5" & vbCr)
            Assert.Equal("5", Calc.lblResult.Text)
            Calc.Close()
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub Calculator_DivisionByZero_ShowsMessage_KeepsDividend()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            Main.tabMenuMain.SelectedTab = Main.tabMenuTools
            Main.btnCalc.PerformClick()
            Dim Calc As frmCalculator = Application.OpenForms.OfType(Of frmCalculator)().Single()
            Dim Title As String = Nothing
            TestHome.OnDialog(Sub(f)
                                  Title = f.Text
                                  TestHome.Click(f, "OK")
                              End Sub)
            Keys(Calc, "8/0" & vbCr)
            Assert.Equal("Calculator", Title)
            Assert.Equal("8", Calc.lblResult.Text)
            Keys(Calc, "+2" & vbCr)
            Assert.Equal("10", Calc.lblResult.Text)
            Calc.Close()
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub CurrCalculator_ConvertsWithFeedRates_BothWays()
        Dim Folder As String = TestHome.Fresh()
        Dim Main As frmMain = Nothing
        Try
            Main = TestHome.StartMain()
            Main.tabMenuMain.SelectedTab = Main.tabMenuTools
            Main.btnCurrCalc.PerformClick()
            Application.DoEvents()
            Dim Conv As frmCurrCalculator = Application.OpenForms.OfType(Of frmCurrCalculator)().Single()
            Assert.False(Main.btnCurrCalc.Enabled)
            Assert.Equal("0.00", Conv.txtInput.Text)
            Conv.cmbInput.SelectedItem = "EUR"
            Conv.cmbOutPut.SelectedItem = "USD"
            Conv.txtInput.Text = "100"
            Enter(Conv, "txtInput_KeyPress")
            Assert.Equal("125.00", Conv.txtOutPut.Text)
            Assert.Contains("Exchange rate from " & CStr(Today), Conv.lblInfo.Text)
            Assert.EndsWith("1 EUR = 1.2500 USD", Conv.lblInfo.Text)
            Conv.txtOutPut.Text = "50"
            Enter(Conv, "txtOutPut_KeyPress")
            Assert.Equal("40.00", Conv.txtInput.Text)
            Assert.EndsWith("1 EUR = 1.2500 USD", Conv.lblInfo.Text)
            ' A seven-digit amount keeps its cents.
            Conv.txtInput.Text = "1234567.89"
            Enter(Conv, "txtInput_KeyPress")
            Assert.Equal("1543209.86", Conv.txtOutPut.Text)
            Conv.Close()
            Assert.True(Main.btnCurrCalc.Enabled)
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub ReadInCurrencies_AtStart_FromFeed_SavedAtClose_AnyCulture()
        Dim Folder As String = TestHome.Fresh()
        Try
            ' The start reads the feed: its currencies only, as factors to the base currency.
            Dim Main As frmMain = TestHome.StartMain()
            Assert.Equal("USD", MainOptions.BaseCurr.Name)
            Assert.Equal(31, Currencies.Length)
            Assert.DoesNotContain(Currencies, Function(c) c.Name = "HRK")
            Assert.Equal(1.25, Rate("EUR").Factor, 6)
            Assert.Equal(1.25 / 150, Rate("JPY").Factor, 9)
            Assert.Equal(Today, Rate("GBP").CurrencyDate)
            Main.Close()
            Dim Lines() As String = File.ReadAllLines(Path.Combine(Folder, "Currencies.csv"))
            Assert.Contains("EUR;1.25;" & CStr(Today), Lines)
            Assert.Equal(31, Lines.Length)

            ' The feed writes its rates with a point whatever the culture.
            Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                ReadIn_Currencies()
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = Culture
            End Try
            Assert.Equal(1.25, Rate("EUR").Factor, 6)
        Finally
            CloseAll()
        End Try
    End Sub

    ''' <summary>
    ''' Apart from the test above: the program never closes the feed's response, so each read
    ''' holds one of the two connections allowed to the proxy, and a third read waits 100 s.
    ''' </summary>
    <Fact>
    Public Sub ReadInCurrencies_DefaultFollowsFeed_KeptWithoutFeed()
        Dim Folder As String = TestHome.Fresh()
        Dim Saved As Opt = MainOptions
        Try
            ' With "current exchange rate" on, the default currency's factor follows the feed.
            MainOptions.BaseCurr.Name = "USD"
            MainOptions.DefCurr.Name = "GBP"
            MainOptions.DefCurr.Factor = 1
            MainOptions.CurrentExchRate = True
            ReadIn_Currencies()
            Assert.Equal(1.25 / 0.8, MainOptions.DefCurr.Factor, 6)

            ' Without the feed the stored rates stay, dates included.
            Feed.Kill()
            Feed.WaitForExit()
            File.WriteAllLines(Path.Combine(Folder, "Currencies.csv"), {"EUR;1.5;" & CStr(#1/2/2025#), "USD;1;" & CStr(#1/2/2025#), "GBP;2;" & CStr(#1/2/2025#)})
            ReadIn_Currencies()
            Assert.Equal(3, Currencies.Length)
            Assert.Equal(1.5, Rate("EUR").Factor)
            Assert.Equal(#1/2/2025#, Rate("EUR").CurrencyDate)
            Assert.Equal(2.0, MainOptions.DefCurr.Factor)
        Finally
            MainOptions = Saved
        End Try
    End Sub

    Private Shared Sub CloseAll()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
            f.Close()
        Next
    End Sub

    Private Shared Function Rate(Name As String) As Curr
        Return Currencies.Single(Function(c) c.Name = Name)
    End Function

    ''' <summary>Types Text into the calculator through its own KeyPress handler.</summary>
    Private Shared Sub Keys(Calc As frmCalculator, Text As String)
        Dim Handler As MethodInfo = GetType(frmCalculator).GetMethod("frmCalculator_KeyPress", BindingFlags.NonPublic Or BindingFlags.Instance)
        For Each c As Char In Text
            Handler.Invoke(Calc, {Calc, New KeyPressEventArgs(c)})
        Next
    End Sub

    Private Shared Sub Enter(Conv As frmCurrCalculator, HandlerName As String)
        TestHome.CallPrivate(Conv, HandlerName, Conv, New KeyPressEventArgs(ChrW(13)))
    End Sub

    ''' <summary>
    ''' Serves stubs/ecb with python3's http.server on a free 127.0.0.1 port and makes it the web
    ''' proxy, so the program's request for the feed's URL is answered from the stand-in file.
    ''' </summary>
    Private Shared Function StartFeed() As Process
        Dim Dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(Dir, "stubs", "ecb"))
            Dir = Path.GetDirectoryName(Dir.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Dim Port As Integer = CType(Listener.LocalEndpoint, IPEndPoint).Port
        Listener.Stop()
        Dim Server As Process = Process.Start(New ProcessStartInfo("python3", "-m http.server --bind 127.0.0.1 " & Port & " --directory " & Path.Combine(Dir, "stubs", "ecb")) With {.UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True})
        Server.BeginErrorReadLine()
        Server.BeginOutputReadLine()
        For i = 1 To 100
            Try
                Using Client As New TcpClient("127.0.0.1", Port)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & Port)
        Return Server
    End Function
End Class
