' Stand-in for BricsCAD's COM automation (BricscadApp.AcadApplication); BricsCAD itself is not
' rebuilt. It keeps what it is given (system variables, support path), records every command text
' it receives and, made Visible, shows a plain window titled with its Caption that lists them.
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace Global.BricscadApp

    <ProgId("BricscadApp.AcadApplication.18.0")>
    Public Class AcadApplication
        ''' <summary>Die in diesem Prozess zuletzt gestartete Anwendung (für GetObject).</summary>
        Friend Shared Laufend As AcadApplication

        Public ReadOnly Property Caption As String = "BricsCAD"
        Public ReadOnly Property Documents As New AcadDocuments
        Public ReadOnly Property ActiveDocument As New AcadDocument
        Public ReadOnly Property Preferences As New AcadPreferences
        Private Fenster As Form

        Public Sub New()
            Laufend = Me
            ActiveDocument.Anwendung = Me
        End Sub

        Public Property Visible As Boolean
            Get
                Return Fenster IsNot Nothing AndAlso Fenster.Visible
            End Get
            Set(value As Boolean)
                If value AndAlso Fenster Is Nothing Then
                    Fenster = New Form With {.Text = Caption, .Width = 500, .Height = 300}
                    Fenster.Controls.Add(New ListBox With {.Dock = DockStyle.Fill, .Name = "Befehle"})
                    For Each Befehl In ActiveDocument.Befehle
                        Anzeigen(Befehl)
                    Next
                End If
                If Fenster IsNot Nothing Then Fenster.Visible = value
            End Set
        End Property

        Friend Sub Anzeigen(Befehl As String)
            If Fenster Is Nothing Then Exit Sub
            Dim Liste = CType(Fenster.Controls("Befehle"), ListBox)
            Liste.Items.Add(Befehl.Replace(ChrW(27), "[Esc]").Replace(vbCr, "[Enter]"))
        End Sub
    End Class

    ''' <summary>Die Zahl der offenen Zeichnungen, anfangs eine.</summary>
    Public Class AcadDocuments
        Public Property Count As Integer = 1
    End Class

    Public Class AcadDocument
        Friend Anwendung As AcadApplication
        ''' <summary>Jeder empfangene Befehlstext, in der Reihenfolge des Eingangs.</summary>
        Public ReadOnly Befehle As New List(Of String)
        Private ReadOnly Variablen As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Sub SendCommand(Befehl As String)
            Befehle.Add(Befehl)
            Anwendung.Anzeigen(Befehl)
        End Sub

        Public Function GetVariable(Name As String) As Object
            Dim Wert As Object = Nothing
            Variablen.TryGetValue(Name, Wert)
            Return Wert
        End Function

        Public Sub SetVariable(Name As String, Wert As Object)
            Variablen(Name) = Wert
        End Sub
    End Class

    Public Class AcadPreferences
        Public ReadOnly Property Files As New AcadPreferencesFiles
    End Class

    Public Class AcadPreferencesFiles
        Public Property SupportPath As String = ""
    End Class

End Namespace
