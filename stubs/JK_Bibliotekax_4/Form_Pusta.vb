' Replacement for the maker's library JK_Bibliotekax_4, written from its callers in Form1: the
' base form with its status strips and the "Ustawienia SMTP" menu.

Public Class Form_Pusta
    Inherits Form

    Public SS_Gorny As New StatusStrip With {.Dock = DockStyle.Top, .Visible = False}
    Public TSSL_Firma As New ToolStripStatusLabel("Firma:") With {.Visible = False}
    Public WithEvents TSCB_Wielofirmowosc As New ToolStripComboBox With {.Visible = False}
    Public TSDDB_Opcje As New ToolStripDropDownButton("Opcje")
    Public WithEvents TSMI_UstawieniaSMTP As New ToolStripMenuItem("Ustawienia SMTP") With {.Visible = False}
    Public SS_Dolny As New StatusStrip With {.Visible = False}
    Public TSL_Status As New ToolStripStatusLabel
    Public _Form_Opcje As New Panel With {.Visible = False}

    ' The registry values of the SMTP settings, asked for in this order.
    Friend Shared ReadOnly Ustawienia_SMTP As String() = {"SMTP serwer", "SMTP port", "SMTP nadawca", "SMTP użytkownik", "SMTP hasło", "SMTP SSL (Tak/Nie)"}

    Public Sub New()
        ' The combo shows a company's database, so that setting its Text to one selects it.
        TSCB_Wielofirmowosc.ComboBox.DisplayMember = "Value"
        TSDDB_Opcje.DropDownItems.Add(TSMI_UstawieniaSMTP)
        SS_Gorny.Items.AddRange(New ToolStripItem() {TSSL_Firma, TSCB_Wielofirmowosc, TSDDB_Opcje})
        SS_Dolny.Items.Add(TSL_Status)
        Controls.AddRange(New Control() {_Form_Opcje, SS_Gorny, SS_Dolny})
    End Sub

    Public Sub Form_Status_Kasuj_Poprzedne_Statusy()
        TSL_Status.Text = ""
        TSL_Status.Image = Nothing
    End Sub

    ' The selected company becomes the current one.
    Private Sub TSCB_Wielofirmowosc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TSCB_Wielofirmowosc.SelectedIndexChanged
        If TSCB_Wielofirmowosc.SelectedIndex = -1 Then Exit Sub
        Dim Firma = CType(TSCB_Wielofirmowosc.SelectedItem, DictionaryEntry)
        __OPT_Aktualna_Baza = Firma.Value
        __OPT_Aktualna_Baza_Akronim = Firma.Key
    End Sub

    Private Sub TSMI_UstawieniaSMTP_Click(sender As Object, e As EventArgs) Handles TSMI_UstawieniaSMTP.Click
        For Each Ustawienie In Ustawienia_SMTP
            Rejestr_Zapisz(Ustawienie, InputBox(Ustawienie & ":", TSMI_UstawieniaSMTP.Text, Rejestr_Odczytaj(Ustawienie, False)))
        Next
    End Sub

End Class

Public Module Form_Pusta_Module

    ' Shows the status and paints it at once, also while a long loop keeps the form busy.
    Public Sub TSL_Status_Ustaw_IkoneTekst(Forma As Form_Pusta, Ikona As Image, Tekst As String, Opcja1 As Boolean, Opcja2 As Boolean)
        Forma.TSL_Status.Visible = True
        Forma.TSL_Status.Image = Ikona
        Forma.TSL_Status.Text = Tekst
        Forma.SS_Dolny.Refresh()
    End Sub

End Module
