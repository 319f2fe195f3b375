' Replacement for the maker's library JK_Bibliotekax_4, written from its callers in Form1: the
' program's parameters, stored per base (a company's database, or the configuration database
' for server-wide values) in a subkey of the library's registry key.
Imports Microsoft.Win32

Public Module JK_CFG

    Public Enum JK_CFG_Parametr_Odczytaj_Wartosci_ParametrTyp_Enum
        Podstawowy
    End Enum

    Public Sub JK_CFG_Zapisz(Nazwa As String, Wartosc As String, Baza As String, Opcja4 As Object, Opcja5 As Object, Opcja6 As Object, Opcja7 As Object, Opcja8 As Object, Opcja9 As Object, Typ As MyApp_CFG_Parametry_Class.MyApp_CFG_Parametry_Enum_Typ, Opcja11 As Object, Opcja12 As Object)
        Rejestr_Ustaw("\CFG\" & Baza, Nazwa, Wartosc)
    End Sub

    Public Function JK_CFG_Odczytaj_Wartosc(Nazwa As String, Baza As String, Domyslna As String) As String
        Return Rejestr_Wartosc("\CFG\" & Baza, Nazwa, Domyslna)
    End Function

    ' One element {name, value} per parameter of the base whose name starts with the prefix. A basic
    ' parameter is kept by base and name only: application, user, computer and profile change nothing.
    Public Function JK_CFG_Odczytaj_ArrayList(Prefiks As String, Baza As String, ParametrTyp As JK_CFG_Parametr_Odczytaj_Wartosci_ParametrTyp_Enum, Typ As MyApp_CFG_Parametry_Class.MyApp_CFG_Parametry_Enum_Typ, Aplikacja As String, Uzytkownik As String, Komputer As String, Profil As String, Opcja As String) As ArrayList
        Dim Parametry As New ArrayList
        Using Klucz = Registry.CurrentUser.OpenSubKey(Klucz_Rejestru & "\CFG\" & Baza)
            If Klucz IsNot Nothing Then
                For Each Nazwa In Klucz.GetValueNames().Where(Function(n) n.StartsWith(Prefiks))
                    Parametry.Add({Nazwa, Klucz.GetValue(Nazwa).ToString})
                Next
            End If
        End Using
        Return Parametry
    End Function

End Module

Public Class MyApp_CFG_Parametry_Class

    Public Enum MyApp_CFG_Parametry_Enum_Typ
        Tekst
    End Enum

End Class
