Imports BricscadApp

''' <summary>
''' Was ein Klick auf ein Feld, die LISP-Liste und das Popmenü an das CAD senden.
''' </summary>
Public Class CadTests
    Inherits TestBasis

    ''' <summary>
    ''' Character 27 (Escape); CommandSend sends one for each ^C.
    ''' </summary>
    Private Shared ReadOnly Esc As String = Chr(27)

    ''' <summary>
    ''' Each test starts with the test template A and the main window open.
    ''' </summary>
    Public Sub New()
        ProbeAnlegen("A")
        Hauptfenster()
    End Sub

    <Fact>
    Public Sub Klick_SendetBefehlDesFeldesAnDasCad()
        Dim Cad = CadStarten()
        ' An empty result means no message box appeared; the field at (5, 5) holds "^C^CLINE;",
        ' which arrives as two Escapes, LINE and a carriage return.
        Assert.Empty(Klick(5, 5))
        Assert.Equal({Esc & Esc & "LINE" & vbCr}, Cad.ActiveDocument.Befehle)
        ' Ohne offene Zeichnung wird nichts gesendet.
        Cad.Documents.Count = 0
        Assert.Empty(Klick(5, 5))
        Assert.Single(Cad.ActiveDocument.Befehle)
    End Sub

    <Fact>
    Public Sub Klick_UnregistrierteVersionSendetNichts()
        Dim Cad = CadStarten()
        ' Version 0 is the unregistered edition: the click reports Fehler(20) instead of sending.
        AppDefinitions.VersionsNr = 0
        Assert.Equal({Messages.Fehler(20)}, Klick(5, 5))
        Assert.Empty(Cad.ActiveDocument.Befehle)
    End Sub

    <Fact>
    Public Sub Klick_OhneLaufendesCadZeigtStarthinweis()
        Assert.Empty(Klick(5, 5))
        Assert.Equal(Messages.CAD(1).Replace("****", "V18") & vbNewLine & Messages.CAD(3).Replace("****", "V18"), AppDefinitions.Menü.ActiveComment)
    End Sub

    <Fact>
    Public Sub CommandSend_WandeltStrgCUndSemikolon()
        Dim Cad = CadStarten()
        ' ^C and ^c both become Escape and each semicolon a carriage return: "^CZOOM;E;" becomes
        ' Esc, ZOOM, Enter, E, Enter, while "_LINE" passes unchanged.
        For Each Befehl In {"^C", "^c^c", "^CZOOM;E;", "_LINE"}
            BricsCadBridge.CommandSend(Befehl)
        Next
        Assert.Equal({Esc, Esc & Esc, Esc & "ZOOM" & vbCr & "E" & vbCr, "_LINE"}, Cad.ActiveDocument.Befehle)
    End Sub

    <Fact>
    Public Sub Klick_OsnapeSetztFangbit()
        Dim Cad = CadStarten()
        ' OSMODE was never set, so the stub returns Nothing; the OSNAPE code of the field at (15,
        ' 5) leaves it at 4.
        Klick(15, 5)
        Assert.Equal(4, Cad.ActiveDocument.GetVariable("OSMODE"))
    End Sub

    <Fact>
    Public Sub OSNAPE_SetztLöschtOderSchaltetAlleAusUndBrauchtEinenWert()
        Dim Cad = CadStarten()
        Cad.ActiveDocument.SetVariable("OSMODE", 5)
        ' Trace from 5: +4 keeps 5, -4 gives 1, -4 again keeps 1, +2 gives 3, and 0 turns every
        ' mode off; a code with no value throws.
        For Each Schritt In {("OSNAPE 4", 5), ("OSNAPE -4", 1), ("OSNAPE -4", 1), ("OSNAPE 2", 3), ("OSNAPE 0", 0)}
            BricsCadBridge.OSNAPE(Schritt.Item1)
            Assert.Equal(Schritt.Item2, Cad.ActiveDocument.GetVariable("OSMODE"))
        Next
        Assert.ThrowsAny(Of Exception)(Sub() BricsCadBridge.OSNAPE("OSNAPE"))
    End Sub

    <Fact>
    Public Sub Klick_LispLädtDateiUndRuftFunktion()
        Dim Cad = CadStarten()
        Dim Datei As String = Pfad("PfadLSP") & "Probe.LSP"
        IO.File.WriteAllText(Datei, "(defun c:go ())")
        Assert.Empty(Klick(25, 5))
        ' Loading sends Escape, then (Load"path") with a trailing space, then the function name
        ' and a space, so each text ends an input on the command line.
        Assert.Equal({Esc, "(Load""" & Datei & """) ", "go "}, Cad.ActiveDocument.Befehle)
    End Sub

    <Fact>
    Public Sub Klick_FasLädtAusDemProgrammordner()
        Dim Cad = CadStarten()
        Dim Ordner As String = IO.Path.Combine(Pfad("PfadApp"), "FAS", "BRICSCAD")
        IO.Directory.CreateDirectory(Ordner)
        IO.File.WriteAllText(IO.Path.Combine(Ordner, "Probe.LSP"), "(defun c:go ())")
        ' The FAS folder under the program folder is removed in Finally, before the asserts, so a
        ' failed click does not leave it behind.
        Try
            Assert.Empty(Klick(35, 5))
        Finally
            IO.Directory.Delete(IO.Path.Combine(Pfad("PfadApp"), "FAS"), True)
        End Try
        ' The FAS path is built with forward slashes after the program folder.
        Assert.Equal({Esc, "(Load""" & Pfad("PfadApp") & "FAS/BRICSCAD/Probe.LSP"") ", "go "}, Cad.ActiveDocument.Befehle)
    End Sub

    <Fact>
    Public Sub LispUndFas_FehlendeDateiWirdGemeldet()
        Dim Cad = CadStarten()
        Dim Texte = Meldungen(Sub() BricsCadBridge.LISP("LISP Fehlt go"))
        ' A missing LISP file is reported with its path and the full field code, and nothing is
        ' sent; FAS sends its Escape before finding the file missing.
        Assert.Equal({Messages.Fehler(10) & vbNewLine & Pfad("PfadLSP") & "Fehlt.LSP" & vbNewLine & Messages.CAD(11) & " LISP Fehlt go"}, Texte)
        Assert.Empty(Cad.ActiveDocument.Befehle)
        Texte = Meldungen(Sub() BricsCadBridge.LoadFasFile("FAS Fehlt go"))
        Assert.StartsWith(Messages.Fehler(10), Texte.Single())
        Assert.Equal({Esc}, Cad.ActiveDocument.Befehle)
    End Sub

    <Fact>
    Public Sub Klick_PowerMenuStartetMitDenArgumenten()
        ' A shell script named like the PowerMenu program writes its arguments to a file, so the
        ' test sees what LaunchPowerMenu passes.
        Dim Ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "PowerMenuProbe") & "/"
        IO.Directory.CreateDirectory(Ordner)
        IO.File.Delete(Ordner & "Argumente")
        IO.File.WriteAllText(Ordner & AppDefinitions.PM_ProgrammNamen, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & Ordner & "Argumente""" & vbLf)
        Process.Start("chmod", "+x " & Ordner & AppDefinitions.PM_ProgrammNamen).WaitForExit()
        My.Computer.Registry.SetValue(AppDefinitions.AppKeyLOCAL & AppDefinitions.AppSubKeyPM & "Pfad", "App", Ordner)
        Assert.Empty(Klick(45, 5))
        ' The program runs in its own process; the file is polled for up to ten seconds, then 200
        ' ms more let the script finish writing.
        Dim Ende As Date = Now.AddSeconds(10)
        Do Until IO.File.Exists(Ordner & "Argumente") OrElse Now > Ende
            Threading.Thread.Sleep(50)
        Loop
        Threading.Thread.Sleep(200)
        ' Only the text after TE_PM arrives as argument.
        Assert.Equal("/X", IO.File.ReadAllText(Ordner & "Argumente").Trim())
    End Sub

    <Fact>
    Public Sub LaunchPowerMenu_MeldetFehlendesPowerMenu()
        ' Without a stored path the message is CAD(12) alone; with a wrong path it is prefixed by
        ' the program name.
        Assert.Equal({Messages.CAD(12)}, Meldungen(Sub() BricsCadBridge.LaunchPowerMenu("TE_PM /X")))
        My.Computer.Registry.SetValue(AppDefinitions.AppKeyLOCAL & AppDefinitions.AppSubKeyPM & "Pfad", "App", "/fehlt/")
        Assert.Equal({"PmMechanical18.exe " & Messages.CAD(12)}, Meldungen(Sub() BricsCadBridge.LaunchPowerMenu("TE_PM /X")))
    End Sub

    <Fact>
    Public Sub LispListe_ZeigtDateienUndLädtDieGewählte()
        Dim Cad = CadStarten()
        ' An empty LSP folder puts Fehler(18) into the list as a placeholder and disables the open
        ' button.
        Assert.Equal({Messages.Fehler(18)}, MainForm.LispListe.Items.Cast(Of String))
        Assert.False(MainForm.LispÖffnen.Enabled)
        IO.File.WriteAllText(Pfad("PfadLSP") & "Kreise.LSP", "")
        Datei.LISPdatenEinlesen()
        Assert.Equal({"Kreise.LSP"}, MainForm.LispListe.Items.Cast(Of String))
        Assert.True(MainForm.LispÖffnen.Enabled)
        MainForm.LispÖffnen.PerformClick()
        Assert.Equal({Esc, "(Load""" & Pfad("PfadLSP") & "Kreise.LSP"") ", "Kreise "}, Cad.ActiveDocument.Befehle)
    End Sub

    <Fact>
    Public Sub Popmenü_StartetBricsCad()
        Assert.Equal({Messages.TE(32)}, Meldungen(Sub() MainForm.mnuStarten.PerformClick()))
        Dim Cad As AcadApplication = AppDefinitions.BCadObj
        Assert.True(Cad.Visible)
        Assert.Contains(Application.OpenForms.Cast(Of Form), Function(F) F.Text = Cad.Caption)
        Assert.Empty(Klick(5, 5))
        Assert.Single(Cad.ActiveDocument.Befehle)
    End Sub

    <Fact>
    Public Sub Popmenü_SchreibtUndLädtDasCadMenü()
        Dim Cad = CadStarten()
        ' The menu file goes to PfadMnu, the program folder is appended to SupportPath between
        ' semicolons, and three commands are sent, one of them MENULOAD with the file path.
        Assert.Equal({Messages.CAD(9)}, Meldungen(Sub() MainForm.mnuMenüLaden.PerformClick()))
        Dim Datei As String = Pfad("PfadMnu") & "TablettEmulator.mns"
        Assert.Contains("***MENUGROUP=Tablett-Emulator", IO.File.ReadAllText(Datei))
        Assert.EndsWith(";" & Pfad("PfadApp") & ";", Cad.Preferences.Files.SupportPath)
        Assert.Equal(3, Cad.ActiveDocument.Befehle.Count)
        Assert.Contains("(command""_MENULOAD""""" & Datei & """) ", Cad.ActiveDocument.Befehle)
    End Sub

End Class
