' Stand-in for the running-object table, which this machine's VB runtime lacks: GetObject with the
' path omitted makes the MapPoint stand-in through CreateObject of the class name, as if it were
' running; any other call goes on to Microsoft.VisualBasic.Interaction.GetObject.
Public Module RunningObject

    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If String.IsNullOrEmpty(PathName) Then
            Return Microsoft.VisualBasic.Interaction.CreateObject([Class])
        End If
        Return Microsoft.VisualBasic.Interaction.GetObject(PathName, [Class])
    End Function

End Module
