Public NotInheritable Class Begrüßung
    'Ein weiterer kognitiver Fehler, der hier auftreten könnte ist, dass, wenn das Fenster angezeigt wird,
    'die Shown-Prozedur, welche bei der Erstellung des Fensters ganz am Ende aufgerufen wird, 'eben' nicht
    'die Zeit hat, sich komplett auszuführen z.B., weil eine Logik besagt, dass eine Datei bei dem Start 'eben'
    'in diesem Moment vom System verarbeitet wird und Warten muss, dann kann es passieren, dass der Lade-
    'und Laufvorgang instabil wird oder gar abstürzt. Hier, in diesem Begrüßungsfenster, habe ich alle dafür
    'in Frage kommenden Meldungen/Aktionen im Load-Event, welches unmittelbar vor dem Shown-Event eintritt,
    'gelegt.

    Dim OK As Boolean

    Private Sub Begrüßung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sicherheit.VersionsNrErstellen()
        LanguageSelector.init()
        ' If the language cannot be loaded, OK stays False and Shown closes the window without
        ' opening MainForm.
        If Messages.AktuelleSpracheEinlesen() Then

            Version.Text = My.Application.Info.Version.ToString

            Dim Pfad As String
            Try
                Pfad = Reg.Lesen("TaEm", "PfadVorlagen")
                If Not IO.Directory.Exists(Pfad) Then IO.Directory.CreateDirectory(Pfad)
            Catch ex As Exception
                MsgBox(Messages.Fehler(16), vbInformation + vbSystemModal, Messages.TE(0))
            End Try

            Pfad = Reg.Lesen("TaEm", "PfadMnu")
            Try
                If Not IO.Directory.Exists(Pfad) Then IO.Directory.CreateDirectory(Pfad)
            Catch ex As Exception
                MsgBox(Messages.Fehler(17), vbInformation + vbSystemModal, Messages.TE(0))
            End Try
            OK = True

        Else
            OK = False
        End If

        ' 130 leaves no room for L1 and PB at the bottom; VorlagenÜberprüfen raises it to 180 only
        ' while they are shown.
        Me.Height = 130
    End Sub

    Private Sub Begrüßung_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim Zeit As Double
        Dim Prüfen As Boolean = Reg.Lesen("TaEm", "mnuStartPrüfen")
        If OK Then
            'Titel und Copyright-Informationen sollten nicht in den Ladephasen erscheinen, denn
            'Version bereits in Load erscheinen lassen...
            ApplicationTitle.Text = Messages.TE(0)
            Copyright.Text = Messages.TE(5)
            Dim T As String = ""
            Select Case AppDefinitions.VersionsNr
                Case 0
                    T = Messages.TE(6)
                    Zeit = 0.1
                Case 1
                    T = Messages.TE(7)
                    Zeit = 0.01
                Case 2
                    T = Messages.TE(8)
                    Zeit = 0
                    If Prüfen Then Zeit = 0.001
                Case 3
                    T = Messages.TE(30)
                    Zeit = 0
                    If Prüfen Then Zeit = 0.001
                Case 4
                    T = Messages.TE(9)
                    Zeit = 0.5
            End Select

            VersionsArt.Text = T & "  -  " & LanguageSelector.OS64Bit()

            ' Zeit 0 skips the fades and also the template backup, so editions 2 and 3 get a tiny
            ' Zeit when Prüfen is set.
            If Zeit <> 0 Then
                'Einblenden
                Dim Opa As Single = 0
                ' The fade takes about 100 steps of 0.01, each with a pause of Zeit, so it lasts
                ' about 100 × Zeit in each direction.
                Do While Opa <= 1
                    Me.Opacity = Opa
                    LanguageSelector.Anhalten(Zeit)
                    Opa += 0.01F
                Loop
                If Prüfen Then
                    VorlagenÜberprüfen()
                Else
                    LanguageSelector.Anhalten(2)
                End If

                'Ausblenden
                Opa = 1
                Do While Opa >= 0
                    Me.Opacity = Opa
                    LanguageSelector.Anhalten(Zeit)
                    Opa += -0.01F
                Loop
            End If

            MainForm.Show()
            Me.Close()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub VorlagenÜberprüfen()
        Dim I As Short
        Dim Pfad As String = Reg.Lesen("TaEm", "PfadApp") & "Vorlagen\"
        Dim SicherungsOrdner As String = Reg.Lesen("TaEm", "PfadVorlagen")

        Me.Height = 180
        PB.Visible = True
        L1.Visible = True
        L1.Text = Messages.TE(19)

        Dim Bild As String
        Try
            'Pfad erstellen (wenn noch nicht vorhanden)
            If Not IO.Directory.Exists(SicherungsOrdner) Then IO.Directory.CreateDirectory(SicherungsOrdner)
            If IO.Directory.Exists(Pfad) Then
                Dim Dateien As Array
                Dateien = IO.Directory.GetFiles(Pfad, "*.*")


                ' The maximum is the file count and Value only grows on a successful copy, so it
                ' never exceeds it. An empty folder copies nothing.
                PB.Maximum = Dateien.Length
                For I = 0 To Dateien.Length - 1
                    ' Pfad ends with a backslash, so this leaves the bare file name to append to
                    ' either folder.
                    Bild = Dateien.GetValue(I).ToString.Replace(Pfad, "")

                    'Bilder kopieren
                    Try
                        IO.File.Copy(Pfad & Bild, SicherungsOrdner & Bild, True)
                        PB.Value += 1
                        LanguageSelector.Anhalten(0.5)
                    Catch ex As Exception
                        MsgBox(Messages.Fehler(15), vbInformation + vbSystemModal, Messages.TE(0))
                    End Try

                Next
            End If

            ' A failed single copy still clears the flag. Only an outer failure sets it to 1, so
            ' the backup runs again at the next start.
            Reg.Schreiben("TaEm", "mnuStartPrüfen", 0)
        Catch ex As Exception
            MsgBox(Messages.Fehler(15), vbInformation + vbSystemModal, Messages.TE(0))
            Reg.Schreiben("TaEm", "mnuStartPrüfen", 1)
        End Try
        Me.Height = 130
        PB.Visible = False
        L1.Visible = False
    End Sub

End Class
