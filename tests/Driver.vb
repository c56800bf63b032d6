Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test's body on a thread of its own, as the program's UI thread, and answers the modal
''' windows that frmCalc opens: the key dialog is closed (after trying Key, when set), the save
''' dialog saves (as FileName, when set), and a message box is answered No, or OK.
''' </summary>
Friend Class Driver
    Public ReadOnly Captions As New List(Of String)
    Public FileName As String
    Public Key As String
    Public KeyDialogText As String
    Public OnSave As Action

    Public Shared ReadOnly Home As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

    ''' <summary>
    ''' Writes the rows under the map's header and opens it as the map of the next start, with the
    ''' settings at their defaults.
    ''' </summary>
    Public Shared Sub Map(ByVal ParamArray rows() As String)
        For Each setting As FieldInfo In GetType(CalcSettings).GetFields(BindingFlags.Public Or BindingFlags.Instance)
            setting.SetValue(CalcSettings.Instance, setting.GetValue(New CalcSettings))
        Next
        Dim mapFile As String = Path.Combine(Home, "map.csv")
        File.WriteAllLines(mapFile, {"DataSet,Name,Latitude,Longitude,Address"}.Concat(rows))
        Environment.SetEnvironmentVariable("MAPPOINT_MAP", mapFile)
    End Sub

    Public Form As frmCalc
    Private ReadOnly Answered As New HashSet(Of Form)

    Public Function Start() As frmCalc
        Form = New frmCalc
        Form.Show()
        Return Form
    End Function

    ''' <summary>
    ''' Reads the saved .csv file into its tables: a line with the name, then rows of fields.
    ''' </summary>
    Public Shared Function ReadCsv(ByVal csvFile As String) As Dictionary(Of String, List(Of String()))
        Dim tables As New Dictionary(Of String, List(Of String()))
        Using parser As New FileIO.TextFieldParser(csvFile)
            parser.SetDelimiters(",")
            Dim rows As List(Of String()) = Nothing
            While Not parser.EndOfData
                Dim fields() As String = parser.ReadFields()
                If fields.Length = 1 Then
                    rows = New List(Of String())
                    tables(fields(0)) = rows
                Else
                    rows.Add(fields)
                End If
            End While
        End Using
        Return tables
    End Function

    ''' <summary>
    ''' The one UI thread of the tests, as the program has one: it runs each test's body and
    ''' answers the modal windows of the test under way.
    ''' </summary>
    Private Shared ReadOnly Ui As Control = StartUi()
    Private Shared Current As Driver

    Private Shared Function StartUi() As Control
        Dim ready As New ManualResetEvent(False)
        Dim ui As Control = Nothing
        Dim t As New Thread(Sub()
                                ui = New Control()
                                ui.Handle.ToString()
                                Dim timer As New Windows.Forms.Timer With {.Interval = 50}
                                AddHandler timer.Tick, Sub() Current.Answer()
                                timer.Start()
                                ready.Set()
                                Application.Run()
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ready.WaitOne()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() ui.Invoke(New MethodInvoker(AddressOf Application.ExitThread))
        Return ui
    End Function

    Public Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        frmCalc.StopCalc = False
        Current = Me
        Ui.BeginInvoke(Sub()
                           Try
                               body()
                           Catch ex As Exception
                               failure = ex
                           End Try
                           If Form IsNot Nothing Then
                               While Form.bgwCalculate.IsBusy
                                   Application.DoEvents()
                               End While
                               Form.Close()
                           End If
                           done.Set()
                       End Sub)
        Assert.True(done.WaitOne(60000), "the test's body did not end")
        If failure IsNot Nothing Then
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        End If
    End Sub

    ''' <summary>
    ''' Answers each modal window once it shows, through BeginInvoke so that a window it opens in
    ''' turn is answered too; the progress window's thread may change the list of forms meanwhile.
    ''' </summary>
    Private Sub Answer()
        Dim forms As List(Of Form)
        Try
            forms = Application.OpenForms.Cast(Of Form)().ToList()
        Catch ex As InvalidOperationException
            Return
        End Try
        For Each f As Form In forms
            If Not f.Modal OrElse Not f.Visible OrElse TypeOf f Is frmProgress OrElse Not Answered.Add(f) Then Continue For
            AddHandler f.VisibleChanged, Sub() Answered.Remove(f)
            Captions.Add(f.Text)
            Dim keyDialog As frmEnterKey = TryCast(f, frmEnterKey)
            If keyDialog IsNot Nothing Then
                KeyDialogText = keyDialog.lblTrial.Text
                keyDialog.txtEmail.Text = "user@example.com"
                keyDialog.txtProductKey.Text = Key
                f.BeginInvoke(Sub()
                                  If Key IsNot Nothing Then keyDialog.btnActivate.PerformClick()
                                  keyDialog.Close()
                              End Sub)
                Continue For
            End If
            If f.Text = "Save As" Then
                If OnSave IsNot Nothing Then OnSave()
                If FileName IsNot Nothing Then
                    f.Controls.OfType(Of ComboBox)().Where(Function(c) c.GetType() Is GetType(ComboBox)).Last().Text = FileName
                End If
            End If
            Dim button As IButtonControl = If(f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "No"), f.AcceptButton)
            f.BeginInvoke(Sub() button.PerformClick())
        Next
    End Sub
End Class
