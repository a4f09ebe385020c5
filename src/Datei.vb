' Loads the menu templates and the LISP file list from folders whose paths are read from the
' registry, and shows the selected menu's picture on the main form. DatenEinlesen parses every
' .mnu file into the shared Menü structure, settles which file is active and stores that file's
' name. It then calls GewähltesMenuAnzeigen, which looks up that stored name again and loads the
' matching .wmf picture. Because of that, the name must be written before the display call.
' LISPdatenEinlesen works on its own and only fills the LISP list and sets its controls.
Imports System.IO

Public Class Datei

    ''' <summary>
    ''' Fills the LISP list with the files of the stored LISP folder and enables the list and its
    ''' open button only when at least one file is found.
    ''' </summary>
    Public Shared Sub LISPdatenEinlesen()
        With MainForm
            .LispListe.Items.Clear()

            Dim i As Integer
            Dim DName As String
            Dim Pfad As String = Reg.Lesen("TaEm", "PfadLSP")
            ' A missing or invalid folder raises an exception from GetFiles, which this method
            ' does not catch.
            Dim Dlist As Array = Directory.GetFiles(Pfad, "*.LSP")

            If Dlist.Length > 0 Then
                For i = 0 To Dlist.Length - 1     'Dateien in Menuliste einfüllen
                    ' Removing the folder text leaves the bare file name only when the stored path
                    ' ends with a separator; "C:\L\" and "C:\L\a.lsp" give "a.lsp".
                    DName = Dlist(i).ToString.Replace(Pfad, "")
                    .LispListe.Items.Add(DName)
                Next
                .LispListe.SelectedIndex = 0
                .LispListe.Enabled = True
                .LispÖffnen.Enabled = True
            Else
                ' With no files a message entry is shown in the list and both controls are
                ' disabled.
                .LispListe.Items.Add(Messages.Fehler(18))
                .LispListe.Enabled = False
                .LispÖffnen.Enabled = False
            End If

        End With
    End Sub

    ''' <summary>
    ''' Reads every .mnu file of the template folder into Menü, then picks the active file from the
    ''' incoming aktiv value and shows it; any failure is reported with the last file, area header
    ''' and command line reached.
    ''' </summary>
    Public Shared Sub DatenEinlesen()
        Dim i, j, k As Short, AList, CList, DList As Array
        Dim PfadI As String = "", DateiInhaltBereich As String = ""
        Dim DateiInhaltZeile As String = ""

        Try
            'Dateinamenliste mit Info erstellen
            Dim Pfad As String = Reg.Lesen("TaEm", "PfadVorlagen")
            ' Dlist and DList are one variable because names ignore case; it holds the file names
            ' here and later the fields of each header and command line.
            Dlist = Directory.GetFiles(Pfad, "*.mnu")

            ' With no files this leaves an empty array, so the parse loop is skipped and the empty
            ' branch below runs.
            ReDim AppDefinitions.Menü.Datei(Dlist.Length - 1)

            For i = 0 To Dlist.Length - 1
                ' The file name without folder and extension, by the platform's path rules.
                ' Example: "C:\M\abc.mnu" gives "abc".
                AppDefinitions.Menü.Datei(i).Namen = IO.Path.GetFileNameWithoutExtension(Dlist(i).ToString)

                ' When no menu name is stored yet, this file's name is stored, so the later lookup
                ' by stored name has something to match.
                If Reg.Lesen("TaEm", "MENUNamen") = "" Then Reg.Schreiben("TaEm", "MENUNamen", AppDefinitions.Menü.Datei(i).Namen)
                ' The paths are joined by plain concatenation, so the stored folder must end with
                ' a separator; the picture is expected beside the .mnu file under the same name.
                AppDefinitions.Menü.Datei(i).TextPfad = Pfad & AppDefinitions.Menü.Datei(i).Namen & ".mnu"
                AppDefinitions.Menü.Datei(i).BildPfad = Pfad & AppDefinitions.Menü.Datei(i).Namen & ".wmf"
            Next

            'Alle Daten der Menüdateien einlesen
            For i = 0 To AppDefinitions.Menü.Datei.Length - 1
                AppDefinitions.Menü.Anzahl = AppDefinitions.Menü.Datei.Length
                PfadI = AppDefinitions.Menü.Datei(i).TextPfad
                ' The text is cut at the separator string with empty pieces dropped: piece 0 is
                ' the description, piece 1 the header and every further piece one area, so five
                ' pieces give BereichAnzahl 3.
                AList = My.Computer.FileSystem.ReadAllText(AppDefinitions.Menü.Datei(i).TextPfad).Split("☻☻☻", 1000000, StringSplitOptions.RemoveEmptyEntries)
                AppDefinitions.Menü.Datei(i).Größe = My.Computer.FileSystem.GetFileInfo(AppDefinitions.Menü.Datei(i).TextPfad).Length
                'Array AList
                'Item 0: Beschreibung
                'Item 1: Gruppenname, Koordinaten, Korr, Cad-Nr

                AppDefinitions.Menü.Datei(i).BereichAnzahl = AList.Length - 2
                ReDim AppDefinitions.Menü.Datei(i).Bereich(AppDefinitions.Menü.Datei(i).BereichAnzahl - 1)
                AppDefinitions.Menü.Datei(i).Beschreibung = AList(0)
                ' Header fields by position are name, BereichX, BereichY, then KorrLi, KorrOb,
                ' KorrRe, KorrUn; text becomes Short implicitly, so a non-number or a missing
                ' field throws and ends the whole read in the Catch.
                CList = AList(1).split(";")
                AppDefinitions.Menü.Datei(i).BereichsNamen = LanguageSelector.SpracheWählen(CList(0))
                AppDefinitions.Menü.Datei(i).BereichX = CList(1)
                AppDefinitions.Menü.Datei(i).BereichY = CList(2)
                AppDefinitions.Menü.Datei(i).KorrLi = CList(3)
                AppDefinitions.Menü.Datei(i).KorrOb = CList(4)
                AppDefinitions.Menü.Datei(i).KorrRe = CList(5)
                AppDefinitions.Menü.Datei(i).KorrUn = CList(6)

                If CList.Length = 8 Then
                    AppDefinitions.Menü.Datei(i).CadNumber = CList(7)
                Else
                    AppDefinitions.Menü.Datei(i).CadNumber = 0
                End If

                For j = 0 To AppDefinitions.Menü.Datei(i).BereichAnzahl - 1
                    'Array CList
                    'Item 0: Bereichsname, Raster(Schrittweite), Zoom, Xl, Yo, Xr, Yu
                    'Item 1 ...: Code<Tab>Bemerkung
                    CList = AList(j + 2).split(vbNewLine)
                    DList = CList(0).split(";")
                    DateiInhaltBereich = CList(0)
                    AppDefinitions.Menü.Datei(i).Bereich(j).Namen = LanguageSelector.SpracheWählen(DList(0))
                    AppDefinitions.Menü.Datei(i).Bereich(j).Sprung = DList(1)
                    AppDefinitions.Menü.Datei(i).Bereich(j).Zoom = DList(2)
                    AppDefinitions.Menü.Datei(i).Bereich(j).Left = DList(3)
                    AppDefinitions.Menü.Datei(i).Bereich(j).Top = DList(4)
                    AppDefinitions.Menü.Datei(i).Bereich(j).Right = DList(5)
                    AppDefinitions.Menü.Datei(i).Bereich(j).Bottom = DList(6)

                    ' The upper bound Length - 3 makes room for Length - 2 commands, leaving out
                    ' the header and the last line; a header, three code lines and a trailing
                    ' empty line give five lines and Befehle(0) to Befehle(2).
                    ReDim AppDefinitions.Menü.Datei(i).Bereich(j).Befehle(CList.Length - 3)

                    For k = 1 To AppDefinitions.Menü.Datei(i).Bereich(j).Befehle.Length

                        'Array DList
                        'Item 0: Code
                        'Item 1: Bemerkung
                        AppDefinitions.Menü.Datei(i).Bereich(j).Befehle(k - 1).CodeZeile = CList(k)
                        DList = CList(k).split(Chr(9))
                        DateiInhaltZeile = CList(k)

                        ' A line without a tab keeps its raw text in CodeZeile, but its Code and
                        ' Comment stay empty.
                        If DList.Length < 2 Then        'kein Bemerkungseintrag vorhanden
                            AppDefinitions.Menü.Datei(i).Bereich(j).Befehle(k - 1).Code = ""
                            AppDefinitions.Menü.Datei(i).Bereich(j).Befehle(k - 1).Comment = ""
                        Else
                            ' Line feeds at either end of the code are trimmed away.
                            AppDefinitions.Menü.Datei(i).Bereich(j).Befehle(k - 1).Code = DList(0).ToString.Trim(Chr(10))      'Code
                            AppDefinitions.Menü.Datei(i).Bereich(j).Befehle(k - 1).Comment = LanguageSelector.SpracheWählen(DList(1))         'Bem
                        End If
                    Next
                Next
            Next

            ' With no menu files nothing is active, and the picture and list are hidden before the
            ' message.
            If AppDefinitions.Menü.Datei.Length = 0 Then
                AppDefinitions.Menü.aktiv = -1
                MainForm.B.Visible = False
                MainForm.mnuListe.Visible = False
                Application.DoEvents()
                MsgBox(Messages.Fehler(7), MsgBoxStyle.Exclamation, Messages.TE(0))
            Else
                MainForm.B.Visible = True
                MainForm.mnuListe.Visible = True
                ' aktiv arrives as a request. -2 picks the file matching the stored name and falls
                ' back to 0; -1 and 0 pick the first file; a value at or past the count steps back
                ' by one, so 3 with three files becomes 2; any other value stays.
                Select Case AppDefinitions.Menü.aktiv
                    Case -2 'Sonderfall: gespeicherte Datei aktivieren
                        Dim Nam As String = Reg.Lesen("TaEm", "MENUNamen")
                        AppDefinitions.Menü.aktiv = 0           'gespeicherte Datei fehlt: erste
                        For i = 0 To AppDefinitions.Menü.Anzahl - 1
                            If AppDefinitions.Menü.Datei(i).Namen = Nam Then
                                AppDefinitions.Menü.aktiv = i
                                Exit For
                            End If
                        Next
                    Case -1                             'Sonderfall: Dateiliste wurde neuerstellt
                        AppDefinitions.Menü.aktiv = 0
                    Case 0                              'Sonderfall: Anfang (LSP einlesen)
                        AppDefinitions.Menü.aktiv = 0
                    Case Is >= AppDefinitions.Menü.Anzahl          'Sonderfall: Letzte Datei wird gelöscht
                        AppDefinitions.Menü.aktiv -= 1
                End Select
                ' The chosen name is stored first because GewähltesMenuAnzeigen finds the active
                ' file by that stored name, not by aktiv.
                Reg.Schreiben("TaEm", "MENUNamen", AppDefinitions.Menü.Datei(AppDefinitions.Menü.aktiv).Namen)
                GewähltesMenuAnzeigen()
            End If


        Catch ex As Exception
            ' PfadI and the two content variables show where parsing stopped; Menü keeps whatever
            ' was filled before the failure.
            MsgBox(Messages.Fehler(0) & vbNewLine & PfadI & vbNewLine & DateiInhaltBereich & vbNewLine & DateiInhaltZeile)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the picture of the file whose name is stored. aktiv is reset to -1 and then set to the
    ''' first matching index, so it stays -1 when no name matches; aktuall is cleared meanwhile and
    ''' restored to its earlier value at the end.
    ''' </summary>
    Public Shared Sub GewähltesMenuAnzeigen()
        Dim aktuallVorher As Boolean = MainForm.aktuall
        MainForm.aktuall = False
        AppDefinitions.Menü.aktiv = -1
        Dim i As Short
        Dim DateiName As String = Reg.Lesen("TaEm", "MENUNamen")

        For i = 0 To AppDefinitions.Menü.Anzahl - 1
            If AppDefinitions.Menü.Datei(i).Namen = DateiName Then
                AppDefinitions.Menü.aktiv = i
                Exit For
            End If
        Next

        If AppDefinitions.Menü.aktiv >= 0 Then
            ' A missing picture only gives a notice; aktiv still points at the file and the old
            ' image stays shown.
            If IO.File.Exists(AppDefinitions.Menü.Datei(AppDefinitions.Menü.aktiv).BildPfad) Then
                ' Image.FromFile keeps the .wmf file open while the image is in use, so the
                ' previous image is disposed once the new one is shown.
                Dim Vorher As Image = MainForm.B.Image
                MainForm.B.Image = Image.FromFile(AppDefinitions.Menü.Datei(AppDefinitions.Menü.aktiv).BildPfad)
                If Vorher IsNot Nothing Then Vorher.Dispose()
            Else
                MsgBox(Messages.Fehler(19) & vbNewLine & AppDefinitions.Menü.Datei(AppDefinitions.Menü.aktiv).BildPfad, MsgBoxStyle.Information Or MsgBoxStyle.SystemModal, Messages.TE(0))
            End If
        Else
            ' With no match the stored name is cleared, so the next DatenEinlesen stores a file
            ' name again.
            MsgBox(Messages.Fehler(7), MsgBoxStyle.Information Or MsgBoxStyle.SystemModal, Messages.TE(0))
            Reg.Schreiben("TaEm", "MENUNamen", "")
        End If
        MainForm.aktuall = aktuallVorher
    End Sub

End Class
