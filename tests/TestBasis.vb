Imports System.Reflection
Imports BricscadApp

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Jeder Test beginnt mit leeren Einstellungen und Ordnern, geladener Sprache, einer Version
''' hinter der Lizenzprüfung (2) und ohne laufendes CAD; danach werden alle Fenster geschlossen.
''' </summary>
Public MustInherit Class TestBasis
    Implements IDisposable

    Protected Const Kopf As String = "☻☻☻Probe|Sample;200;100;10;10;10;10"
    ''' <summary>
    ''' Each block starts with a header line, followed by command-tab-label entries; "ohne
    ''' Bemerkung" in Rechts has no tab, which covers an entry without a label.
    ''' </summary>
    Protected Shared ReadOnly Links() As String = {"☻☻☻Links;10;1;0;0;100;100", "^C^CLINE;" & vbTab & "Linie", "OSNAPE 4" & vbTab & "Zentrum",
        "LISP Probe go" & vbTab & "Lisp", "FAS Probe go" & vbTab & "Fas", "TE_PM /X" & vbTab & "PM"}
    Protected Shared ReadOnly Rechts() As String = {"☻☻☻Rechts;20;1;100;0;200;100", "^C^CCIRCLE;" & vbTab & "Kreis", "ohne Bemerkung",
        "ARC" & vbTab & "Bogen", "RECTANG" & vbTab & "Rechteck", "TEXT" & vbTab & "Text", "POLYGON" & vbTab & "Vieleck"}

    Protected Sub New()
        ' Passing False makes a missing key no error, so cleanup also works on a fresh machine.
        For Each Schlüssel In {"Software\ASK_TablettEmulator", "Software\ASK_PowerMenu", "SOFTWARE\ASK_ELDABEX"}
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(Schlüssel, False)
        Next
        ' The trailing "/" is trimmed so that GetDirectoryName returns the parent of the template
        ' folder rather than the folder itself; that parent is then deleted with all its contents.
        Dim Eigene As String = IO.Path.GetDirectoryName(Pfad("PfadVorlagen").TrimEnd("/"c))
        If IO.Directory.Exists(Eigene) Then IO.Directory.Delete(Eigene, True)
        ' The three folders are recreated empty, so each test starts without leftover templates,
        ' LISP files or menu files.
        For Each Ordner In {"PfadVorlagen", "PfadLSP", "PfadMnu"}
            IO.Directory.CreateDirectory(Pfad(Ordner))
        Next
        AppDefinitions.SprachNr = 0
        AppDefinitions.VersionsNr = 2
        ' If the language file cannot be read, the assertion fails in the constructor and the test
        ' never runs.
        Assert.True(Messages.AktuelleSpracheEinlesen())
        AppDefinitions.Menü = New MenuData
        AppDefinitions.BCadObj = Nothing
        ' Resets the private static field Laufend of AcadApplication through reflection, so a CAD
        ' instance from an earlier test is not seen.
        GetType(AcadApplication).GetField("Laufend", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The list is copied first because disposing a form removes it from OpenForms while it is
        ' being enumerated.
        For Each Fenster As Form In Application.OpenForms.Cast(Of Form).ToList()
            Fenster.Dispose()
        Next
    End Sub

    ' Die Standardinstanzen der Fenster, die das Programm selbst verwendet.
    Protected Shared ReadOnly Property MainForm As MainForm
        Get
            Return Global.TablettEmulator18.My.MyProject.Forms.MainForm
        End Get
    End Property

    Protected Shared ReadOnly Property Informationen As Informationen
        Get
            Return Global.TablettEmulator18.My.MyProject.Forms.Informationen
        End Get
    End Property

    Protected Shared Function Pfad(Schlüssel As String) As String
        Return Reg.Lesen("TaEm", Schlüssel)
    End Function

    ''' <summary>
    ''' Schreibt Name.mnu mit CR LF nach jeder Zeile in den Vorlagenordner, mit Bild daneben.
    ''' </summary>
    Protected Shared Sub VorlageAnlegen(Name As String, MitBild As Boolean, ParamArray Zeilen() As String)
        ' Every line, including the last, ends with CR LF.
        IO.File.WriteAllText(Pfad("PfadVorlagen") & Name & ".mnu", String.Join(vbCrLf, Zeilen) & vbCrLf)
        ' File.Copy does not overwrite, so creating the same template name twice with an image
        ' throws.
        If MitBild Then IO.File.Copy(IO.Path.Combine(Pfad("PfadApp"), "Vorlagen", "Beispiel.wmf"), Pfad("PfadVorlagen") & Name & ".wmf")
    End Sub

    Protected Shared Sub ProbeAnlegen(Name As String)
        ' Resulting file order: description, Kopf, the Links block, then the Rechts block.
        VorlageAnlegen(Name, True, {"Beschreibung", Kopf}.Concat(Links).Concat(Rechts).ToArray())
    End Sub

    ''' <summary>
    ''' Zeigt das Hauptfenster; sein Load liest LISP-Liste und Vorlagen ein.
    ''' </summary>
    Protected Shared Function Hauptfenster() As List(Of String)
        Return Meldungen(Sub() MainForm.Show())
    End Function

    Protected Shared Function CadStarten() As AcadApplication
        Return New AcadApplication With {.Visible = True}
    End Function

    ''' <summary>
    ''' Löst auf dem Vorlagenbild ein Mausereignis (OnMouseMove, OnMouseClick) beim Punkt X, Y
    ''' in Vorlageneinheiten ohne Korrektur aus.
    ''' </summary>
    Protected Shared Sub Maus(Ereignis As String, X As Double, Y As Double)
        ' Uses the active menu file, so templates must already be loaded, e.g. through
        ' Hauptfenster.
        Dim V As MenuFile = AppDefinitions.Menü.Datei(AppDefinitions.Menü.aktiv)
        Dim Bild As PictureBox = MainForm.B
        ' Maps template units to pixels including the margins; e.g. KorrLi 10, BereichX 200,
        ' KorrRe 10, width 440 and X 100 give (10+100)*440/220 = 220.
        Dim Px As Integer = (V.KorrLi + X) * Bild.Width / (V.KorrLi + V.BereichX + V.KorrRe)
        Dim Py As Integer = (V.KorrOb + Y) * Bild.Height / (V.KorrOb + V.BereichY + V.KorrUn)
        ' Ereignis must name a protected instance method of Control that takes a MouseEventArgs.
        GetType(Control).GetMethod(Ereignis, BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(Bild, {New MouseEventArgs(MouseButtons.Left, 1, Px, Py, 0)})
    End Sub

    Protected Shared Function Klick(X As Double, Y As Double) As List(Of String)
        Return Meldungen(Sub() Maus("OnMouseClick", X, Y))
    End Function

    ''' <summary>
    ''' Führt Aktion aus; jedes Meldungsfenster, das dabei erscheint, wird gelesen und
    ''' geschlossen, jedes andere neue Fenster an Fenster übergeben.
    ''' </summary>
    Protected Shared Function Meldungen(Aktion As Action, Optional Fenster As Action(Of Form) = Nothing) As List(Of String)
        Dim Texte As New List(Of String)
        ' Forms already open beforehand are recorded, so only forms that appear during Aktion are
        ' handled.
        Dim Bekannt As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        ' A WinForms timer ticks on the UI thread, so it only fires while messages are pumped, for
        ' example inside the modal loop of a message box raised by Aktion.
        Dim Uhr As New Timer With {.Interval = 50}
        AddHandler Uhr.Tick, Sub()
                                 For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     ' HashSet.Add returns False for forms already seen, so each
                                     ' new form is handled only once.
                                     If Not Bekannt.Add(F) Then Continue For
                                     If F.GetType.Name = "MessageBoxForm" Then
                                         ' The text is read from the private field msgbox_text,
                                         ' because the dialog does not expose it otherwise.
                                         Texte.Add(F.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F))
                                         F.Close()
                                     ElseIf Fenster IsNot Nothing Then
                                         Fenster(F)
                                     End If
                                 Next
                             End Sub
        Uhr.Start()
        Try
            Aktion()
        Finally
            ' Disposing in Finally stops the timer even if Aktion throws; forms that appear after
            ' this point are no longer handled.
            Uhr.Dispose()
        End Try
        Return Texte
    End Function

End Class
