Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' The user's settings, loaded from and saved to an XML file in the application-data folder.
''' </summary>
Public Class CalcSettings
    Public Shared ReadOnly Instance As CalcSettings = Load()

    ''' <summary>
    ''' Kept under the per-user application-data folder, in a DistTimeCalc subfolder that Save
    ''' creates when missing.
    ''' </summary>
    Private Shared ReadOnly SettingsFile As String = Path.Combine( _
        Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "DistTimeCalc", "CalcSettings.xml")

    ''' <summary>
    ''' XmlSerializer builds the object through its parameterless constructor, so these initial
    ''' values stand both when no file exists and for any field the file lacks.
    ''' </summary>
    Public bDist As Boolean = True
    Public bCost, bTime, bTrip, bAddress, bClose, bSym, bHide, OpenFile As Boolean
    Public PrefOutput As Byte = 0
    Public iUnits As Integer = 1
    Public Left, Top, Height As Integer
    Public ProductKey As String = String.Empty
    Public Email As String = String.Empty
    Public DTC As Double = 0

    ''' <summary>
    ''' With no file the defaults come back; a file that is not valid XML for this class makes
    ''' Deserialize throw, and nothing here catches it.
    ''' </summary>
    Friend Shared Function Load() As CalcSettings
        If Not File.Exists(SettingsFile) Then
            Return New CalcSettings
        End If
        Using reader As New StreamReader(SettingsFile)
            Return CType(New XmlSerializer(GetType(CalcSettings)).Deserialize(reader), CalcSettings)
        End Using
    End Function

    Public Sub Save()
        Directory.CreateDirectory(Path.GetDirectoryName(SettingsFile))
        Using writer As New StreamWriter(SettingsFile)
            Call New XmlSerializer(GetType(CalcSettings)).Serialize(writer, Me)
        End Using
    End Sub
End Class
