Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs every test on one thread, since the program's default form instances (My.Forms) belong to
''' the thread that made them, and starts each test as a user does: a fresh database path,
''' StartForm, Start.
''' </summary>
Friend Module UI
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private ReadOnly Worker As Thread = StartWorker()
    ''' <summary>Texts of the message boxes that Answer closed.</summary>
    Friend ReadOnly Messages As New List(Of String)

    Private Function StartWorker() As Thread
        Dim t As New Thread(Sub()
                                For Each a In Work.GetConsumingEnumerable()
                                    a()
                                Next
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Sub Run(body As Action)
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        Work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         CloseAll()
                         done.Set()
                     End Try
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Starts the program on a new database path and clicks Start.</summary>
    Function Start() As MainForm
        Messages.Clear()
        dbsource = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "Data", "SorpKin.sqlite")
        My.Forms.StartForm.Show()
        My.Forms.StartForm.StartButton.PerformClick()
        Application.DoEvents()
        Return My.Forms.MainForm
    End Function

    Sub CloseAll()
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs action while a timer closes each message box that it raises and keeps its text.
    ''' </summary>
    Sub Answer(action As Action)
        Using closer As New Windows.Forms.Timer With {.Interval = 50}
            AddHandler closer.Tick, Sub()
                                        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                                            Messages.Add(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                                            f.Close()
                                        Next
                                    End Sub
            closer.Start()
            action()
        End Using
    End Sub

    ''' <summary>Runs action while a timer types target into the file dialog and clicks Save.</summary>
    Sub SaveAs(dialog As FileDialog, target As String, action As Action)
        Dim field = Function(name As String) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
        Using typist As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler typist.Tick, Sub()
                                        typist.Stop()
                                        CType(field("fileNameComboBox"), ComboBox).Text = target
                                        CType(field("openSaveButton"), Button).PerformClick()
                                    End Sub
            typist.Start()
            action()
        End Using
    End Sub
End Module
