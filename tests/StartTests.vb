''' <summary>
''' Checks a first start in an empty home folder: the main window opens with three table tabs and
''' some categories, writes the options, category and data files with the income CSV's header, and a
''' second start reads back the same number of categories. A second test reads the main options
''' under the en-GB culture and expects GBP as base currency.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub Start_OnEmptyHome_SavesFiles_AndSecondStartReadsThem()
        Dim Folder As String = TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Assert.True(Main.Visible)
        Assert.Equal(3, Main.tabTableMain.TabCount)
        Dim Categories As Integer = Main.cmbCategory.Items.Count
        Assert.True(Categories > 0)
        Main.Close()

        For Each Name As String In {"HB90MainOpt.hb", "KategEin.hb", "KategAusFix.hb", "KategAusVar.hb",
                                    "HBDaten/DataIncome_90.csv", "HBDaten/DataExpFix_90.csv", "HBDaten/DataExpVar_90.csv"}
            Assert.True(File.Exists(Path.Combine(Folder, Name)), Name)
        Next
        Assert.StartsWith("ID;Category;Sub category;Remarks;Date;Amount;Currency", File.ReadAllText(Path.Combine(Folder, "HBDaten/DataIncome_90.csv")))

        Dim Second As frmMain = TestHome.StartMain()
        Assert.Equal(Categories, Second.cmbCategory.Items.Count)
        Second.Close()
    End Sub

    <Fact>
    Public Sub FirstStart_BritishCulture_TakesPoundAsBaseCurrency()
        Dim Folder As String = TestHome.Fresh()
        Dim Old As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            MainOptions_Read(Path.Combine(Folder, "HB90MainOpt.hb"))
        Finally
            ' The thread's culture is restored even if reading throws, so later tests run under
            ' their usual culture.
            Threading.Thread.CurrentThread.CurrentCulture = Old
        End Try
        Assert.Equal("GBP", MainOptions.BaseCurr.Name)
    End Sub
End Class
