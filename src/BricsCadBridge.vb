' Drives a CAD application over COM with late binding, which is why Option Strict is off. Starten
' launches a new instance and Start attaches to one already running; both store it in
' AppDefinitions.BCadObj, the only state the routines share. LISP and LoadFasFile send their input
' through CommandSend, which calls Start again before each send, so nothing is sent unless a
' drawing is open. OSNAPE changes a system variable directly, LaunchPowerMenu starts an external
' program, and MenüErstellen writes a menu file and loads it, so it needs BCadObj set first.
Option Strict Off
Option Explicit On

Imports System.IO

Friend Class BricsCadBridge

#Region "Unterprogramme"

    ''' <summary>
    ''' Launches a new instance from the ProgID in the second "|"-separated field of the entry for
    ''' AppDefinitions.BCadVersion, makes it visible and pauses via LanguageSelector.Anhalten before
    ''' the confirmation box. Any exception, such as an entry without "|" or a ProgID that is not
    ''' registered, returns False without a message.
    ''' </summary>
    Public Shared Function Starten() As Boolean
        Try
            LanguageSelector.Stautsanzeige(Messages.TE(32) & "....", Color.Black)
            ' For an entry "A|B" the ProgID is "B"; Start reads the same entry with the same
            ' split.
            AppDefinitions.BCadObj = CreateObject(AppDefinitions.BcadSchlüsselNamen(AppDefinitions.BCadVersion).Split("|")(1))
            AppDefinitions.BCadObj.Visible = True
            LanguageSelector.Anhalten(2)
            MsgBox(Messages.TE(32), MsgBoxStyle.Information + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground, Messages.TE(0))
            Starten = True
            Exit Function
        Catch
            Starten = False
        End Try
    End Function

    ''' <summary>
    ''' Attaches to an already running instance; GetObject with no path never launches one. Returns
    ''' True only when attached and at least one document is open. A running instance without
    ''' documents is still brought to the front but gives False. VersionsNr values outside 0 to 4
    ''' match no case and also return False.
    ''' </summary>
    Public Shared Function Start() As Boolean
        Dim CADArr As Array

        ' Cleared first, so a failed GetObject leaves Nothing rather than a previous object.
        AppDefinitions.BCadObj = Nothing


        ' CADArr(0) is the display name used in messages and CADArr(1) is the ProgID. This runs
        ' outside the Try, so a failure here goes to the caller.
        CADArr = AppDefinitions.BcadSchlüsselNamen(AppDefinitions.BCadVersion).Split("|")

        Select Case AppDefinitions.VersionsNr
            ' These version numbers are refused with a message and never attach.
            Case 0, 4
                MsgBox(Messages.Fehler(20), MsgBoxStyle.Information + MsgBoxStyle.SystemModal, Messages.TE(0))
                Start = False
            Case 1, 2, 3 ' BricsCAD nur Bricscad oder IntelliCad oder Bricscad Mod und IntelliCad CAD
                Try
                    ' Raises an error when no instance with this ProgID is running, which leads to
                    ' the Catch.
                    AppDefinitions.BCadObj = GetObject(Nothing, CADArr(1))
                    If Not AppDefinitions.BCadObj Is Nothing Then
                        If AppDefinitions.BCadObj.Documents.Count > 0 Then
                            Start = True
                        End If
                        ' Brings the window to the front by its caption, so commands sent next run
                        ' in view.
                        AppActivate(AppDefinitions.BCadObj.Caption)
                    End If
                Catch excp As Exception
                    ' Error 5 is passed over without any UI. Any other error closes the popup menu
                    ' and shows a tooltip hint built from two messages, with "****" replaced by
                    ' the name in CADArr(0).
                    Select Case Err.Number
                        Case 5
                        Case Else
                            Start = False
                            MainForm.mnuPmenu.Close()
                            AppDefinitions.Menü.ActiveComment = Messages.CAD(1).Replace("****", CADArr(0).ToString) & vbNewLine & Messages.CAD(3).Replace("****", CADArr(0).ToString)
                            LanguageSelector.ToolTipAnzeigen(3)
                    End Select
                    Start = False
                    Exit Function
                End Try
        End Select


    End Function

    ''' <summary>
    ''' Translates menu-macro notation before sending: ^C becomes Escape and ";" becomes Enter. For
    ''' example, "^C^CLINE;0,0;10,10;;" falls into Case Else and becomes ESC ESC LINE CR 0,0 CR
    ''' 10,10 CR CR. Befehl is ByRef, so the caller's variable holds the translated text afterwards.
    ''' Exceptions are swallowed, so a failed send leaves no trace.
    ''' </summary>
    Public Shared Sub CommandSend(ByRef Befehl As String)

        Try
            ' Re-attaches on every call; with no open drawing Start is False and nothing is sent.
            If Start() Then
                Select Case Befehl
                    Case "^C"
                        Befehl = Chr(27)
                    Case "^c"
                        Befehl = Chr(27)
                    Case "^C^C"
                        Befehl = Chr(27) & Chr(27)
                    Case "^c^c"
                        Befehl = Chr(27) & Chr(27)
                    Case Else
                        Befehl = Befehl.Replace("^C", Chr(27))
                        Befehl = Befehl.Replace("^c", Chr(27))
                        Befehl = Befehl.Replace(";", vbCr)
                End Select
                ' SendCommand feeds the text as if typed at the command line, so it needs a
                ' trailing CR or space to execute.
                AppDefinitions.BCadObj.ActiveDocument.SendCommand(Befehl)
                AppActivate(AppDefinitions.BCadObj.Caption)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Expects a command string such as "OSNAPE 4", with an integer as the second token. 0 clears
    ''' OSMODE, a positive value adds that bit and a negative one removes its absolute value. The
    ''' BitInBytevorhanden check keeps the arithmetic from adding a bit twice or subtracting an
    ''' absent one. For example, if the check reports 4 present in OSMODE 5, "OSNAPE -4" writes 1. A
    ''' missing or non-numeric token throws before Start is reached.
    ''' </summary>
    Public Shared Sub OSNAPE(ByRef Befehl As String)
        Dim Command() As String
        Dim Wert As Integer
        ' Object because GetVariable returns a variant; the later addition and subtraction are
        ' late-bound.
        Dim OSMODE As Object

        Command = Befehl.Split(" ")
        Wert = CInt(Command(1))

        If Start() Then
            If Wert = 0 Then    ' Alle Abschalten
                AppDefinitions.BCadObj.ActiveDocument.SetVariable("OSMODE", 0)
            Else
                OSMODE = AppDefinitions.BCadObj.ActiveDocument.GetVariable("OSMODE")
                If Wert < 0 Then
                    Wert = Math.Abs(Wert)
                    If LanguageSelector.BitInBytevorhanden(OSMODE, Wert) Then
                        AppDefinitions.BCadObj.ActiveDocument.SetVariable("OSMODE", OSMODE - Wert)
                    End If
                Else
                    If Not LanguageSelector.BitInBytevorhanden(OSMODE, Wert) Then
                        AppDefinitions.BCadObj.ActiveDocument.SetVariable("OSMODE", OSMODE + Wert)
                    End If

                End If
            End If
        End If
    End Sub

    Public Shared Sub LISP(ByRef Befehl As String)
        Dim Dateiname As String
        Dim Command() As String
        Dim Kommando As String

        Try
            Command = Befehl.Split(" ")

            Dateiname = Reg.Lesen("TaEm", "PfadLSP") & Command(1) & ".LSP"
            If File.Exists(Dateiname) Then
                ' Backslash is an escape character inside a LISP string, so the path is passed
                ' with forward slashes.
                Dateiname = Dateiname.Replace("\", "/")
                ' Escape first cancels any pending command so the load expression is not taken as
                ' its input.
                Kommando = Chr(27)
                CommandSend(Kommando)
                ' The trailing space submits the expression as Enter would.
                Kommando = "(Load" & Chr(34) & Dateiname & Chr(34) & ") "
                CommandSend(Kommando)
                Kommando = Command(2) + " "
                CommandSend(Kommando)
            Else
                Dateiname = Messages.Fehler(10) & vbNewLine & Dateiname & vbNewLine & Messages.CAD(11) & " " & Befehl
                MsgBox(Dateiname, MsgBoxStyle.Information + MsgBoxStyle.SystemModal, Messages.TE(0))
                Exit Sub
            End If
        Catch
            MsgBox(Messages.Fehler(0) & ": " & Messages.CAD(11) & " " & Befehl, MsgBoxStyle.Information + MsgBoxStyle.SystemModal, Messages.TE(0))
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as LISP but the file comes from a fixed subfolder under PfadApp. Escape is
    ''' sent before the existence check, so a pending command is cancelled even when the file is
    ''' missing.
    ''' </summary>
    Public Shared Sub LoadFasFile(ByRef Befehl As String)
        Dim Dateiname As String
        Dim Command() As String
        Dim Kommando As String

        Try
            Command = Befehl.Split(" ")
            Dateiname = ""

            Dateiname = Reg.Lesen("TaEm", "PfadApp") & "FAS\BRICSCAD\" & Command(1) & ".LSP"
            Kommando = Chr(27)
            CommandSend(Kommando)
            If File.Exists(Dateiname) Then
                Dateiname = Dateiname.Replace("\", "/")
                Kommando = "(Load" & Chr(34) & Dateiname & Chr(34) & ") "
                CommandSend(Kommando)
                Kommando = Command(2) + " "
                CommandSend(Kommando)
            Else
                Dateiname = Messages.Fehler(10) & vbNewLine & Dateiname & vbNewLine & Messages.CAD(11) & " " & Befehl
                MsgBox(Dateiname, MsgBoxStyle.Information + MsgBoxStyle.SystemModal, Messages.TE(0))
                Exit Sub
            End If
        Catch
            MsgBox(Messages.Fehler(0) & ": " & Messages.CAD(11) & " " & Befehl, MsgBoxStyle.Information + MsgBoxStyle.SystemModal, Messages.TE(0))
        End Try
    End Sub

    ''' <summary>
    ''' Strips the "TE_PM" marker and passes what remains as command-line arguments; being ByRef,
    ''' the caller sees the stripped string. The install folder comes from the registry value "App",
    ''' and GetValue gives Nothing when the key or value is absent. The program path is quoted so
    ''' spaces in it survive.
    ''' </summary>
    Public Shared Sub LaunchPowerMenu(ByRef Befehl As String)
        Dim Programm As String

        Try
            Befehl = Befehl.Replace("TE_PM", "")
            Programm = My.Computer.Registry.GetValue(AppDefinitions.AppKeyLOCAL & AppDefinitions.AppSubKeyPM & "Pfad", "App", Nothing)
            If Programm Is Nothing Then
                MsgBox(Messages.CAD(12), MsgBoxStyle.Information + MsgBoxStyle.SystemModal, Messages.TE(0))
                Exit Sub
            End If
            Programm &= AppDefinitions.PM_ProgrammNamen
            If File.Exists(Programm) Then
                Shell(Chr(34) & Programm & Chr(34) & " " & Befehl, AppWinStyle.NormalFocus)
            Else
                MsgBox(AppDefinitions.PM_ProgrammNamen & " " & Messages.CAD(12), MsgBoxStyle.Information + MsgBoxStyle.SystemModal, Messages.TE(0))
            End If
        Catch
            MsgBox(Messages.Fehler(0) & ": " & Messages.CAD(11) & " " & Befehl, MsgBoxStyle.Information + MsgBoxStyle.SystemModal, Messages.TE(0))
        End Try
    End Sub

    ''' <summary>
    ''' Builds the menu source in memory, replaces the old menu files and writes the new .mns. It
    ''' then unloads, reloads and inserts the group in the attached instance. The group name
    ''' "Tablett-Emulator" must match the toolbar reference in the toolbar-show item and the unload
    ''' and insert strings. IDs such as ID_ASK_TS link items in POP1 and TOOLBARS to their
    ''' HELPSTRINGS text. Returns True only after all three commands were sent.
    ''' </summary>
    Public Shared Function MenüErstellen() As Boolean
        Dim Menuinhalt, MenüName, StartMakro As String
        Dim MnrDatei, MenüPfad, MnuDatei, CuiDatei As String
        Dim ProgrammPfad, ButtonAnfang, Trenn As String
        Dim MnsDatei, Einfügen As String
        Dim Entladen, Laden As String

        Try
            MenüName = "TablettEmulator"   ' Dateiname Menü

            ' Starts with "]" to close the label bracket the caller opens, e.g. "[" & label &
            ' StartMakro. ^C^C cancels running commands, ^P toggles echo around the startapp call
            ' that launches this program by assembly name, and (princ) keeps the command line
            ' quiet.
            StartMakro = "]^C^C^P(startapp" & Chr(34) & My.Application.Info.AssemblyName & ".exe" & Chr(34) & ")(princ) ^P" & vbNewLine

            ' These assemble _Button("label", "bitmap", "bitmap") entries for the toolbar section.
            ButtonAnfang = "[_Button(" & Chr(34)
            Trenn = Chr(34) & ", " & Chr(34)

            ProgrammPfad = Reg.Lesen("TaEm", "PfadApp")    ' Pfad Ordner Programm
            MenüPfad = Reg.Lesen("TaEm", "PfadMnu")    ' Pfad Menüdatei 

            ' All four file types share one base name, so old variants are removed and only the
            ' fresh .mns remains.
            MnrDatei = MenüPfad & MenüName & ".mnr"
            MnsDatei = MenüPfad & MenüName & ".mns"
            MnuDatei = MenüPfad & MenüName & ".mnu"
            CuiDatei = MenüPfad & MenüName & ".cui"

            ' BCadObj must already be set by Start or Starten, or this throws and the outer Catch
            ' reports it. The test looks for ProgrammPfad followed by ";", which is why ProgrammPfad
            ' is always appended with a trailing ";"; TrimEnd avoids a doubled separator.
            If InStr(AppDefinitions.BCadObj.Preferences.Files.SupportPath, ProgrammPfad & ";") = 0 Then
                AppDefinitions.BCadObj.Preferences.Files.SupportPath = AppDefinitions.BCadObj.Preferences.Files.SupportPath.TrimEnd(";") & ";" & ProgrammPfad & ";"
            End If

            ' Lines starting with "//" are comments to the menu loader and form a header only.
            Menuinhalt = "//  " & AppDefinitions.Produktnamen & "  SP" & AppDefinitions.SprachNr.ToString & vbNewLine
            Menuinhalt &= "//  Example CAD Service" & vbNewLine
            Menuinhalt &= "//  Konstruktions-Software" & vbNewLine
            Menuinhalt &= "//  12345 Musterstadt" & vbNewLine
            Menuinhalt &= "//  Musterweg 1" & vbNewLine
            Menuinhalt &= "//  TEL:+49 (0)1234 567890" & vbNewLine
            Menuinhalt &= "//  FAX:+49 (0)1234 567891" & vbNewLine
            Menuinhalt &= "//  EMAIL: info@cad-service.example" & vbNewLine
            Menuinhalt &= "//  URL http://www.cad-service.example/" & vbNewLine
            Menuinhalt &= "//  Alle Rechte vorbehalten" & vbNewLine & vbNewLine

            Menuinhalt &= "***MENUGROUP=Tablett-Emulator" & vbNewLine & vbNewLine

            ' The first bracketed line is the popup title, and "[--]" lines are separators.
            Menuinhalt &= "***POP1" & vbNewLine
            Menuinhalt &= "[" & Messages.CAD(4) & "]" & vbNewLine                                     ' Titel Popup Menü
            Menuinhalt &= "ID_ASK_TS     [" & Messages.CAD(5) & StartMakro & vbNewLine
            Menuinhalt &= "ID_ASK_L1     [--]" & vbNewLine
            Menuinhalt &= "ID_ASK_TBE    [" & Messages.CAD(16) & "]^C^C^P(command" & Chr(34) & "_toolbar" & Chr(34) & Chr(34) & "Tablett-Emulator.TB1" & Chr(34) & Chr(34) & "_show" & Chr(34) & ")(princ) ^P" & vbNewLine
            Menuinhalt &= "ID_ASK_L2     [--]" & vbNewLine

            Menuinhalt &= "ID_ASK_HP     [" & Messages.CAD(20) & "]^C^C^P(command" & Chr(34) & "browser" & Chr(34) & Chr(34) & "http://www.cad-service.example" & Chr(34) & ")(princ) ^P" & vbNewLine
            Menuinhalt &= "ID_ASK_HB     [" & Messages.CAD(21) & "]^C^C^P(command" & Chr(34) & "browser" & Chr(34) & Chr(34) & "http://www.cad-service.example/Info/TE17/D/beschreibung.htm" & Chr(34) & ")(princ) ^P" & vbNewLine
            Menuinhalt &= "ID_ASK_HD1    [" & Messages.CAD(22) & "-32 Bit]^C^C^P(command" & Chr(34) & "browser" & Chr(34) & Chr(34) & "http://www.cad-service.example/Download/TablettEmulator18_32.exe" & Chr(34) & ")(princ) ^P" & vbNewLine
            Menuinhalt &= "ID_ASK_HD2    [" & Messages.CAD(22) & "-64 Bit]^C^C^P(command" & Chr(34) & "browser" & Chr(34) & Chr(34) & "http://www.cad-service.example/Download/TablettEmulator18_64.exe" & Chr(34) & ")(princ) ^P" & vbNewLine

            ' TB1 is the alias the toolbar-show item addresses as group name plus ".TB1".
            Menuinhalt &= "***TOOLBARS" & vbNewLine
            Menuinhalt &= "**TB1" & vbNewLine
            Menuinhalt &= "ID_ASK_T      [_Toolbar(" & Chr(34) & Messages.CAD(4) & Chr(34) & ", _Floating, _Show, 0, 0, 1)]" & vbNewLine
            Menuinhalt &= "ID_ASK_TS     " & ButtonAnfang & Messages.CAD(5) & Trenn & "ASKTE_TE.BMP" & Trenn & "ASKTE_TE_G.BMP" & StartMakro & vbNewLine
            Menuinhalt &= "ID_ASK_L1     [--]" & vbNewLine
            Menuinhalt &= "ID_ASK_HP     " & ButtonAnfang & Messages.CAD(20) & Trenn & "ASK_TE_HP.bmp" & Trenn & "ASK_TE_HP_G.bmp)]^C^C^P(command" & Chr(34) & "browser" & Chr(34) & Chr(34) & "http://www.cad-service.example" & Chr(34) & ")(princ) ^P" & vbNewLine
            Menuinhalt &= "ID_ASK_HB     " & ButtonAnfang & Messages.CAD(21) & Trenn & "ASK_TE_HB.bmp" & Trenn & "ASK_TE_HP_G.bmp)]^C^C^P(command" & Chr(34) & "browser" & Chr(34) & Chr(34) & "http://www.cad-service.example/Info/TE17/D/beschreibung.htm" & Chr(34) & ")(princ) ^P" & vbNewLine
            Menuinhalt &= "ID_ASK_HD1    " & ButtonAnfang & Messages.CAD(22) & "-32 Bit" & Trenn & "ASK_TE_HD.bmp" & Trenn & "ASK_TE_HD_G.bmp)]^C^C^P(command" & Chr(34) & "browser" & Chr(34) & Chr(34) & "http://www.cad-service.example/Download/TablettEmulator18_32.exe" & Chr(34) & ")(princ) ^P" & vbNewLine
            Menuinhalt &= "ID_ASK_HD2    " & ButtonAnfang & Messages.CAD(22) & "-64 Bit" & Trenn & "ASK_TE_HD.bmp" & Trenn & "ASK_TE_HD_G.bmp)]^C^C^P(command" & Chr(34) & "browser" & Chr(34) & Chr(34) & "http://www.cad-service.example/Download/TablettEmulator18_64.exe" & Chr(34) & ")(princ) ^P" & vbNewLine

            Menuinhalt &= "***HELPSTRINGS" & vbNewLine
            Menuinhalt &= "ID_ASK_TS     [" & Messages.CAD(6) & "]" & vbNewLine
            Menuinhalt &= "ID_ASK_TBE    [" & Messages.CAD(17) & "]" & vbNewLine
            Menuinhalt &= "ID_ASK_HP     [" & Messages.CAD(20) & "]" & vbNewLine
            Menuinhalt &= "ID_ASK_HB     [" & Messages.CAD(21) & "]" & vbNewLine
            Menuinhalt &= "ID_ASK_HD1    [" & Messages.CAD(22) & "-32 Bit.]" & vbNewLine
            Menuinhalt &= "ID_ASK_HD2    [" & Messages.CAD(22) & "-64 Bit.]"


            ' Löschen gleichlautender Dateien 
            Try : File.Delete(MnrDatei) : Catch : End Try
            Try : File.Delete(MnsDatei) : Catch : End Try
            Try : File.Delete(MnuDatei) : Catch : End Try

            Try
                ' Unlike the deletes above, a failure here aborts the write and shows the error
                ' message.
                If File.Exists(CuiDatei) Then File.Delete(CuiDatei)


                ' The file was just deleted, so Append creates it afresh; file number 1 must not
                ' be open elsewhere.
                FileOpen(1, MnsDatei, OpenMode.Append)       ' Lesen und Add von Daten (Append) Datei eröffnen 
                Print(1, Menuinhalt)                    ' Daten schreiben
                FileClose(1)                            ' Aktuelle Datei schließen

                ' Menü Laden
                Dim MnsPfad As String = Replace(MnsDatei, "\", "/")
                Entladen = "(command" & Chr(34) & "_MENUUNLOAD" & Chr(34) & Chr(34) & "Tablett-Emulator" & Chr(34) & ") "
                Laden = "(command" & Chr(34) & "_MENULOAD" & Chr(34) & Chr(34) & MnsPfad & Chr(34) & ") "
                Einfügen = "(menucmd" & Chr(34) & "P1=+" & "Tablett-Emulator" & ".pop1" & Chr(34) & ") "


                ' Unloading first keeps the reload from clashing with a group of the same name;
                ' menucmd then inserts the group's pop1 into the menu bar.
                AppDefinitions.BCadObj.ActiveDocument.SendCommand(Entladen)
                AppDefinitions.BCadObj.ActiveDocument.SendCommand(Laden)
                AppDefinitions.BCadObj.ActiveDocument.SendCommand(Einfügen)

                MsgBox(Messages.CAD(9), MsgBoxStyle.Information + MsgBoxStyle.SystemModal, Messages.TE(0))
                MenüErstellen = True

            Catch : MsgBox(Messages.Fehler(0), MsgBoxStyle.Information + MsgBoxStyle.SystemModal, Messages.TE(0)) : End Try
        Catch : MsgBox(Messages.Fehler(0), MsgBoxStyle.Information + MsgBoxStyle.SystemModal, Messages.TE(0)) : End Try

    End Function

#End Region

End Class
