' A Windows form that recalculates employees' absence limits (LimitNieobec) for the current year
' across several company databases. On load it lists the databases from the multi-company combo
' box in DGV_Bazy and, for the current one, the active limits in DGV_Limity, restoring each
' checkbox from saved configuration. Every checkbox click in either grid is written straight back
' to that configuration. Button_Zapisz_Click walks the checked databases, makes each one current,
' reloads its saved limit choices, logs in and recalculates matching limits for employees employed
' in the current month. With AUTOSTART the form triggers that button itself, may mail the day's
' log file, and then exits.
Imports CDNBase
Imports CDNLib
Imports CDNPrac
Imports JK_Bibliotekax_4

Public Class Form1
    Public JK_Progres As New JK_Progress
    ''' <summary>
    ''' Stays True until Form1_Load has filled DGV_Bazy; while True, the selection and content-click
    ''' handlers return early, so filling the grid neither reloads limits nor writes configuration.
    ''' </summary>
    Private _load As Boolean = True
    Private _Application As CDNBase.Application = New CDNBase.Application

    Public Sub New()
        InitializeComponent()

        _Bledy_Do_Logu = True
        _Bledy_Do_Komunikatu = False
        _Bledy_Do_Statusu = False

        JK_OPT_Wielofirmowosc_Czy_Nowa = True
        Ustal_Connection(Me, True, "KB;KP", True)

        ' Tag is checked right after Ustal_Connection; if it is False, End terminates the process
        ' at once, so the form is never loaded or shown.
        If Tag = False Then End

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SS_Dolny.Visible = True
        SS_Gorny.Visible = True

        '*****************************************
        '***** Prawa dostępu do systemu
        '*****************************************
        _Czy_Wersja_Demo = _Czy_Wersja_Demo
        If _Czy_Wersja_Demo Then
            ' In demo mode the license details are only logged here; Button_Zapisz_Click later
            ' skips all recalculation while the same flag is set.
            LOG_Zapisz_do_LOGu("Błąd - Brak Licencji => Wersja aplikacji:" & My.Application.Info.Version.ToString & ",Licencja w wersji: " & _Licencja_Wersja & ",Licencja udzielona dla: " & _Licencja_Text & ",Licencja do dnia: " & _Licencja_Data_Licencji & ",Data produkcji tej wersji programu: " & _Licencja_Data_Produkcji & ",Asysta do dnia: " & _Licencja_Asysta, "", "Ścieżka do plików LOG")
        End If
        _Licencja_WersjaNr = _Licencja_WersjaNr

        JK_OPT_Wielofirmowosc(Me, True)
        TSCB_Wielofirmowosc.Visible = False
        TSSL_Firma.Visible = False
        TSMI_UstawieniaSMTP.Visible = True
        ' Each combo item is a DictionaryEntry whose Key goes to the acronym column and whose
        ' Value to the SQL file column; that Value is what becomes __OPT_Aktualna_Baza in the
        ' other handlers.
        For Each Elem_Bazy As DictionaryEntry In TSCB_Wielofirmowosc.Items
            With Elem_Bazy
                Dim n = DGV_Bazy.Rows.Add(1)
                DGV_Bazy.Rows(n).Cells("DGV_Bazy_Akronim").Value = .Key
                DGV_Bazy.Rows(n).Cells("DGV_Bazy_PlikSQL").Value = .Value
                ' Reads the key "Baza^" plus the Value from _Serwer_Konfiguracja with "Nie" as
                ' default; only TAK, ignoring case and surrounding spaces, checks the row, so a
                ' missing key leaves it unchecked. DGV_Bazy_CellContentClick writes the same key.
                DGV_Bazy.Rows(n).Cells("DGV_Bazy_Check").Value = IIf(JK_CFG_Odczytaj_Wartosc("Baza^" & .Value, _Serwer_Konfiguracja, "Nie").Trim.ToUpper = "TAK", True, False)
                ' Selecting the current base here does not trigger a reload, because _load is
                ' still True.
                If __OPT_Aktualna_Baza = .Value Then DGV_Bazy.Rows(n).Selected = True
            End With
        Next
        _load = False


        Wczytaj_Parametry()

    End Sub

    ''' <summary>
    ''' Rebuilds DGV_Limity for __OPT_Aktualna_Baza and then reapplies the saved checks; the order
    ''' matters because replacing the DataSource recreates the rows and loses any checks set before.
    ''' </summary>
    Private Sub Wczytaj_Parametry()

        wczytaj_LimityNieobecnosci()

        Dim ar_Parametry As New ArrayList

        Try
            ' Reads every configuration entry under the "Kod limitu^" prefix for the current base;
            ' element (0) is the full key and (1) its value, the pairs written by
            ' DGV_Limity_CellContentClick.
            ar_Parametry = JK_CFG_Odczytaj_ArrayList("Kod limitu^", __OPT_Aktualna_Baza, JK_CFG.JK_CFG_Parametr_Odczytaj_Wartosci_ParametrTyp_Enum.Podstawowy, MyApp_CFG_Parametry_Class.MyApp_CFG_Parametry_Enum_Typ.Tekst, "My.Application.Info.AssemblyName", "My.User.Name", "My.Computer.Name", "Podstawowy", "")
            For Each Elem_Parametr In ar_Parametry
                If Elem_Parametr(1).ToString.Trim <> "" Then

                    For Each Wiersz As DataGridViewRow In DGV_Limity.Rows
                        ' The part after ^ is matched to the row's short code: key "Kod limitu^UW"
                        ' with value "Tak" checks the row whose LNB_Skrot is UW, "Nie" unchecks
                        ' it, and rows without an entry keep no value.
                        If Wiersz.Cells("DGV_LNB_Skrot").Value = Elem_Parametr(0).ToString.Split("^")(1) Then
                            Wiersz.Cells("DGV_LNB_Check").Value = IIf(Elem_Parametr(1).ToString.Trim.ToUpper = "TAK", True, False)
                        End If
                    Next

                End If
            Next
        Catch ex As Exception
            oo()
        End Try


    End Sub

    Private Sub TSCB_Wielofirmowosc_SelectedIndexChanged(sender As Object, e As EventArgs)
        If _load Then Exit Sub
        ' The selected DictionaryEntry's Value becomes the current base before limits are
        ' reloaded.
        __OPT_Aktualna_Baza = CType(CType(sender, ToolStripComboBox).SelectedItem, DictionaryEntry).Value
        Wczytaj_Parametry()
    End Sub

    ''' <summary>
    ''' The form stays disabled for the whole run, so no grid or button can be used while bases are
    ''' being recalculated.
    ''' </summary>
    Private Sub Button_Zapisz_Click(sender As Object, e As EventArgs) Handles Button_Zapisz.Click

        Me.Enabled = False
        Form_Status_Kasuj_Poprzedne_Statusy()

        TSL_Status.Visible = True
        TSL_Status.Text = "Przeliczam..."


        '****************************************
        '***** Wersja demo
        If Not _Czy_Wersja_Demo Then
            ' Clearing the selection first means each checked base is selected afresh by index in
            ' the inner loop.
            TSCB_Wielofirmowosc.SelectedIndex = -1
            For Each wiersz_baza As DataGridViewRow In DGV_Bazy.Rows
                If wiersz_baza.Cells("DGV_Bazy_Check").Value = True Then
                    For n = 0 To TSCB_Wielofirmowosc.Items.Count - 1

                        Dim Elem_Bazy = CType(TSCB_Wielofirmowosc.Items(n), DictionaryEntry)

                        With Elem_Bazy
                            ' Base rows are matched to combo items by acronym; selecting the item
                            ' and calling Wczytaj_Parametry means the limit loop below reads the
                            ' checks saved for this base, not the ones on screen before the click.
                            If .Key = wiersz_baza.Cells("DGV_Bazy_Akronim").Value Then
                                TSCB_Wielofirmowosc.SelectedIndex = n
                                Wczytaj_Parametry()
                                Exit For
                            End If
                        End With

                    Next

                    Form_Pusta_Module.TSL_Status_Ustaw_IkoneTekst(Me, My.Resources.Resources.STOPY_16x16, "Przeliczam bazę: " & __OPT_Aktualna_Baza_Akronim, False, False)


                    ' The login uses the combo selection just set; if it fails, this base is
                    ' skipped and the loop moves to the next checked row.
                    If JK_CDN_Logowanie_OPT("KB;PK", TSCB_Wielofirmowosc, New CDNBase.Application, JK_OPT_Login, False, Nothing, True) Then
                        Dim okr As Period = New Period()


                        ' Covers the current calendar month: the start is day 01 and the end is
                        ' DaysInMonth formatted to two digits, so in a 30-day month the end date
                        ' is built with day 30.
                        okr.SetRange(CDate(Format(Now(), "yyyy-MM-01")), CDate(Format(Now(), "yyyy-MM-") & Format(DateTime.DaysInMonth(Now().Year, Now().Month), "00")))

                        For Each wiersz_Limit As DataGridViewRow In DGV_Limity.Rows
                            If wiersz_Limit.Cells("DGV_LNB_Check").Value = True Then

                                ' Each checked limit gets its own session. The Save below runs
                                ' only after every employee has been processed, so an exception
                                ' part way through drops that limit's changes for this base, and
                                ' the error goes to the day's log.
                                JK_OPT_Sesja = JK_OPT_Login.CreateSession

                                Try
                                    Dim JK_LimityNieobecnosci As OP_KALBLib.LimityNieobecnosci = JK_OPT_Sesja.CreateObject("CDNKalend.LimityNieobecnosci")
                                    ' The short code is trimmed and its single quotes doubled, so
                                    ' a code containing an apostrophe still forms a valid quoted
                                    ' literal in the filter.
                                    Dim JK_LimitNieobecnosci As OP_KALBLib.LimitNieobecnosci = JK_LimityNieobecnosci(" LNB_Skrot = '" & wiersz_Limit.Cells("DGV_LNB_Skrot").Value.ToString.Trim.Replace("'", "''") & "'")
                                    Dim JK_TypNieobecnosci As OP_KALBLib.TypNieobecnosci = JK_OPT_Sesja.CreateObject("CDNKalend.TypyNieobecnosci").Item("TNB_LnbId  = " & JK_LimitNieobecnosci.ID)

                                    Dim JK_Pracownicy As CDNPrac.Pracownicy = JK_OPT_Sesja.CreateObject("CDN.Pracownicy")


                                    For Each Elem_Pracownik As CDNPrac.Pracownik In JK_Pracownicy
                                        TSL_Status_Ustaw_IkoneTekst(Me, My.Resources.Resources.STOPY_16x16, "Przeliczam bazę: " & __OPT_Aktualna_Baza_Akronim & "   Limit: " & wiersz_Limit.Cells("DGV_LNB_Skrot").Value.ToString.Trim & vbCrLf & "Pracownik: " & Elem_Pracownik.ImieNazwiskoKod, False, False)
                                        Dim Kol_Limity As CDNBase.ClientCollection = Elem_Pracownik.Limity
                                        ' Only employees for whom this returns 1 for the month
                                        ' period have their limits recalculated; any other value
                                        ' skips the employee.
                                        Dim CzyZatrudnionyWOkresie As Integer = Elem_Pracownik.CzyZatrudnionyWOkresie(okr)

                                        ' CzyZatrudnionyWOkresie = 1 - zatrudniony w Bieżącym okresie jest lub był 
                                        '                         0 - nie jest/nie był zatrudniony w Bieżącym okresie
                                        If CzyZatrudnionyWOkresie = 1 Then
                                            For Each Elem_LimityPracownika As OP_KALB2Lib.PracLimityElem In Kol_Limity

                                                With Elem_LimityPracownika

                                                    ' Only the employee's entries of the chosen limit
                                                    ' type and the current calendar year are touched,
                                                    ' each getting Przelicz(0) and then Przelicz(1).
                                                    If .TypLimitu.ID = JK_LimitNieobecnosci.ID And .Rok = Now.Year Then
                                                        .Przelicz(0)
                                                        .Przelicz(1)

                                                    End If

                                                End With
                                            Next

                                        Else
                                            oo()
                                        End If


                                    Next

                                    JK_OPT_Sesja.Save()
                                    JK_Redukuj_Pamiec()
                                    oo()
                                Catch ex As Exception
                                    oo()
                                    LOG_Zapisz_do_LOGu("Błąd przeliczania limitu " & wiersz_Limit.Cells("DGV_LNB_Skrot").Value.ToString.Trim & " w bazie " & __OPT_Aktualna_Baza_Akronim & ": " & ex.Message, "", "Ścieżka do plików LOG")
                                End Try

                            End If

                        Next

                        ' Logout happens once per base, after all its checked limits and before
                        ' the next checked base is selected and logged in.
                        Wylogowanie(Nothing, True)

                    End If

                End If
            Next
        End If

        ' Shown in demo mode too, where no base was processed.
        TSL_Status_Ustaw_IkoneTekst(Me, My.Resources.Resources.META_ZIELONA_16x16, "Koniec przeliczania.", False, False)
        Me.Enabled = True


    End Sub

    ''' <summary>
    ''' With AutoGenerateColumns off only the grid's defined columns appear; rows are the current
    ''' base's LimitNieobec entries whose LNB_Nieaktywny is null or 0.
    ''' </summary>
    Private Sub wczytaj_LimityNieobecnosci()
        DGV_Limity.AutoGenerateColumns = False
        DGV_Limity.DataSource = Tabela_Select("LNB_LnbId, LNB_Skrot, LNB_Nazwa", __OPT_Aktualna_Baza & ".CDN.LimitNieobec", "LNB_Nieaktywny is null or LNB_Nieaktywny = 0 ", "", False, 0)
    End Sub

    ''' <summary>
    ''' Check changes are saved as they are clicked, so reloading shows the stored state for the
    ''' current base.
    ''' </summary>
    Private Sub Button_OdswiezLP_Click(sender As Object, e As EventArgs) Handles Button_OdswiezLP.Click
        Wczytaj_Parametry()
    End Sub

    Private Sub DGV_Limity_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_Limity.CellClick
        ' Clicks in column 0 flip that row's check cell; RowIndex -1 is the header and is ignored.
        If e.RowIndex > -1 Then
            If e.ColumnIndex = 0 Then
                Me.DGV_Limity.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Not Me.DGV_Limity.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

            End If

        End If

    End Sub

    Private Sub DGV_Limity_SelectionChanged(sender As Object, e As EventArgs) Handles DGV_Limity.SelectionChanged

    End Sub

    ''' <summary>
    ''' Persists column 0 as "Kod limitu^" plus the short code with Tak or Nie for the current base,
    ''' the key Wczytaj_Parametry reads back.
    ''' </summary>
    Private Sub DGV_Limity_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_Limity.CellContentClick
        If _load Then Exit Sub
        If e.ColumnIndex = 0 And e.RowIndex > -1 Then
            JK_CFG_Zapisz("Kod limitu^" & sender.Rows(e.RowIndex).Cells("DGV_LNB_Skrot").Value, IIf(sender.Rows(e.RowIndex).Cells("DGV_LNB_Check").Value, "Tak", "Nie"), __OPT_Aktualna_Baza, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, MyApp_CFG_Parametry_Class.MyApp_CFG_Parametry_Enum_Typ.Tekst, Nothing, Nothing)
        End If

    End Sub

    Private Sub DGV_Bazy_SelectionChanged(sender As Object, e As EventArgs) Handles DGV_Bazy.SelectionChanged
        If _load Then Exit Sub
        If DGV_Bazy.SelectedCells.Count > 0 Then
            ' The row of the first selected cell gives the SQL file name, which becomes both the
            ' combo text and the current base before limits and checks are reloaded.
            TSCB_Wielofirmowosc.Text = sender.Rows(DGV_Bazy.SelectedCells(0).RowIndex).Cells("DGV_Bazy_PlikSQL").Value
            __OPT_Aktualna_Baza = sender.Rows(DGV_Bazy.SelectedCells(0).RowIndex).Cells("DGV_Bazy_PlikSQL").Value
            Wczytaj_Parametry()
        End If
    End Sub

    Private Sub DGV_Bazy_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_Bazy.CellContentClick
        If _load Then Exit Sub
        If e.ColumnIndex = 0 And e.RowIndex > -1 Then
            ' Stored under _Serwer_Konfiguracja, not the current base, matching the key Form1_Load
            ' reads to restore base checks.
            JK_CFG_Zapisz("Baza^" & sender.Rows(e.RowIndex).Cells("DGV_Bazy_PlikSQL").Value, IIf(sender.Rows(e.RowIndex).Cells("DGV_Bazy_Check").Value, "Tak", "Nie"), _Serwer_Konfiguracja, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, MyApp_CFG_Parametry_Class.MyApp_CFG_Parametry_Enum_Typ.Tekst, Nothing, Nothing)
        End If
    End Sub

    Private Sub DGV_Bazy_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_Bazy.CellClick
        If e.RowIndex > -1 Then
            If e.ColumnIndex = 0 Then
                DGV_Bazy.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Not DGV_Bazy.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            End If
        End If

    End Sub

    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' args(0) is the program path, so options start at index 1, e.g. AUTOSTART POCZTA followed
        ' by the recipient.
        Dim args() As String = Environment.GetCommandLineArgs()

        If args.Length > 1 Then
            If args(1).ToUpper = "AUTOSTART" Then

                ' PerformClick runs the recalculation synchronously, so the log is complete before
                ' it is mailed.
                Button_Zapisz.PerformClick()
                If args.Length > 3 AndAlso args(2).ToUpper = "POCZTA" Then

                    LOG_Zamknij_Plik()
                    Dim _Sciezka_do_pliku_LOG As String = Rejestr_Odczytaj("Ścieżka do plików LOG", False).ToString.Trim
                    ' The file name joins the registry path with LOG_JK_KiP_Przelicz_Limity_ and
                    ' today's date as yyyy_MM_dd; if no such file exists, no mail is sent.
                    If IO.File.Exists(JK_LastChar(_Sciezka_do_pliku_LOG, "\") & "LOG_JK_KiP_Przelicz_Limity_" & Format(Now(), "yyyy_MM_dd") & ".txt") Then

                        Dim TrescLOG As String = ""
                        ' FileShare.ReadWrite lets the open succeed even if another handle still
                        ' has the file open for writing.
                        Using PlikLOG As New IO.FileStream(JK_LastChar(_Sciezka_do_pliku_LOG, "\") & "LOG_JK_KiP_Przelicz_Limity_" & Format(Now(), "yyyy_MM_dd") & ".txt", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                            Using Czytnik As New System.IO.StreamReader(PlikLOG)
                                TrescLOG = Czytnik.ReadToEnd
                            End Using
                        End Using


                        Dim _Tresc_maila As String = "Treść LOG-u : " & JK_Poczta_CrLF & JK_Poczta_CrLF

                        ' Line feeds are dropped and each carriage return becomes JK_Poczta_CrLF,
                        ' so every log line ends with that separator in the body.
                        _Tresc_maila = _Tresc_maila & TrescLOG.Replace(vbLf, "").Replace(vbCr, JK_Poczta_CrLF)

                        ' With POCZTA, the recipient address is expected as the third argument
                        ' after the program name, as in "AUTOSTART POCZTA address"; without it,
                        ' no mail is sent.
                        JK_Wyslij_PoczteSMTP(args(3).ToUpper.Replace(vbCr, "").Replace(vbLf, ""), args(3).Replace(vbCr, "").Replace(vbLf, ""), "", "Log statusu z aplikacji (" & Format(Now(), "yyyy-MM-dd") & ") : " & My.Application.Info.AssemblyName.Trim, _Tresc_maila, True, False, Nothing, False)

                    End If

                End If

                ' Every AUTOSTART run ends here whether or not mail was sent; without AUTOSTART
                ' the form stays open for manual use.
                System.Windows.Forms.Application.Exit()
            End If
        End If
    End Sub

End Class
