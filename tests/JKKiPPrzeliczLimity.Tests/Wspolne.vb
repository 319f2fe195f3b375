' What the tests share: a clean start (counts of stubs/optima.sql at zero, no registry settings,
' a demo licence, the log in a folder of its own), clicks on the grids, the program run in its
' own process, and an SMTP server on loopback.
Imports System.Windows.Forms
Imports JK_Bibliotekax_4
Imports JK_KiP_Przelicz_Limity
Imports Microsoft.Win32
Imports Npgsql
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public MustInherit Class Wspolne
    Implements IDisposable

    Protected Const Konfiguracja As String = "cdn_konfiguracja"
    Protected ReadOnly Folder_LOG As String = IO.Path.Combine(IO.Path.GetTempPath(), "JK_LOG_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Formy As New List(Of Form)

    Protected Sub New()
        Registry.CurrentUser.DeleteSubKeyTree("Software\JK", False)
        IO.Directory.CreateDirectory(Folder_LOG)
        Rejestr_Zapisz("Ścieżka do plików LOG", Folder_LOG)
        For Each Baza In {"cdn_demo", "cdn_produkcja"}
            Sql(Baza, "UPDATE CDN.PracLimity SET PLI_Przeliczenia = 0")
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Formy.ForEach(Sub(f) f.Dispose())
        _Czy_Wersja_Demo = True
        LOG_Zamknij_Plik()
        Registry.CurrentUser.DeleteSubKeyTree("Software\JK", False)
        IO.Directory.Delete(Folder_LOG, True)
    End Sub

    ' Form1 as the program starts it.
    Protected Function Otworz() As Form1
        Dim Forma As New Form1
        Formy.Add(Forma)
        Forma.Show()
        Application.DoEvents()
        Return Forma
    End Function

    ' A click on a row's checkbox, raised in the order that the mouse raises it.
    Protected Shared Sub Kliknij(Siatka As DataGridView, Wiersz As Integer)
        Dim Zdarzenie As New DataGridViewCellEventArgs(0, Wiersz)
        For Each Metoda In {"OnCellClick", "OnCellContentClick"}
            GetType(DataGridView).GetMethod(Metoda, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Siatka, {Zdarzenie})
        Next
    End Sub

    ' The grid's rows as "value|value|...", blank for an empty cell.
    Protected Shared Function Wiersze(Siatka As DataGridView, ParamArray Kolumny() As String) As String()
        Return Siatka.Rows.Cast(Of DataGridViewRow).Select(Function(w) String.Join("|", Kolumny.Select(Function(k) w.Cells(k).Value))).ToArray
    End Function

    Protected Shared Sub Zapisz(Nazwa As String, Wartosc As String, Baza As String)
        JK_CFG_Zapisz(Nazwa, Wartosc, Baza, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, MyApp_CFG_Parametry_Class.MyApp_CFG_Parametry_Enum_Typ.Tekst, Nothing, Nothing)
    End Sub

    Protected Shared Function Sql(Baza As String, Polecenie As String) As Object
        Dim Ustawienia As New NpgsqlConnectionStringBuilder(Configuration.ConfigurationManager.ConnectionStrings("Optima").ConnectionString) With {.Database = Baza}
        Using Polaczenie As New NpgsqlConnection(Ustawienia.ConnectionString), Komenda As New NpgsqlCommand(Polecenie, Polaczenie)
            Polaczenie.Open()
            Return Komenda.ExecuteScalar()
        End Using
    End Function

    ' The recalculated entries of a company, as "employee/limit/years back:count".
    Protected Shared Function Przeliczone(Baza As String) As String
        Return Sql(Baza, "SELECT coalesce(string_agg(PLI_PraId || '/' || PLI_LnbId || '/' || (extract(year FROM current_date) - PLI_Rok) || ':' || PLI_Przeliczenia, ' ' ORDER BY PLI_PraId, PLI_LnbId, PLI_Rok), '') FROM CDN.PracLimity WHERE PLI_Przeliczenia <> 0")
    End Function

    Protected Function LOG() As String
        LOG_Zamknij_Plik()
        Return String.Concat(IO.Directory.GetFiles(Folder_LOG).Select(AddressOf IO.File.ReadAllText))
    End Function

    ' Runs the built program with the given .config and arguments; True when it ended by itself.
    Protected Shared Function Uruchom(Config As String, Argumenty As String) As Boolean
        Dim Program = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "JK_KiP_Przelicz_Limity.exe")
        IO.File.WriteAllText(Program & ".config", Config)
        ' Mono writes registry changes to disk some seconds later; the program must see them now.
        Registry.CurrentUser.CreateSubKey("Software\JK\JK_Bibliotekax_4").Flush()
        Using Proces = Process.Start(New ProcessStartInfo("mono", """" & Program & """ " & Argumenty) With {.UseShellExecute = False})
            Dim Zakonczony = Proces.WaitForExit(60000)
            If Not Zakonczony Then Proces.Kill()
            IO.File.WriteAllText(Program & ".config", Plik_Config)
            Return Zakonczony
        End Using
    End Function

    Protected Shared ReadOnly Property Plik_Config As String = IO.File.ReadAllText(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile)

End Class

' A plain SMTP server on loopback that keeps each mail it is given, with its recipients.
Public Class Serwer_SMTP
    Implements IDisposable

    Private ReadOnly Nasluch As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
    Public ReadOnly Poczta As New Concurrent.BlockingCollection(Of String)

    Public Sub New()
        Nasluch.Start()
        Threading.Tasks.Task.Run(AddressOf Obsluguj)
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(Nasluch.LocalEndpoint, Net.IPEndPoint).Port
        End Get
    End Property

    Private Sub Obsluguj()
        Try
            Do
                Using Klient = Nasluch.AcceptTcpClient(), Strumien = Klient.GetStream(), Czytnik As New IO.StreamReader(Strumien), Pisarz As New IO.StreamWriter(Strumien) With {.AutoFlush = True, .NewLine = vbCrLf}
                    Pisarz.WriteLine("220 test")
                    Dim Tresc As New Text.StringBuilder, Dane = False
                    Do
                        Dim Linia = Czytnik.ReadLine()
                        If Linia Is Nothing Then Exit Do
                        If Dane Then
                            If Linia <> "." Then
                                Tresc.AppendLine(Linia)
                                Continue Do
                            End If
                            Dane = False
                            Poczta.Add(Tresc.ToString)
                        ElseIf Linia.StartsWith("RCPT") Then
                            Tresc.AppendLine(Linia)
                        ElseIf Linia.StartsWith("DATA") Then
                            Dane = True
                            Pisarz.WriteLine("354 OK")
                            Continue Do
                        ElseIf Linia.StartsWith("QUIT") Then
                            Pisarz.WriteLine("221 OK")
                            Exit Do
                        End If
                        Pisarz.WriteLine("250 OK")
                    Loop
                End Using
            Loop
        Catch ex As Exception
            ' The server was stopped.
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Nasluch.Stop()
    End Sub

End Class
