''' <summary>
''' Start, Einlesen und Wahl der Vorlagen, Felder unter der Maus, Einstellungen und Sprache.
''' </summary>
Public Class StartUndVorlagenTests
    Inherits TestBasis

    <Fact>
    Public Sub Start_ZeigtAusgabeLegtOrdnerAnKopiertVorlagenUndÖffnetHauptfenster()
        ' Deleting the menu folder checks that start creates it again.
        IO.Directory.Delete(Pfad("PfadMnu"))
        Dim Splash As New Begrüßung
        ' The splash screen runs the start and closes itself; the message loop is pumped until it
        ' is disposed, for at most 90 seconds.
        Dim Texte = Meldungen(Sub()
                                  Splash.Show()
                                  Dim Ende As Date = Now.AddSeconds(90)
                                  Do Until Splash.IsDisposed OrElse Now > Ende
                                      Application.DoEvents()
                                  Loop
                              End Sub)
        Assert.Empty(Texte)
        Assert.True(Splash.IsDisposed)
        ' With the licence check not rebuilt, VersionsNr stays 0.
        Assert.Equal(0, AppDefinitions.VersionsNr)
        Assert.Equal(Messages.TE(0), Splash.ApplicationTitle.Text)
        Assert.Equal(Messages.TE(6) & "  -  " & LanguageSelector.OS64Bit(), Splash.VersionsArt.Text)
        Assert.True(IO.Directory.Exists(Pfad("PfadMnu")))
        ' First start copies the sample template to PfadVorlagen and changes mnuStartPrüfen from
        ' its default True to "0".
        Assert.True(IO.File.Exists(Pfad("PfadVorlagen") & "Beispiel.wmf"))
        Assert.Equal("0", Pfad("mnuStartPrüfen"))
        Assert.True(MainForm.Visible)
        Assert.Equal("Beispiel", MainForm.mnuListe.Text)
        Assert.NotNull(MainForm.B.Image)
    End Sub

    <Fact>
    Public Sub Start_OhneSprachdateiEndetOhneHauptfenster()
        ' No language file exists for number 7, so reading the texts fails and the splash closes
        ' without opening the main window.
        Reg.Schreiben("TaEm", "Sprache", 7)
        Dim Splash As New Begrüßung
        Splash.Show()
        For i = 1 To 100
            Application.DoEvents()
        Next
        Assert.True(Splash.IsDisposed)
        Assert.False(Application.OpenForms.OfType(Of MainForm).Any())
    End Sub

    <Fact>
    Public Sub Hauptfenster_ZeigtGespeicherteVorlageUndListeWechseltSie()
        ProbeAnlegen("A")
        ' The header's display name is split by "|" per language, so language 0 shows "Zweite"; B
        ' is stored as the chosen template.
        VorlageAnlegen("B", True, "Zweite", "☻☻☻Zweite|Second;100;100;0;0;0;0", "☻☻☻X;10;1;0;0;100;100", "LINE" & vbTab & "L")
        Reg.Schreiben("TaEm", "MENUNamen", "B")
        Assert.Empty(Hauptfenster())
        Dim Liste = MainForm.mnuListe
        ' The list order is not asserted, hence OrderBy.
        Assert.Equal({"Probe", "Zweite"}, Liste.Items.Cast(Of String).OrderBy(Function(T) T))
        Assert.Equal("Zweite", Liste.Text)
        Assert.Equal("B", AppDefinitions.Menü.Datei(AppDefinitions.Menü.aktiv).Namen)
        Assert.NotNull(MainForm.B.Image)

        ' 1 - index switches between the two entries, which stores A and activates it.
        Liste.SelectedIndex = 1 - Liste.SelectedIndex
        Assert.Equal("Probe", Liste.Text)
        Assert.Equal("A", Pfad("MENUNamen"))
        Assert.Equal("A", AppDefinitions.Menü.Datei(AppDefinitions.Menü.aktiv).Namen)
    End Sub

    <Fact>
    Public Sub Mausbewegung_ZeigtBemerkungDesFeldesNachBereichUndRaster()
        ProbeAnlegen("A")
        Hauptfenster()
        ' Each row is pointer X, pointer Y, expected comment and area: (125, 5) lies in Rechts on
        ' a field with an empty comment, (5, 15) and (125, 25) hit no command, and (-5, 5) lies
        ' left of the template.
        Dim Erwartet = {(5, 5, "Linie", "Links"), (15, 5, "Zentrum", "Links"), (5, 15, "", ""),
                        (105, 5, "Kreis", "Rechts"), (125, 5, "", "Rechts"), (185, 5, "Text", "Rechts"),
                        (105, 25, "Vieleck", "Rechts"), (125, 25, "", ""), (-5, 5, "", "")}
        For Each Punkt In Erwartet
            Maus("OnMouseMove", Punkt.Item1, Punkt.Item2)
            Assert.Equal(Punkt.Item3, AppDefinitions.Menü.ActiveComment)
            Assert.Equal(Punkt.Item4, AppDefinitions.Menü.ActiveArea)
        Next
        ' After the loop the tooltip follows the field at (5, 5), whose code keeps ^C and ; as
        ' read.
        Maus("OnMouseMove", 5, 5)
        Assert.Equal("Linie", AppDefinitions.Menü.ToolTipText)
        Assert.Equal("^C^CLINE;", AppDefinitions.Menü.CodeAk)
    End Sub

    <Fact>
    Public Sub DatenEinlesen_AchtesKopffeldUndZeileOhneBemerkung()
        ' The eighth header field becomes CadNumber; a line without a tab gives an empty code but
        ' keeps its text, and "L|Line" gives "L" in language 0.
        VorlageAnlegen("A", True, "D", Kopf & ";3", "☻☻☻X;10;1;0;0;100;100", "ohne Tab", "LINE" & vbTab & "L|Line")
        Hauptfenster()
        Dim V As MenuFile = AppDefinitions.Menü.Datei(0)
        Assert.Equal(3, V.CadNumber)
        Assert.Equal("Probe", V.BereichsNamen)
        Assert.Equal({"", "LINE"}, V.Bereich(0).Befehle.Select(Function(B) B.Code))
        Assert.Equal({"ohne Tab", "LINE" & vbTab & "L|Line"}, V.Bereich(0).Befehle.Select(Function(B) B.CodeZeile))
        Assert.Equal("L", V.Bereich(0).Befehle(1).Comment)
    End Sub

    <Fact>
    Public Sub DatenEinlesen_MeldetFehlendeVorlageFehlendesBildUndFehlerhafteDatei()
        ' With no template, Fehler(7) is shown, the image is hidden and aktiv is -1.
        Assert.Equal({Messages.Fehler(7)}, Hauptfenster())
        Assert.False(MainForm.B.Visible)
        Assert.Equal(-1, AppDefinitions.Menü.aktiv)

        ' A template whose image is missing is reported with the wmf path, yet it is still listed
        ' and the image box is shown.
        VorlageAnlegen("A", False, "D", Kopf, "☻☻☻X;10;1;0;0;100;100", "LINE" & vbTab & "L")
        Dim Texte = Meldungen(Sub() MainForm.mnuEinlesen.PerformClick())
        Assert.Equal({Messages.Fehler(19) & vbNewLine & Pfad("PfadVorlagen") & "A.wmf"}, Texte)
        Assert.True(MainForm.B.Visible)
        Assert.Equal({"Probe"}, MainForm.mnuListe.Items.Cast(Of String))

        ' A non-numeric header value is reported as Fehler(0) with the path of the mnu file.
        VorlageAnlegen("A", False, "D", "☻☻☻Kaputt;x;100;0;0;0;0", "☻☻☻X;10;1;0;0;100;100")
        Texte = Meldungen(Sub() Datei.DatenEinlesen())
        Assert.StartsWith(Messages.Fehler(0) & vbNewLine & Pfad("PfadVorlagen") & "A.mnu", Texte.Single())
    End Sub

    <Fact>
    Public Sub DatenEinlesen_GespeicherterNameOhneDateiWähltDieErste()
        ProbeAnlegen("A")
        ' A stored name with no matching file selects the first template and overwrites the stored
        ' name.
        Reg.Schreiben("TaEm", "MENUNamen", "Gelöscht")
        Assert.Empty(Hauptfenster())
        Assert.Equal(0, AppDefinitions.Menü.aktiv)
        Assert.Equal("A", Pfad("MENUNamen"))
    End Sub

    <Fact>
    Public Sub Reg_NichtGespeicherteWerteGebenVorgabenGeschriebeneWerdenGelesen()
        ' Unstored values give the defaults; a written value wins over them.
        Dim S As String = IO.Path.DirectorySeparatorChar
        Assert.Equal(AppDomain.CurrentDomain.BaseDirectory.TrimEnd(S) & S, Pfad("PfadApp"))
        Assert.EndsWith(S & "TablettEmulator18" & S & "LSP" & S, Pfad("PfadLSP"))
        Assert.Equal(Pfad("PfadApp") & "Hilfe" & S, Reg.Lesen("Pfad", "Hilfe"))
        Assert.True(CBool(Pfad("mnuStartPrüfen")))
        Assert.Equal("", Pfad("MENUNamen"))
        Assert.Equal("", Reg.AskLesen("REG", "Firma"))
        Reg.Schreiben("TaEm", "PfadLSP", "/anders/")
        Assert.Equal("/anders/", Pfad("PfadLSP"))
    End Sub

    <Fact>
    Public Sub SpracheWählen_NimmtDenTextDerSpracheSonstDenErsten()
        Assert.Equal("Linie", LanguageSelector.SpracheWählen("Linie|Line"))
        Assert.Equal("Ohne", LanguageSelector.SpracheWählen("Ohne"))
        ' Language 1 takes the second entry; language 2 has none and falls back to the first.
        AppDefinitions.SprachNr = 1
        Assert.Equal("Line", LanguageSelector.SpracheWählen("Linie|Line"))
        AppDefinitions.SprachNr = 2
        Assert.Equal("Linie", LanguageSelector.SpracheWählen("Linie|Line"))
    End Sub

End Class
