<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts with the shipped data files in Application.StartupPath, where the modules
''' look for them, and ends with them removed and the program's windows disposed.
''' </summary>
Public Class KasetyTests
    Implements IDisposable

    ''' <summary>
    ''' Lists the data files copied in before each test and deleted after it. Wydruk.txt is on the
    ''' list so that a printout written by one test is removed and never read by the next.
    ''' </summary>
    Private ReadOnly Pliki As String() = {"B2Main.cfg", "BP2Kas.cfg", "B2_Kaspl.txt", "B2_Kasgb.txt", "B2_Kasro.txt", "Wydruk.txt"}

    ''' <summary>
    ''' Copies each listed file found in the test output folder into Application.StartupPath,
    ''' overwriting older copies. Every test therefore starts from the same settings and message
    ''' files. A file missing from the output folder is skipped.
    ''' </summary>
    Public Sub New()
        For Each Plik As String In Pliki
            Dim Zrodlo As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Plik)
            If File.Exists(Zrodlo) Then File.Copy(Zrodlo, Path.Combine(Application.StartupPath, Plik), True)
        Next
    End Sub

    ''' <summary>
    ''' Setting the My.Forms entries to Nothing disposes those windows, so the next test's
    ''' PokazKasety gets a new Kasety whose Load reads the files again.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Global.KasetyK.My.MyProject.Forms.BP2_Pla_Tytul = Nothing
        Global.KasetyK.My.MyProject.Forms.Kasety = Nothing
        For Each Plik As String In Pliki
            File.Delete(Path.Combine(Application.StartupPath, Plik))
        Next
    End Sub

    ''' <summary>
    ''' Showing the default Kasety instance raises Load, which fills both title boxes before the
    ''' test reads them.
    ''' </summary>
    Private Function PokazKasety() As Global.KasetyK.Kasety
        Dim Okno As Global.KasetyK.Kasety = Global.KasetyK.My.MyProject.Forms.Kasety
        Okno.Show()
        Return Okno
    End Function

    <Fact>
    Public Sub Start_ShowsTitleLinesOfCfg()
        Dim Okno As Global.KasetyK.Kasety = PokazKasety()
        Assert.Equal("Hala produkcyjna - ściana podłużna", Okno.Text3_0.Text)
        Assert.Equal("Obudowa z kaset stalowych", Okno.Text4.Text)
    End Sub

    <Fact>
    Public Sub TitleDialog_ClearsEachBoxAndConfirmWritesBothLines()
        Dim Okno As Global.KasetyK.Kasety = PokazKasety()
        Dim Dialog As Global.KasetyK.BP2_Pla_Tytul = Global.KasetyK.My.MyProject.Forms.BP2_Pla_Tytul
        Dim Podpis As String = Nothing, PoPierwszym As String = Nothing, PoDrugim As String = Nothing
        ' ShowDialog blocks until the dialog closes, so the steps run from its Shown handler. They
        ' record the boxes after each clear button, then confirm with new text, which ends the
        ' dialog.
        AddHandler Dialog.Shown,
            Sub()
                Podpis = Dialog.cmdDalej_0.Text
                Dialog.Command2.PerformClick()
                PoPierwszym = Dialog.Text1_0.Text & "|" & Dialog.Text1_1.Text
                Dialog.Command3.PerformClick()
                PoDrugim = Dialog.Text1_0.Text & "|" & Dialog.Text1_1.Text
                Dialog.Text1_0.Text = "Magazyn B"
                Dialog.Text1_1.Text = "Kasety K-2"
                Dialog.cmdDalej_0.PerformClick()
            End Sub
        Okno.cmdTytul.PerformClick()
        Assert.Equal("Dalej", Podpis)
        ' After Command2 only the first box is empty, while the second still holds the line read
        ' from the settings.
        Assert.Equal("|Obudowa z kaset stalowych", PoPierwszym)
        Assert.Equal("|", PoDrugim)
        Assert.Equal({"Magazyn B", "Kasety K-2"}, {Nagl4, Nagl6})
        Assert.Equal({"Magazyn B", "Kasety K-2"}, {Okno.Text3_0.Text, Okno.Text4.Text})
    End Sub

    <Fact>
    Public Sub Closing_SavesSettingsThatCzytajCfgReadsBack()
        Dim Okno As Global.KasetyK.Kasety = PokazKasety()
        Nagl4 = "Magazyn B, hala 2"
        Nagl6 = ""
        Jezyk = 1
        Okno.Close()
        ' Every value reset here differs from the one asserted below, so those checks pass only if
        ' Czytaj_cfg really reads back what closing wrote.
        Nagl4 = "x" : Nagl6 = "x" : Jezyk = 0 : L = 0 : b = 0 : Obc_ob = 0 : Ssa_ch = 0 : LSt(2) = 0
        Czytaj_cfg()
        ' The empty Nagl6 must come back as an empty string.
        Assert.Equal({"Magazyn B, hala 2", ""}, {Nagl4, Nagl6})
        Assert.Equal(1, Jezyk)
        Assert.Equal({4500.0!, 600.0!, 1.25!, 0.9!}, {L, b, Obc_ob, Obc_ch})
        Assert.Equal({0.8, 0.6}, {CDbl(Ssa_ob), CDbl(Ssa_ch)})
        Assert.Equal({3, 4500, 4500, 0}, {CInt(Nr_stali), CInt(LSt(1)), CInt(LSt(2)), CInt(LSt(3))})
    End Sub

    <Fact>
    Public Sub Print_WritesHeaderWithCurrentTitleLines()
        Dim Okno As Global.KasetyK.Kasety = PokazKasety()
        Nagl4 = "Magazyn B"
        Nagl6 = "Kasety K-2"
        Okno.cmdDrukuj.PerformClick()
        Dim Linie As String() = File.ReadAllLines(Path.Combine(Application.StartupPath, "Wydruk.txt"))
        ' The header is 21 lines, with the title lines at indexes 14 and 16 and the date line at
        ' 18.
        Assert.Equal(21, Linie.Length)
        Assert.Equal("14,178.,0.,0,1", Linie(0))
        Assert.Equal("14,143.,0.,1", Linie(10))
        Assert.Equal({"Magazyn B", "Kasety K-2"}, {Linie(14), Linie(16)})
        Assert.StartsWith(Format(Now, "dd/MM/yy"), Linie(18))
        Assert.Equal("ver. 2.0.5", Linie(20))
    End Sub

    <Fact>
    Public Sub CzytajMsg_TwoGivesRomanianAboveTwoEnglish()
        Jezyk = 2
        Czytaj_Msg()
        Assert.Equal("Continuă", Msgtxt(47))
        ' 3 is above the languages the files cover, so the messages come out English and Jezyk is
        ' set back to 1.
        Jezyk = 3
        Czytaj_Msg()
        Assert.Equal("Next", Msgtxt(47))
        Assert.Equal(1, Jezyk)
    End Sub

    <Theory>
    <InlineData("en-US")>
    <InlineData("pl-PL")>
    Public Sub CzytajSng_ReadsCommaAndDotAndGivesZeroForText(Kultura As String)
        ' The test runs under a dot-decimal culture and a comma-decimal culture, so CzytajSng must
        ' accept both separators whatever the culture is. The Finally block restores the culture
        ' for later tests.
        Dim Poprzednia As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(Kultura)
        Try
            Assert.Equal(2.5!, CzytajSng("2,5"))
            Assert.Equal(2.5!, CzytajSng("2.5"))
            For Each Tekst As String In {"", "abc"}
                ' WyjscieSng is set to True first, so the assertion proves that CzytajSng itself
                ' clears it for empty or non-numeric text.
                Glow_mod.WyjscieSng = True
                Assert.Equal(0!, CzytajSng(Tekst))
                Assert.False(Glow_mod.WyjscieSng)
            Next
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Poprzednia
        End Try
    End Sub

    <Fact>
    Public Sub CzytajSng_OverflowShowsMessageAndGivesZero()
        Dim Podpis As String = Nothing
        ' 1e60 is beyond the range of Single, so CzytajSng shows a modal message that blocks the
        ' call. The Timer ticks inside that message loop, reads the caption of the last opened
        ' form and closes it, which lets the call return 0.
        Using Zegar As New Timer With {.Interval = 200}
            AddHandler Zegar.Tick,
                Sub()
                    Zegar.Stop()
                    Dim Komunikat As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                    Podpis = Komunikat.Text
                    Komunikat.Close()
                End Sub
            Zegar.Start()
            Assert.Equal(0!, CzytajSng("1e60"))
        End Using
        Assert.Equal("TORTATO", Podpis)
    End Sub

End Class
