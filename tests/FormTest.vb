<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the program's main form and plays it as a user does: settings chosen on the form, the
''' start button pressed, and each question answered from what LabelQues shows, by a timer that
''' ticks inside Sr_InpWaiter's DoEvents loop. Rankings and rank files start empty and are removed.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected f As Fm_Main

    Protected Sub New()
        ClearRanking()
        mmRankMode = False
        Dispose()
        f = Global.lorrolin.My.MyProject.Forms.Fm_Main
        f.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If f IsNot Nothing AndAlso Not f.IsDisposed Then f.Close()
        For i As Int32 = 0 To 4
            File.Delete(Path.Combine(Application.StartupPath, "rank", "rank" & i & ".xml"))
        Next
    End Sub

    Protected Shared Sub ClearRanking()
        For Each a As Array In New Array() {pubRank, pubScore, pubKeta, pubMonSuu, pubSiki, pubAvrT}
            Array.Clear(a, 0, a.Length)
        Next
    End Sub

    ''' <summary>Types s into the answer box and presses Enter there.</summary>
    Protected Sub Answer(ByVal s As String)
        f.TextBox1.Text = s
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic) _
            .Invoke(f.TextBox1, New Object() {New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>Sets mode, operation (-1: none), digits and count, presses start and calls onTick
    ''' every 20 ms until the drill has returned.</summary>
    Protected Sub Play(ByVal mode As Int32, ByVal siki As Int32, ByVal keta As Int32, _
                       ByVal count As Int32, ByVal onTick As Action)
        f.ComboBox1.SelectedIndex = mode
        If siki >= 0 Then f.ComboBox2.SelectedIndex = siki
        f.NumericUpDown1.Value = keta
        f.NumericUpDown2.Value = count
        Using t As New Timer With {.Interval = 20}
            AddHandler t.Tick, Sub() onTick()
            t.Start()
            f.Button1.PerformClick()
        End Using
    End Sub

    ''' <summary>Answers each question once, when Sr_InpWaiter has emptied the answer box.</summary>
    Protected Function Answering(ByVal solve As Func(Of String, String)) As Action
        Return Sub()
                   If f.TextBox1.Text = "" Then Answer(solve(f.LabelQues.Text))
               End Sub
    End Function

    ''' <summary>Works out "a + b =", "a - b =", "a × b =" or "a ÷ b =".</summary>
    Protected Shared Function Solve(ByVal q As String) As String
        Dim p() As String = q.Split(" "c)
        Dim a As Int32 = p(0), b As Int32 = p(2)
        Select Case p(1)
            Case "+" : Return a + b
            Case "-" : Return a - b
            Case "×" : Return a * b
            Case Else : Return a \ b
        End Select
    End Function

End Class
