' Replacement for the maker's library JK_Bibliotekax_4, written from its callers in Form1:
' settings and state, licence, errors, registry, log, ERP login and mail.
Imports System.Net.Mail
Imports Microsoft.Win32

Public Module JK_Modul

    ' Where an error met in the library goes: the day's log, a message box, the status label.
    Public _Bledy_Do_Logu As Boolean = True
    Public _Bledy_Do_Komunikatu As Boolean
    Public _Bledy_Do_Statusu As Boolean

    Public JK_OPT_Wielofirmowosc_Czy_Nowa As Boolean
    Public __OPT_Aktualna_Baza As String = ""
    Public __OPT_Aktualna_Baza_Akronim As String = ""
    Public _Serwer_Konfiguracja As String = ""
    Public JK_OPT_Login As CDNBase.Logowanie
    Public JK_OPT_Sesja As CDNBase.Sesja
    Public JK_Poczta_CrLF As String = "<br>"

    ' No licence can be had here: the licence check is a stand-in that always refuses, so every
    ' start is a demo and the licence fields stay empty.
    Public _Czy_Wersja_Demo As Boolean = True
    Public _Licencja_Wersja As String = ""
    Public _Licencja_Text As String = ""
    Public _Licencja_Data_Licencji As String = ""
    Public _Licencja_Data_Produkcji As String = ""
    Public _Licencja_Asysta As String = ""
    Public _Licencja_WersjaNr As String = ""

    Friend Const Klucz_Rejestru As String = "Software\JK\JK_Bibliotekax_4"

    Private Plik_LOG As IO.StreamWriter
    Private Sciezka_LOG As String

    ' A place for a breakpoint.
    Public Sub oo()
    End Sub

    Public Sub Blad_Zglos(Tekst As String)
        If _Bledy_Do_Logu Then LOG_Zapisz_do_LOGu(Tekst, "", "Ścieżka do plików LOG")
        If _Bledy_Do_Komunikatu Then MsgBox(Tekst, MsgBoxStyle.Critical)
        If _Bledy_Do_Statusu Then
            For Each Forma In Application.OpenForms.OfType(Of Form_Pusta)()
                TSL_Status_Ustaw_IkoneTekst(Forma, Nothing, Tekst, False, False)
            Next
        End If
    End Sub

    ' A value of the library's key in the current user's registry, "" when missing.
    Public Function Rejestr_Odczytaj(Nazwa As String, Opcja As Boolean) As String
        Return Rejestr_Wartosc("", Nazwa, "")
    End Function

    Public Sub Rejestr_Zapisz(Nazwa As String, Wartosc As String)
        Rejestr_Ustaw("", Nazwa, Wartosc)
    End Sub

    Friend Sub Rejestr_Ustaw(Podklucz As String, Nazwa As String, Wartosc As String)
        Using Klucz = Registry.CurrentUser.CreateSubKey(Klucz_Rejestru & Podklucz)
            Klucz.SetValue(Nazwa, Wartosc)
        End Using
    End Sub

    Friend Function Rejestr_Wartosc(Podklucz As String, Nazwa As String, Domyslna As String) As String
        Using Klucz = Registry.CurrentUser.OpenSubKey(Klucz_Rejestru & Podklucz)
            If Klucz Is Nothing Then Return Domyslna
            Return Klucz.GetValue(Nazwa, Domyslna).ToString
        End Using
    End Function

    ' Appends a line to the day's log of the program in the folder that the registry value names
    ' (of this library where no program started the process, as in a test host).
    Public Sub LOG_Zapisz_do_LOGu(Tekst As String, Opcja As String, Rejestr_Sciezka As String)
        Dim Program = If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetExecutingAssembly()).GetName().Name
        Dim Sciezka = JK_LastChar(Rejestr_Odczytaj(Rejestr_Sciezka, False).Trim, "\") & "LOG_" & Program & "_" & Format(Now, "yyyy_MM_dd") & ".txt"
        If Sciezka <> Sciezka_LOG Then
            LOG_Zamknij_Plik()
            Plik_LOG = New IO.StreamWriter(New IO.FileStream(Sciezka, IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.ReadWrite)) With {.AutoFlush = True, .NewLine = vbCrLf}
            Sciezka_LOG = Sciezka
        End If
        Plik_LOG.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & Tekst)
    End Sub

    Public Sub LOG_Zamknij_Plik()
        If Plik_LOG IsNot Nothing Then Plik_LOG.Dispose()
        Plik_LOG = Nothing
        Sciezka_LOG = Nothing
    End Sub

    Public Function JK_LastChar(Tekst As String, Znak As String) As String
        If Tekst = "" OrElse Tekst.EndsWith(Znak) Then Return Tekst
        Return Tekst & Znak
    End Function

    ' Logs in to the company selected in the combo (its Key) as the operator of the registry.
    Public Function JK_CDN_Logowanie_OPT(Moduly As String, Firmy As ToolStripComboBox, Aplikacja As CDNBase.Application, ByRef Login As CDNBase.Logowanie, Opcja1 As Boolean, Opcja2 As Object, Opcja3 As Boolean) As Boolean
        Try
            Login = Aplikacja.Login(Rejestr_Odczytaj("Operator", False), Rejestr_Odczytaj("Hasło operatora", False), CType(Firmy.SelectedItem, DictionaryEntry).Key)
            Return True
        Catch ex As Exception
            Blad_Zglos("Błąd logowania do firmy " & __OPT_Aktualna_Baza_Akronim & ": " & ex.Message)
            Return False
        End Try
    End Function

    Public Sub Wylogowanie(Opcja1 As Object, Opcja2 As Boolean)
        JK_OPT_Sesja = Nothing
        JK_OPT_Login = Nothing
    End Sub

    Public Sub JK_Redukuj_Pamiec()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ' Sends a mail through the server of the "Ustawienia SMTP" settings.
    Public Sub JK_Wyslij_PoczteSMTP(Nazwa As String, Adres As String, Kopia As String, Temat As String, Tresc As String, Html As Boolean, Opcja1 As Boolean, Zalaczniki As Object, Opcja2 As Boolean)
        Dim SMTP = Form_Pusta.Ustawienia_SMTP.Select(Function(n) Rejestr_Odczytaj(n, False).Trim).ToArray
        Try
            Using Wiadomosc As New MailMessage With {.From = New MailAddress(SMTP(2)), .Subject = Temat, .Body = Tresc, .IsBodyHtml = Html, .BodyEncoding = Text.Encoding.UTF8},
                  Klient As New SmtpClient(SMTP(0), Val(SMTP(1))) With {.EnableSsl = SMTP(5).ToUpper = "TAK"}
                Wiadomosc.To.Add(New MailAddress(Adres, Nazwa))
                If SMTP(3) <> "" Then Klient.Credentials = New Net.NetworkCredential(SMTP(3), SMTP(4))
                Klient.Send(Wiadomosc)
            End Using
        Catch ex As Exception
            Blad_Zglos("Błąd wysyłania poczty do " & Adres & ": " & ex.Message)
        End Try
    End Sub

End Module

Public Class JK_Progress
End Class
