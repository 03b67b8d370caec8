''' <summary>
''' Drives each drill mode through FormTest.Play and checks what the form shows once the drill has
''' returned. Answers come from Solve, Fraction or a parser written inside the test, and are typed
''' in through Answer only after Sr_InpWaiter has emptied the answer box. Play runs the whole drill
''' inside PerformClick, so every assertion sees the summary that Button1_Click has already written
''' to LabelNum ("right/asked"), LabelStat and LabelQues, and the shared ranking arrays.
''' </summary>
Public Class DrillTests
    Inherits FormTest

    <Fact>
    Public Sub NormalDrill_CountsRightAnswersOfMixedOperations()
        Dim firsts As New List(Of Int32)
        ' With keta 2, Button1_Click sets mmRndMin to 10 and mmRndMax to 99, and the last check
        ' expects every first operand to lie between them.
        Play(0, 4, 2, 8, Answering(Function(q)
                                       firsts.Add(q.Split(" "c)(0))
                                       Return Solve(q)
                                   End Function))
        Assert.Equal("8/8", f.LabelNum.Text)
        Assert.StartsWith("正解 8/8", f.LabelQues.Text)
        Assert.All(firsts, Sub(n) Assert.InRange(n, 10, 99))
    End Sub

    <Fact>
    Public Sub WrongAnswer_ShowsCrossAndTheRightAnswer()
        Dim q As String = ""
        ' Two-digit addends cannot add up to -1, so the one question is judged wrong, and the
        ' expected text rebuilds the right answer from the captured question.
        Play(0, 0, 2, 1, Answering(Function(s)
                                       q = s
                                       Return "-1"
                                   End Function))
        Assert.Equal("× " & Solve(q), f.LabelStat.Text)
        Assert.Equal("0/1", f.LabelNum.Text)
    End Sub

    <Fact>
    Public Sub StopButtonAndClosing_EndTheDrill()
        ' Stop on the first tick sets mmStoped, so Sr_InpWaiter returns without counting, and
        ' Button1_Click returns before its summary and before Sr_RankJudge, so no rank file is
        ' written.
        Play(0, 0, 2, 5, Sub() f.Button2.PerformClick())
        Assert.Equal("", f.LabelNum.Text)
        Assert.True(f.Button1.Enabled)
        Assert.False(File.Exists(Path.Combine(Application.StartupPath, "rank", "rank0.xml")))

        ' Closing the window during a drill ends the drill, then the program.
        Dim hung As Boolean
        ' go starts a drill once Application.Run is pumping messages and closer closes the form
        ' while the drill waits; FormClosing cancels that first close and Button1_Click closes
        ' again, which ends Run. watchdog marks a hang after 10 s.
        Using go As New Timer With {.Interval = 20}, closer As New Timer With {.Interval = 300}, _
              watchdog As New Timer With {.Interval = 10000}
            AddHandler go.Tick, Sub()
                                    go.Stop()
                                    f.Button1.PerformClick()
                                End Sub
            AddHandler closer.Tick, Sub()
                                        closer.Stop()
                                        f.Close()
                                    End Sub
            AddHandler watchdog.Tick, Sub()
                                          hung = True
                                          Application.ExitThread()
                                      End Sub
            go.Start()
            closer.Start()
            watchdog.Start()
            Global.lorrolin.My.MyProject.Application.Run(New String() {})
        End Using
        Assert.False(hung)
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub FlashDrill_AsksTheTotalOfTheNumbersFlashed()
        Dim shown As New List(Of Int32)
        Dim last As String = ""
        ' Button1_Click passes these two values to Sr_Mode_Flash.
        f.NumericUpDown3.Value = 0.3D
        f.NumericUpDown4.Value = 0.2D
        ' A non-empty text that differs from the one on the last tick and is not the prompt counts
        ' as a flashed number; at the prompt their sum is typed once.
        Play(1, -1, 1, 3, Sub()
                              Dim q As String = f.LabelQues.Text
                              If q = "答えは？" Then
                                  If f.TextBox1.Text = "" Then Answer(shown.Sum().ToString())
                              ElseIf q <> last AndAlso q <> "" Then
                                  shown.Add(q)
                              End If
                              last = q
                          End Sub)
        Assert.Equal(3, shown.Count)
        Assert.Equal("1/1", f.LabelNum.Text)
        ' One right total out of a count of 3 scores mmRight × mmAllQuest = 1 × 3.
        Assert.Equal(3, pubScore(0, 1))
    End Sub

    <Fact>
    Public Sub RunningTotal_CountsUpAndEndsOnAWrongAnswer()
        Dim total, steps As Int32
        Dim counts As New List(Of String)
        ' The first step reads "a + b =" (four words); later steps trimmed read "+ c =" or "- c
        ' =", so the total is either rebuilt or moved by the sign.
        Play(2, 1, 1, 1, Sub()
                             If f.TextBox1.Text <> "" Then Return
                             Dim p() As String = f.LabelQues.Text.Trim().Split(" "c)
                             If p.Length = 4 Then
                                 total = CInt(p(0)) + CInt(p(2))
                             Else
                                 total += If(p(0) = "-", -1, 1) * CInt(p(1))
                             End If
                             steps += 1
                             counts.Add(f.LabelNum.Text)
                             Answer(If(steps < 6, total, total + 1))
                         End Sub)
        Assert.Equal({"1つみ目", "2つみ目", "3つみ目", "4つみ目", "5つみ目", "6つみ目"}, counts)
        ' The sixth answer is total + 1 and is judged wrong, which ends the drill; as the only
        ' entry in an empty ranking it takes 1位.
        Assert.Equal("× " & total & "  1位", f.LabelStat.Text)
        Assert.StartsWith("正解 5/6", f.LabelQues.Text)

        ' With the total held at 0, no step may take it below 0: each one adds what it shows.
        Dim shown As New List(Of String), kept As New List(Of String)
        ' Setting mmQuest to 0 after each question holds the running total at 0, so each later
        ' step's right answer is just the number it adds, and " + kept(i) =" must match every
        ' shown step.
        Play(2, 1, 1, 1, Sub()
                             If f.TextBox1.Text <> "" Then Return
                             shown.Add(f.LabelQues.Text)
                             kept.Add(mmQuest)
                             mmQuest = "0"
                             Answer(If(shown.Count < 40, "0", "1"))
                         End Sub)
        ' Index 0 is the opening "a + b =" step, so the check starts at the second.
        For i As Int32 = 1 To 39
            Assert.Equal(" + " & kept(i) & " =", shown(i))
        Next
    End Sub

    <Fact>
    Public Sub BaseConversion_JudgesEachDirection()
        ' Index siki gives the base of the question and the base of the answer, in ComboBox2's
        ' order.
        Dim fromBase() As Int32 = {2, 2, 10, 10, 16, 16}
        Dim toBase() As Int32 = {10, 16, 2, 16, 2, 10}
        For siki As Int32 = 0 To 5
            ' k gives the lambda its own copy of this pass's direction.
            Dim k As Int32 = siki
            Play(3, siki, 1, 3, Answering(Function(q)
                                              Dim n As Int32 = Convert.ToInt32(q.TrimEnd("="c), fromBase(k))
                                              Select Case toBase(k)
                                                  ' Answers are compared as text, so the test expects
                                                  ' binary padded to eight digits and hex as two
                                                  ' uppercase digits.
                                                  Case 2 : Return Convert.ToString(n, 2).PadLeft(8, "0"c)
                                                  Case 16 : Return n.ToString("X2")
                                                  Case Else : Return n.ToString()
                                              End Select
                                          End Function))
            Assert.Equal("3/3", f.LabelNum.Text)
        Next
    End Sub

    <Fact>
    Public Sub Fractions_WantAWholeNumberOrAReducedFraction()
        ' Division alone, then mixed operations.
        For Each siki As Int32 In {3, 4}
            Play(4, siki, 1, 20, Answering(AddressOf Fraction))
            Assert.Equal("20/20", f.LabelNum.Text)
        Next
    End Sub

    ''' <summary>Works out "a/b op c/d =" in whole numbers and reduces it by the greatest common
    ''' divisor.</summary>
    Private Shared Function Fraction(ByVal q As String) As String
        ' Example: "1/2 ÷ 1/4 =" gives n = 4, m = 2, g = 2, and since m = g the result is "2";
        ' "1/2 + 1/3 =" gives 5/6 with g = 1.
        Dim p() As String = q.Split(" "c)
        Dim x() As String = p(0).Split("/"c), y() As String = p(2).Split("/"c)
        Dim a As Int64 = x(0), b As Int64 = x(1), c As Int64 = y(0), d As Int64 = y(1)
        Dim n, m As Int64
        Select Case p(1)
            Case "+" : n = a * d + c * b : m = b * d
            Case "-" : n = a * d - c * b : m = b * d
            Case "×" : n = a * c : m = b * d
            Case Else : n = a * d : m = b * c
        End Select
        ' Euclid's loop leaves g as the greatest common divisor of n and m.
        Dim g As Int64 = n, h As Int64 = m
        Do While h <> 0
            Dim r As Int64 = g Mod h
            g = h
            h = r
        Loop
        ' When m equals g the denominator reduces to 1, so only the whole number is returned.
        Return If(m = g, (n \ g).ToString(), n \ g & "/" & m \ g)
    End Function

End Class
