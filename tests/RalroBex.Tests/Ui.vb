Imports System.Windows.Forms

''' <summary>
''' Runs the program's windows for the tests on one thread of their own (the program's default form
''' instances belong to the thread that makes them), and answers its message boxes: each text is
''' recorded in Boxes and the box closed with Answer. OnTick runs with them, also inside the
''' program's own message loops.
''' </summary>
Public Module Ui
    Public ReadOnly Boxes As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    Public OnTick As Action = Sub()
                              End Sub
    Private ReadOnly jobs As New Concurrent.BlockingCollection(Of Action)
    Private worker As Thread

    Public Sub Run(job As Action)
        If worker Is Nothing Then
            worker = New Thread(Sub()
                                    Dim t As New Timer With {.Interval = 100}
                                    AddHandler t.Tick, AddressOf AnswerBoxes
                                    t.Start()
                                    For Each j In jobs.GetConsumingEnumerable()
                                        j()
                                    Next
                                End Sub) With {.IsBackground = True}
            worker.SetApartmentState(ApartmentState.STA)
            worker.Start()
        End If
        Dim err As Exception = Nothing
        Using done As New ManualResetEventSlim
            jobs.Add(Sub()
                         Try
                             job()
                         Catch ex As Exception
                             err = ex
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If err IsNot Nothing Then Throw New Exception(err.ToString())
    End Sub

    ''' <summary>Pumps the windows' messages until cond holds, or ms milliseconds have passed.</summary>
    Public Function Wait(cond As Func(Of Boolean), Optional ms As Integer = 30000) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until cond()
            If sw.ElapsedMilliseconds > ms Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    Private Sub AnswerBoxes(sender As Object, e As EventArgs)
        OnTick()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Boxes.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.DialogResult = Answer
            End If
        Next
    End Sub
End Module
