' Replacement for the maker's library JK_Bibliotekax_4, written from its callers in Form1: the
' connection to the ERP's databases (PostgreSQL) and the list of its companies.
Imports Npgsql

Public Module JK_Baza

    Private _Polaczenie As String

    ' Takes the connection string "Optima" of the program's .config and tries it; the form's Tag
    ' tells whether it connected.
    Public Sub Ustal_Connection(Forma As Form, Opcja1 As Boolean, Moduly As String, Opcja2 As Boolean)
        Try
            _Polaczenie = Configuration.ConfigurationManager.ConnectionStrings("Optima").ConnectionString
            _Serwer_Konfiguracja = New NpgsqlConnectionStringBuilder(_Polaczenie).Database
            Using Polaczenie As New NpgsqlConnection(_Polaczenie)
                Polaczenie.Open()
            End Using
            Forma.Tag = True
        Catch ex As Exception
            Blad_Zglos("Błąd połączenia z serwerem SQL: " & ex.Message)
            Forma.Tag = False
        End Try
    End Sub

    ' The table comes as <database>.CDN.<table>: PostgreSQL takes such a name only on a connection
    ' to that database.
    Public Function Tabela_Select(Kolumny As String, Tabela As String, Warunek As String, Sortowanie As String, Opcja1 As Boolean, Opcja2 As Integer) As DataTable
        Dim Sql = "SELECT " & Kolumny & " FROM " & Tabela
        If Warunek <> "" Then Sql &= " WHERE " & Warunek
        If Sortowanie <> "" Then Sql &= " ORDER BY " & Sortowanie
        Try
            Dim Wynik As New DataTable
            Using Adapter As New NpgsqlDataAdapter(Sql, New NpgsqlConnectionStringBuilder(_Polaczenie) With {.Database = Tabela.Split("."c)(0)}.ConnectionString)
                Adapter.Fill(Wynik)
            End Using
            Return Wynik
        Catch ex As Exception
            Blad_Zglos("Błąd odczytu: " & Sql & ": " & ex.Message)
            Return New DataTable
        End Try
    End Function

    ' Lists the companies of the configuration database in the form's combo, as Key = acronym and
    ' Value = database, and selects the first.
    Public Sub JK_OPT_Wielofirmowosc(Forma As Form_Pusta, Opcja As Boolean)
        Forma.TSCB_Wielofirmowosc.Items.Clear()
        For Each Wiersz As DataRow In Tabela_Select("Baz_Nazwa, Baz_NazwaBazy", _Serwer_Konfiguracja & ".CDN.Bazy", "", "Baz_Nazwa", False, 0).Rows
            Forma.TSCB_Wielofirmowosc.Items.Add(New DictionaryEntry(Wiersz("Baz_Nazwa"), Wiersz("Baz_NazwaBazy")))
        Next
        Forma.TSSL_Firma.Visible = True
        Forma.TSCB_Wielofirmowosc.Visible = True
        If Forma.TSCB_Wielofirmowosc.Items.Count > 0 Then Forma.TSCB_Wielofirmowosc.SelectedIndex = 0
    End Sub

End Module
