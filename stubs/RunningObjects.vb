' Stand-in for finding the running Excel: this Visual Basic run-time's Interaction.GetObject has no
' running objects here. Being in the global namespace, this GetObject is bound ahead of the imported
' Microsoft.VisualBasic one; it returns the Excel stand-in while a process named EXCEL runs, and
' hands every other call on.
Public Module RunningObjects
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If PathName = "" And [Class] = "Excel.Application" AndAlso Process.GetProcessesByName("EXCEL").Length > 0 Then
            Return New Excel.Application()
        End If
        Return Interaction.GetObject(PathName, [Class])
    End Function
End Module
