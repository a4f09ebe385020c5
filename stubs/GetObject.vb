' Stand-in for the COM GetObject, which has no COM to ask here: it gives the AcadApplication
' started in this process, and raises error 429 when none runs, as Windows does.
Namespace Global
    Public Module ComStandIn
        Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
            If BricscadApp.AcadApplication.Laufend Is Nothing Then Err.Raise(429, , "ActiveX component can't create object")
            Return BricscadApp.AcadApplication.Laufend
        End Function
    End Module
End Namespace
