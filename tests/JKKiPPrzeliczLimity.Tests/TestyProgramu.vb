' The program run as its users run it: the built program under Mono, in its own process.
Imports System.Windows.Forms
Imports JK_Bibliotekax_4
Imports Xunit

Public Class TestyProgramu
    Inherits Wspolne

    ' "Ustawienia SMTP" stores what is typed, and AUTOSTART POCZTA mails the day's log through it.
    <Fact>
    Public Sub Ustawienia_SMTP_i_AUTOSTART_POCZTA_wysylaja_LOG_dnia()
        Using Serwer As New Serwer_SMTP
            Dim Wpisy As New Queue(Of String)({"localhost", Serwer.Port.ToString, "kip@example.com", "", "", "Nie"})
            Using Zegar As New Timer With {.Interval = 200}
                ' Answers each InputBox as a user types into it.
                AddHandler Zegar.Tick, Sub()
                                           Dim Okno = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) TypeOf f IsNot Form_Pusta)
                                           If Okno Is Nothing Then Exit Sub
                                           Okno.Controls.OfType(Of TextBox).Single.Text = Wpisy.Dequeue
                                           Okno.AcceptButton.PerformClick()
                                       End Sub
                Zegar.Start()
                Otworz().TSMI_UstawieniaSMTP.PerformClick()
            End Using
            Assert.Equal(Serwer.Port.ToString, Rejestr_Odczytaj("SMTP port", False))

            Dim Mail As String = Nothing
            Assert.True(Uruchom(Plik_Config, "AUTOSTART"))
            Assert.False(Serwer.Poczta.TryTake(Mail, 1000))

            Assert.True(Uruchom(Plik_Config, "AUTOSTART POCZTA kierownik@example.com"))
            Assert.True(Serwer.Poczta.TryTake(Mail, 10000))
            Assert.Contains("RCPT TO:<kierownik@example.com>", Mail)
            Assert.Contains("Subject: Log statusu z aplikacji (" & Format(Now, "yyyy-MM-dd") & ") : JK_KiP_Przelicz_Limity", Mail)
            ' The body follows the headers, in base64; both runs' licence errors are in it.
            Dim Tresc = Text.Encoding.UTF8.GetString(Convert.FromBase64String(Mail.Substring(Mail.IndexOf(vbLf & vbLf))))
            Assert.Matches("^Treść LOG-u : <br><br>(\S+ \S+ Błąd - Brak Licencji[^<]*<br>){2}$", Tresc)
        End Using
    End Sub

    <Fact>
    Public Sub Brak_polaczenia_z_serwerem_konczy_program_przed_otwarciem_okna()
        Assert.True(Uruchom(Plik_Config.Replace("Port=5432", "Port=1"), ""))
        Assert.Contains("Błąd połączenia z serwerem SQL", LOG())
    End Sub

End Class
