Imports System.IO

''' <summary>
''' Appends dated error entries to the file at FilePath.
''' </summary>
Public Class ErrorLog
    ''' <summary>
    ''' Must be set before WriteToErrorLog, since StreamWriter rejects an empty path.
    ''' </summary>
    Public FilePath As String = String.Empty

    Public Sub WriteToErrorLog(ByVal source As String, ByVal message As String, ByVal stackTrace As String, ByVal title As String)
        ' True appends, creating the file when missing; each entry ends with a line of 60 dashes
        ' that divides it from the next.
        Using sw As New StreamWriter(FilePath, True)
            sw.WriteLine("Date: " & Date.Now.ToString())
            sw.WriteLine("Title: " & title)
            sw.WriteLine("Source: " & source)
            sw.WriteLine("Message: " & message)
            sw.WriteLine("Stack Trace: " & stackTrace)
            sw.WriteLine(New String("-"c, 60))
        End Using
    End Sub
End Class
