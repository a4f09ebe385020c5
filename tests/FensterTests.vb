Imports System.Reflection

''' <summary>
''' E-Mail-Fenster und Neuigkeiten aus dem Popmenü.
''' </summary>
Public Class FensterTests
    Inherits TestBasis

    ''' <summary>
    ''' The mail body is a private field, read through reflection.
    ''' </summary>
    Private Shared Function MailText(Fenster As Form) As String
        Return GetType(eMailAnzeige).GetField("eMailText", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Fenster)
    End Function

    <Fact>
    Public Sub Popmenü_RegistrierungZeigtKundendatenUndAnforderungscode()
        ' Customer data are stored under AppKeyRegName, where Reg.AskLesen reads them.
        My.Computer.Registry.SetValue(AppDefinitions.AppKeyRegName & "REG", "Firma", "Muster GmbH")
        Hauptfenster()
        Dim Text As String = Nothing
        Meldungen(Sub() MainForm.mnuRegistrierung.PerformClick(),
                  Sub(Fenster)
                      Text = Fenster.Text & MailText(Fenster)
                      Fenster.Close()
                  End Sub)
        Assert.Equal("REG", Reg.Lesen("TaEm", "Anzeige"))
        Assert.StartsWith(Messages.TE(0) & " - " & Messages.Regist(28), Text)
        Assert.Contains("Muster GmbH", Text)
        ' The request code follows its label after three non-breaking spaces.
        Assert.Contains(Messages.Regist(33) & ":" & New String(ChrW(160), 3) & Sicherheit.AnCodeErstellen(), Text)
        ' Four groups of four word characters joined by dashes.
        Assert.Matches("^(\w{4}-){3}\w{4}$", Sicherheit.AnCodeErstellen())
    End Sub

    <Fact>
    Public Sub eMailSenden_OhneKundenadresseMeldetFehler()
        Reg.Schreiben("TaEm", "Anzeige", "ANG")
        Dim Fenster As New eMailAnzeige
        Fenster.Show()
        Assert.Contains(Messages.Regist(32), MailText(Fenster))
        ' Offer request ANG with no customer address: sending reports Regist(47) and the window
        ' stays open.
        Dim Texte = Meldungen(Sub() Fenster.eMailsenden.PerformClick())
        Assert.StartsWith(Messages.Regist(47), Texte.Single())
        Assert.False(Fenster.IsDisposed)
    End Sub

    <Fact>
    Public Sub HilfeDateiStart_NimmtOfflineDieLokaleSeite()
        ' The local help page must exist because the help server is unreachable here;
        ' Process.Start cannot open it, so HilfeDateiStart shows Fehler(21) with the page path.
        Dim Seite As String = Reg.Lesen("Pfad", "Hilfe") & "aktivierungscodeformular.html"
        Assert.True(IO.File.Exists(Seite))
        ' Hier ist kein Browser installiert, daher meldet das Programm die Seite.
        Assert.Equal({Messages.Fehler(21) & vbNewLine & Seite}, Meldungen(Sub() LanguageSelector.HilfeDateiStart("aktivierungscodeformular.html")))
    End Sub

    <Fact>
    Public Sub Popmenü_InformationenÖffnetDieLokalenNeuigkeiten()
        Hauptfenster()
        MainForm.mnuInformationen.PerformClick()
        Assert.Contains(Informationen, Application.OpenForms.Cast(Of Form))
        ' The help server is unreachable, so InternetOk gives False; the local News.html holds an
        ' info tag with two numbers.
        Assert.False(LanguageSelector.InternetOk())
        Assert.Matches("<info \d+ \d+>", IO.File.ReadAllText(Reg.Lesen("Pfad", "Hilfe") & "Info\News.html"))
    End Sub

End Class
