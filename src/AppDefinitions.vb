''' <summary>
''' Holds the state and constants that the other files share: the CAD application object and its
''' version, language and version numbers, registry paths, and the menu data model. The model nests
''' four structures. MenuData holds an array of MenuFile, each MenuFile holds an array of MenuArea,
''' and each MenuArea holds an array of MenuCommand. The one module-level Menü variable is filled by
''' the menu loader and read by the picture display through its aktiv index.
''' </summary>
Module AppDefinitions   'Public Konstante

    Public Const App64Bit As Boolean = True   '32 bit oder 64 bit App
    Public SprachNr As Short, VersionsNr As Int32

    Public BCadObj As BricscadApp.AcadApplication       ' CAD-Hauptanwendung
    Public BCadVersion As Short

    Public BcadSchlüsselNamen() As String = {
            "V18|BricscadApp.AcadApplication.18.0"
            }

    Public Const AppKeyLOCAL As String = "HKEY_CURRENT_USER\"
    Public Const AppSubKey As String = "Software\ASK_TablettEmulator\18\"
    Public Const AppKeyRegName As String = "HKEY_CURRENT_USER\" & "SOFTWARE\ASK_ELDABEX\"

    Public Const AppSubKeyPM As String = "Software\ASK_PowerMenu\18\"
    Public Const PM_ProgrammNamen As String = "PmMechanical18.exe"
    Public Produktnamen As String

    Public Const HilfeInternetPfad As String = "http://help.example/Info/TE18/D/"
    Public BeendenOhneAbfrage As Boolean = False

    ''' <summary>
    ''' Datei holds one entry per menu file and Anzahl its count; aktiv is the current index, where
    ''' -1 means none and -2 asks the loader to pick the file whose name is stored.
    ''' </summary>
    Public Structure MenuData
        Dim Datei() As MenuFile
        Dim Anzahl, aktiv As Short
        Dim ToolTipText As String
        Dim LeftX, RightX, TopY, BottomY As Short                'Bereichsgrenze
        Dim PrevLeftX, PrevTopY As Short                  'alte Bildposition
        Dim PointerX, PointerY As Short                        'Bildausmessung
        Dim CodeAk, ActiveComment As String                 'Aktuellen Code
        Dim ZeileAk, ActiveArea As String
        Dim VerkleinerungX, VerkleinerungY As Single             'Verkleinerungsfaktor
        Dim Tooltip As Short
        Dim BildmarkierungEin As Boolean
    End Structure

    ''' <summary>
    ''' BereichX, BereichY and the Korr values come from the header section of a .mnu file;
    ''' CadNumber is 0 when the header has no eighth field, and Größe is the file length in bytes.
    ''' </summary>
    Public Structure MenuFile	                            'Daten Menüdatei
        Dim Bereich() As MenuArea                         'Bereichsdaten
        Dim BereichAnzahl As Short
        Dim BereichX, BereichY As Short
        Dim BereichsNamen As String
        Dim Beschreibung As String
        Dim Namen, TextPfad, BildPfad As String
        Dim KorrLi, KorrRe, KorrOb, KorrUn As Short
        Dim CadNumber As Short                          'Vorlagen für LT oder NetCad
        Dim Größe As Long
    End Structure

    Public Structure MenuArea                             'Daten Bereich
        Dim Left, Right, Top, Bottom As Short                'Bereich
        Dim Sprung, Zoom As Short                          'Sprung, Zoom
        Dim Namen As String
        Dim Befehle() As MenuCommand
    End Structure

    ''' <summary>
    ''' CodeZeile keeps the raw line; Code and Comment are its first and second tab-separated
    ''' fields, both empty when the line has no tab.
    ''' </summary>
    Public Structure MenuCommand                             'Befehle aus Menü
        Dim Code, Comment As String                    'CodeText, Bemerkung
        Dim CodeZeile As String
    End Structure

    Public Menü As MenuData                               'Deklaration Strukturvariable
End Module
