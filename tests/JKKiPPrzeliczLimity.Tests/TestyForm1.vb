' The jobs of Form1, run in the test's own process as the program joins them.
Imports JK_Bibliotekax_4
Imports Xunit

''' <summary>
''' Each test gets its own instance, so Wspolne's constructor and Dispose wrap every Fact: registry
''' settings are wiped, the counts are zeroed and the demo licence is set back, and no saved choice
''' carries over between tests.
''' </summary>
Public Class TestyForm1
    Inherits Wspolne

    <Fact>
    Public Sub Start_pokazuje_firmy_i_aktywne_limity_z_zapisanymi_wyborami()
        ' The expected rows treat " tak " as checked, so the stored value is expected to be
        ' compared trimmed and without regard to case.
        Zapisz("Baza^cdn_produkcja", " tak ", Konfiguracja)
        Zapisz("Kod limitu^UW", "TAK", "cdn_demo")
        Zapisz("Kod limitu^OP", "Nie", "cdn_demo")
        Zapisz("Kod limitu^BT", " ", "cdn_demo")
        Zapisz("Kod limitu^UD'K", "Tak", "cdn_produkcja")
        Dim Forma = Otworz()
        Assert.Equal({"False|DEMO|cdn_demo", "True|PRODUKCJA|cdn_produkcja"}, Wiersze(Forma.DGV_Bazy, "DGV_Bazy_Check", "DGV_Bazy_Akronim", "DGV_Bazy_PlikSQL"))
        Assert.True(Forma.DGV_Bazy.Rows(0).Selected)
        ' OP's "Nie" shows False, and the blank BT shows an empty cell. UD'K's "Tak" is saved for
        ' cdn_produkcja, so it stays empty in cdn_demo, the company selected first.
        Assert.Equal({"True|UW", "False|OP", "|UD'K", "|BT"}, Wiersze(Forma.DGV_Limity, "DGV_LNB_Check", "DGV_LNB_Skrot"))
        Assert.True(Forma.SS_Gorny.Visible And Forma.SS_Dolny.Visible)
    End Sub

    <Fact>
    Public Sub Zaznaczenie_firmy_zapisuje_sie_dla_serwera()
        ' Row 1 is PRODUKCJA. A company's choice is saved under the configuration database, so a
        ' second form reads it back, and a second click turns it into "Nie".
        Kliknij(Otworz().DGV_Bazy, 1)
        Assert.Equal("Tak", JK_CFG_Odczytaj_Wartosc("Baza^cdn_produkcja", Konfiguracja, ""))
        Dim Forma = Otworz()
        Assert.Equal({False, True}, Wiersze(Forma.DGV_Bazy, "DGV_Bazy_Check").Select(AddressOf Boolean.Parse))
        Kliknij(Forma.DGV_Bazy, 1)
        Assert.Equal("Nie", JK_CFG_Odczytaj_Wartosc("Baza^cdn_produkcja", Konfiguracja, ""))
        Assert.Equal({"False", "False"}, Wiersze(Otworz().DGV_Bazy, "DGV_Bazy_Check"))
    End Sub

    <Fact>
    Public Sub Zaznaczenie_limitu_zapisuje_sie_tylko_dla_biezacej_firmy()
        ' Row 1 of the limits is OP, and the limits shown belong to cdn_demo, so the choice lands
        ' only in that company's subkey. cdn_produkcja gives the default "".
        Kliknij(Otworz().DGV_Limity, 1)
        Assert.Equal("Tak", JK_CFG_Odczytaj_Wartosc("Kod limitu^OP", "cdn_demo", ""))
        Assert.Equal("", JK_CFG_Odczytaj_Wartosc("Kod limitu^OP", "cdn_produkcja", ""))
        Dim Forma = Otworz()
        Assert.Equal({"", "True", "", ""}, Wiersze(Forma.DGV_Limity, "DGV_LNB_Check"))
        Kliknij(Forma.DGV_Limity, 1)
        Assert.Equal("Nie", JK_CFG_Odczytaj_Wartosc("Kod limitu^OP", "cdn_demo", ""))
    End Sub

    <Fact>
    Public Sub Wybor_wiersza_firmy_czyni_ja_biezaca()
        Zapisz("Kod limitu^SZ", "Tak", "cdn_produkcja")
        Dim Forma = Otworz()
        ' Moving the current cell, with no click, is enough to switch the company and reload its
        ' limits, which here include SZ.
        Forma.DGV_Bazy.CurrentCell = Forma.DGV_Bazy.Rows(1).Cells(1)
        Assert.Equal({"cdn_produkcja", "PRODUKCJA"}, {__OPT_Aktualna_Baza, __OPT_Aktualna_Baza_Akronim})
        Assert.Equal({"|UW", "|OP", "|UD'K", "|BT", "True|SZ"}, Wiersze(Forma.DGV_Limity, "DGV_LNB_Check", "DGV_LNB_Skrot"))
    End Sub

    <Fact>
    Public Sub Odswiezenie_wczytuje_limity_i_wybory_na_nowo()
        Dim Forma = Otworz()
        ' The choice is saved after the form has loaded, so only the refresh shows it: BT, row 3,
        ' becomes True.
        Zapisz("Kod limitu^BT", "Tak", "cdn_demo")
        Forma.Button_OdswiezLP.PerformClick()
        Assert.Equal({"", "", "", "True"}, Wiersze(Forma.DGV_Limity, "DGV_LNB_Check"))
    End Sub

    ' Behind the licence check, which only a test's own call passes.
    <Fact>
    Public Sub Przeliczanie_przelicza_tylko_zaznaczone_tegoroczne_limity_zatrudnionych()
        _Czy_Wersja_Demo = False
        Zapisz("Kod limitu^UW", "Tak", "cdn_produkcja")
        Dim Forma = Otworz()
        Kliknij(Forma.DGV_Bazy, 0)
        ' Rows 0, 2 and 3 are UW, UD'K and BT. OP is left unchecked.
        For Each Wiersz In {0, 2, 3}
            Kliknij(Forma.DGV_Limity, Wiersz)
        Next
        Forma.Button_Zapisz.PerformClick()
        ' UD'K holds an apostrophe; BT has no absence type and is skipped.
        Assert.Equal("1/1/0:2 1/4/0:2 2/1/0:2 2/4/0:2 4/1/0:2 4/4/0:2", Przeliczone("cdn_demo"))
        ' UW is saved for cdn_produkcja, but its company row was never checked.
        Assert.Equal("", Przeliczone("cdn_produkcja"))
        Assert.Equal("Koniec przeliczania.", Forma.TSL_Status.Text)
    End Sub

    ' A company whose database cannot be read lists no limits, logs the error and stops no other.
    <Fact>
    Public Sub Firma_bez_bazy_nie_wstrzymuje_przeliczania_innych()
        _Czy_Wersja_Demo = False
        ' The CDN.Bazy row outlives the registry reset, so Finally removes it. Sorted by name,
        ' ARCHIWUM comes first, and its unreadable database yields an empty table, hence no limit
        ' rows.
        Sql(Konfiguracja, "INSERT INTO CDN.Bazy (Baz_Nazwa, Baz_NazwaBazy) VALUES ('ARCHIWUM', 'cdn_archiwum')")
        Try
            Zapisz("Kod limitu^UW", "Tak", "cdn_demo")
            Dim Forma = Otworz()
            Assert.Equal(0, Forma.DGV_Limity.Rows.Count)
            Kliknij(Forma.DGV_Bazy, 0)
            Kliknij(Forma.DGV_Bazy, 1)
            Forma.Button_Zapisz.PerformClick()
            Assert.Equal("1/1/0:2 2/1/0:2 4/1/0:2", Przeliczone("cdn_demo"))
            ' LOG closes the writer first, so the file is read whole.
            Assert.Contains("cdn_archiwum", LOG())
        Finally
            Sql(Konfiguracja, "DELETE FROM CDN.Bazy WHERE Baz_Nazwa = 'ARCHIWUM'")
        End Try
    End Sub

    <Fact>
    Public Sub Bez_licencji_nic_nie_jest_przeliczane()
        Dim Forma = Otworz()
        Kliknij(Forma.DGV_Bazy, 0)
        Kliknij(Forma.DGV_Limity, 0)
        Forma.Button_Zapisz.PerformClick()
        Assert.Equal("", Przeliczone("cdn_demo"))
        Assert.Contains("Błąd - Brak Licencji", LOG())
    End Sub

End Class
