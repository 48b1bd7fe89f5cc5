Imports System.Threading
Imports RENLATEC
Imports TalvilioComm_V203

''' <summary>
''' Runs the program's code on one UI thread, as the program does (VB default form instances are
''' per thread), answers its message boxes and file dialogs in order, and records the messages.
''' </summary>
Public Module Ui
    Public ReadOnly Shown As New List(Of String)
    Public ReadOnly Answers As New Queue(Of String)
    ''' <summary>The Setdata folder of the test HOME, where the program keeps ComData.dt.</summary>
    Public ReadOnly Setdata As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "TALVILIO LORBEVIO", "TELRELOR-SGSH01M", "Setdata")
    Private ReadOnly Marshal As Control = Start()

    ''' <summary>
    ''' Gives the test HOME the Setdata files that the installer puts there, then starts the UI
    ''' thread.
    ''' </summary>
    Private Function Start() As Control
        IO.Directory.CreateDirectory(Setdata)
        For Each f As String In IO.Directory.GetFiles(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Setdata"))
            If Not IO.File.Exists(IO.Path.Combine(Setdata, IO.Path.GetFileName(f))) Then IO.File.Copy(f, IO.Path.Combine(Setdata, IO.Path.GetFileName(f)))
        Next
        Dim c As Control = Nothing
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                c = New Control
                                c.CreateControl()
                                Dim tick As New Windows.Forms.Timer With {.Interval = 20, .Enabled = True}
                                AddHandler tick.Tick, AddressOf AnswerDialog
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.WaitOne()
        Return c
    End Function

    ''' <summary>Runs action on the UI thread and passes on what it throws.</summary>
    Public Sub Run(ByVal action As Action)
        Dim failure As Exception = Nothing
        Marshal.Invoke(Sub()
                           Try
                               action()
                           Catch ex As Exception
                               failure = ex
                           End Try
                       End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>The program's main window, its default instance, shown.</summary>
    Public Function Main() As MainDisp
        Dim m As MainDisp = Nothing
        Run(Sub()
                m = Global.RENLATEC.My.MyProject.Forms.MainDisp
                If Not m.Visible Then m.Show()
            End Sub)
        Settle()
        Return m
    End Function

    ''' <summary>Lets the UI thread handle what is queued (timers, paints).</summary>
    Public Sub Settle(Optional ByVal ms As Integer = 300)
        Thread.Sleep(ms)
        Run(Sub() Application.DoEvents())
    End Sub

    ''' <summary>Calls a private member of the program.</summary>
    Public Function Invoke(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType.GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>The commands of the model that the main window has loaded.</summary>
    Public Function Loaded(ByVal m As MainDisp) As ComCommandCheck.ComCommand
        Return DirectCast(Field(m, "LoadData"), ComCommandCheck.ComCommand)
    End Function

    ''' <summary>A private field of the program.</summary>
    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType.GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(target)
    End Function

    ''' <summary>Types text into a cell of a grid, or picks it from a choice cell's list, as a user does.</summary>
    Public Sub Type(ByVal grid As DataGridView, ByVal row As Integer, ByVal text As String)
        Run(Sub()
                grid.Focus()
                grid.CurrentCell = grid.Rows(row).Cells(1)
            End Sub)
        Settle(100)
        Run(Sub()
                If Not grid.BeginEdit(True) Then Throw New InvalidOperationException("no edit in " & grid.Name)
                If TypeOf grid.EditingControl Is ComboBox Then
                    DirectCast(grid.EditingControl, ComboBox).SelectedItem = text
                Else
                    grid.EditingControl.Text = text
                End If
                grid.EndEdit()
            End Sub)
        Dim timer As Windows.Forms.Timer = DirectCast(grid.FindForm, MainDisp).tmViewChange
        Do
            Settle(100)
        Loop While timer.Enabled
    End Sub

    Private Sub AnswerDialog(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms
            If f.GetType.Name = "DialogForm" AndAlso f.Visible AndAlso Answers.Count > 0 Then
                ' A file dialog: the answer is the file name, or Cancel.
                Dim answer As String = Answers.Dequeue
                Dim buttons = f.Controls.OfType(Of Button).ToList
                If answer = "Cancel" Then
                    buttons.First(Function(b) b.Text = "Cancel").PerformClick()
                Else
                    f.Controls.OfType(Of ComboBox).Where(Function(b) b.GetType Is GetType(ComboBox)).Last.Text = answer
                    buttons.First(Function(b) b.Text = "Save" Or b.Text = "Open").PerformClick()
                End If
                Return
            End If
            If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible Then
                Shown.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                Dim answer As String = If(Answers.Count > 0, Answers.Dequeue, "OK")
                For Each c As Control In f.Controls
                    If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = answer Then
                        DirectCast(c, Button).PerformClick()
                        Return
                    End If
                Next
                f.Close()
                Return
            End If
        Next
    End Sub

    ''' <summary>Attaches the device stand-in of the named device file, alone on the line.</summary>
    Public Function Device(ByVal deviceFile As String) As DeviceStandIn
        DeviceStandIn.DetachAll()
        Return DeviceStandIn.Attach(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, deviceFile))
    End Function
End Module
