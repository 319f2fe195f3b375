' Stand-in for the ERP's COM API (CDNBase, CDNLib, CDNPrac, OP_KALBLib, OP_KALB2Lib): the
' members that Form1 and the library's login call, working on the ERP's databases in PostgreSQL
' (stubs/optima.sql), reached through the connection string "Optima" of the program's .config.
' The ERP itself is not rebuilt: sign-in checks no operator or password.
Imports Npgsql

Namespace CDNBase

    Public Class Application
        ' The company is an acronym of CDN.Bazy in the configuration database, whose row names
        ' the company's database.
        Public Function Login(Nazwa_Operatora As String, Haslo As String, Firma As String) As Logowanie
            Dim Bazy = Sesja.Wczytaj_z_Bazy("", "SELECT Baz_NazwaBazy FROM CDN.Bazy WHERE Baz_Nazwa = @p0", Firma)
            If Bazy.Rows.Count = 0 Then Throw New ArgumentException("Nieznana firma: " & Firma)
            Return New Logowanie(Bazy.Rows(0)(0).ToString)
        End Function
    End Class

    Public Class Logowanie
        Private ReadOnly Baza As String

        Friend Sub New(Baza As String)
            Me.Baza = Baza
        End Sub

        Public Function CreateSession() As Sesja
            Return New Sesja(Baza)
        End Function
    End Class

    Public Class Sesja
        Private ReadOnly Baza As String
        ' Przelicz calls recorded per limit entry, until Save writes them.
        Private ReadOnly Przeliczenia As New Dictionary(Of Integer, Integer)

        Friend Sub New(Baza As String)
            Me.Baza = Baza
        End Sub

        Public Function CreateObject(ProgId As String) As Object
            Select Case ProgId
                Case "CDNKalend.LimityNieobecnosci" : Return New OP_KALBLib.LimityNieobecnosci(Me)
                Case "CDNKalend.TypyNieobecnosci" : Return New OP_KALBLib.TypyNieobecnosci(Me)
                Case "CDN.Pracownicy" : Return New CDNPrac.Pracownicy(Me)
            End Select
            Throw New ArgumentException("Nieznany obiekt: " & ProgId)
        End Function

        ' Writes the recorded recalculations in one transaction.
        Public Sub Save()
            Using Polaczenie = Polacz(Baza), Transakcja = Polaczenie.BeginTransaction()
                For Each Elem In Przeliczenia
                    Using Polecenie As New NpgsqlCommand("UPDATE CDN.PracLimity SET PLI_Przeliczenia = PLI_Przeliczenia + @n WHERE PLI_PliId = @id", Polaczenie, Transakcja)
                        Polecenie.Parameters.AddWithValue("n", Elem.Value)
                        Polecenie.Parameters.AddWithValue("id", Elem.Key)
                        Polecenie.ExecuteNonQuery()
                    End Using
                Next
                Transakcja.Commit()
            End Using
            Przeliczenia.Clear()
        End Sub

        Friend Sub Zapamietaj_Przeliczenie(Id As Integer)
            Przeliczenia(Id) = If(Przeliczenia.ContainsKey(Id), Przeliczenia(Id), 0) + 1
        End Sub

        ' The filter is the caller's SQL and stays the WHERE clause as given; none found throws.
        Friend Function Wiersz(Tabela As String, Filtr As String) As DataRow
            Dim Wynik = Wczytaj("SELECT * FROM " & Tabela & " WHERE " & Filtr)
            If Wynik.Rows.Count = 0 Then Throw New KeyNotFoundException("Brak w " & Tabela & ": " & Filtr)
            Return Wynik.Rows(0)
        End Function

        Friend Function Wczytaj(Sql As String, ParamArray Wartosci() As Object) As DataTable
            Return Wczytaj_z_Bazy(Baza, Sql, Wartosci)
        End Function

        ' Values go in as the parameters @p0, @p1, ...; "" is the configuration database.
        Friend Shared Function Wczytaj_z_Bazy(Baza As String, Sql As String, ParamArray Wartosci() As Object) As DataTable
            Dim Wynik As New DataTable
            Using Polaczenie = Polacz(Baza), Adapter As New NpgsqlDataAdapter(Sql, Polaczenie)
                For n = 0 To Wartosci.Length - 1
                    Adapter.SelectCommand.Parameters.AddWithValue("p" & n, Wartosci(n))
                Next
                Adapter.Fill(Wynik)
            End Using
            Return Wynik
        End Function

        Private Shared Function Polacz(Baza As String) As NpgsqlConnection
            Dim Ustawienia As New NpgsqlConnectionStringBuilder(Configuration.ConfigurationManager.ConnectionStrings("Optima").ConnectionString)
            If Baza <> "" Then Ustawienia.Database = Baza
            Dim Polaczenie As New NpgsqlConnection(Ustawienia.ConnectionString)
            Polaczenie.Open()
            Return Polaczenie
        End Function
    End Class

    Public Class ClientCollection
        Inherits List(Of Object)
    End Class

End Namespace

Namespace CDNLib

    Public Class Period
        Friend Poczatek, Koniec As Date

        Public Sub SetRange(Poczatek As Date, Koniec As Date)
            Me.Poczatek = Poczatek
            Me.Koniec = Koniec
        End Sub
    End Class

End Namespace

Namespace CDNPrac

    ' Every employee of the company.
    Public Class Pracownicy
        Inherits CDNBase.ClientCollection

        Friend Sub New(Sesja As CDNBase.Sesja)
            For Each Wiersz As DataRow In Sesja.Wczytaj("SELECT * FROM CDN.Pracownicy ORDER BY PRA_PraId").Rows
                Add(New Pracownik(Sesja, Wiersz))
            Next
        End Sub
    End Class

    Public Class Pracownik
        Private ReadOnly Sesja As CDNBase.Sesja
        Private ReadOnly Wiersz As DataRow

        Friend Sub New(Sesja As CDNBase.Sesja, Wiersz As DataRow)
            Me.Sesja = Sesja
            Me.Wiersz = Wiersz
        End Sub

        Public ReadOnly Property ImieNazwiskoKod As String
            Get
                Return Wiersz("PRA_Imie") & " " & Wiersz("PRA_Nazwisko") & " " & Wiersz("PRA_Kod")
            End Get
        End Property

        Public ReadOnly Property Limity As CDNBase.ClientCollection
            Get
                Dim Kolekcja As New CDNBase.ClientCollection
                For Each Elem As DataRow In Sesja.Wczytaj("SELECT PLI_PliId, PLI_LnbId, PLI_Rok FROM CDN.PracLimity WHERE PLI_PraId = @p0 ORDER BY PLI_PliId", Wiersz("PRA_PraId")).Rows
                    Kolekcja.Add(New OP_KALB2Lib.PracLimityElem(Sesja, Elem("PLI_PliId"), New OP_KALBLib.LimitNieobecnosci With {.ID = Elem("PLI_LnbId")}, Elem("PLI_Rok")))
                Next
                Return Kolekcja
            End Get
        End Property

        ' 1 when the employment (from a date, to a date or open) overlaps the period, else 0.
        Public Function CzyZatrudnionyWOkresie(Okres As CDNLib.Period) As Integer
            Dim Koniec = Wiersz("PRA_ZatrudnionyDo")
            Return If(CDate(Wiersz("PRA_ZatrudnionyOd")) <= Okres.Koniec AndAlso (IsDBNull(Koniec) OrElse CDate(Koniec) >= Okres.Poczatek), 1, 0)
        End Function
    End Class

End Namespace

Namespace OP_KALBLib

    Public Class LimityNieobecnosci
        Private ReadOnly Sesja As CDNBase.Sesja

        Friend Sub New(Sesja As CDNBase.Sesja)
            Me.Sesja = Sesja
        End Sub

        Default Public ReadOnly Property Item(Filtr As String) As LimitNieobecnosci
            Get
                Return New LimitNieobecnosci With {.ID = Sesja.Wiersz("CDN.LimitNieobec", Filtr)("LNB_LnbId")}
            End Get
        End Property
    End Class

    Public Class LimitNieobecnosci
        Public Property ID As Integer
    End Class

    Public Class TypyNieobecnosci
        Private ReadOnly Sesja As CDNBase.Sesja

        Friend Sub New(Sesja As CDNBase.Sesja)
            Me.Sesja = Sesja
        End Sub

        Default Public ReadOnly Property Item(Filtr As String) As TypNieobecnosci
            Get
                Sesja.Wiersz("CDN.TypNieobec", Filtr)
                Return New TypNieobecnosci
            End Get
        End Property
    End Class

    Public Class TypNieobecnosci
    End Class

End Namespace

Namespace OP_KALB2Lib

    ' One limit entry of an employee: its limit and its year.
    Public Class PracLimityElem
        Private ReadOnly Sesja As CDNBase.Sesja
        Private ReadOnly Id As Integer
        Public ReadOnly Property TypLimitu As OP_KALBLib.LimitNieobecnosci
        Public ReadOnly Property Rok As Integer

        Friend Sub New(Sesja As CDNBase.Sesja, Id As Integer, TypLimitu As OP_KALBLib.LimitNieobecnosci, Rok As Integer)
            Me.Sesja = Sesja
            Me.Id = Id
            Me.TypLimitu = TypLimitu
            Me.Rok = Rok
        End Sub

        ' Each call is recorded on the entry; the session's Save writes the count.
        Public Sub Przelicz(Tryb As Integer)
            Sesja.Zapamietaj_Przeliczenie(Id)
        End Sub
    End Class

End Namespace
