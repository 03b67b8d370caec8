''' <summary>
''' Checks the ranking held in pubRank, pubScore and the arrays beside them: entries made by a
''' finished drill or by calling Sr_RankJudge directly, their order and ties, their rank file, how
''' they are read back when the form loads, and how the ranking button shows them. FormTest clears
''' the arrays and deletes rank0 to rank4.xml around each test, so every test starts from empty
''' rankings.
''' </summary>
Public Class RankTests
    Inherits FormTest

    <Fact>
    Public Sub FinishedDrill_IsRankedSavedAndReadBackAtStart()
        f.TextBox2.Text = "たろう"
        Play(0, 0, 1, 2, Answering(AddressOf Solve))
        Assert.Equal("○  1位", f.LabelStat.Text)
        Assert.Equal({"たろう", "2", "1", "2", "足し算"}, _
                     {pubRank(0, 0), CStr(pubScore(0, 0)), CStr(pubKeta(0, 0)), CStr(pubMonSuu(0, 0)), pubSiki(0, 0)})
        Assert.Contains("たろう", File.ReadAllText(Path.Combine(Application.StartupPath, "rank", "rank0.xml")))
        Dim avr As Double = pubAvrT(0, 0)

        ' With the arrays cleared and a new form opened, the values below can come only from
        ' Fm_Main_Load reading rank0.xml through Sr_XmlToCls.
        ClearRanking()
        f.Close()
        f = Global.lorrolin.My.MyProject.Forms.Fm_Main
        f.Show()
        Assert.Equal("たろう", pubRank(0, 0))
        Assert.Equal(2, pubScore(0, 0))
        Assert.Equal(avr, pubAvrT(0, 0))
    End Sub

    <Fact>
    Public Sub RankJudge_PlacesTiesBelowAndKeepsEight()
        Dim juni As Int32
        For s As Int32 = 1 To 7
            ' Scores 10 to 70 fill seven places; the tie at 40 goes below the existing 40, to
            ' fifth.
            Sr_RankJudge(juni, 1, "p" & s, s * 10, 2, 10, "", 1)
        Next
        Sr_RankJudge(juni, 1, "tie", 40, 2, 10, "", 1)
        Assert.Equal(5, juni)
        ' juni is reset so that the next check passes only with it at 0.
        juni = 0
        ' With eight places filled, a score of 10 ties the last place and is not ranked.
        Sr_RankJudge(juni, 1, "low", 10, 2, 10, "", 1)
        Assert.Equal(0, juni)
        Sr_RankJudge(juni, 1, "top", 99, 2, 10, "", 1)
        Assert.Equal(1, juni)
        Assert.Equal({"top", "p7", "p6", "p5", "p4", "tie", "p3", "p2"}, _
                     Enumerable.Range(0, 8).Select(Function(i) pubRank(i, 1)))
    End Sub

    <Fact>
    Public Sub RankingButton_ShowsEntriesInScoreOrderThenPutsTheScreenBack()
        Dim juni As Int32
        Sr_RankJudge(juni, 0, "A", 5, 2, 10, "足し算", 1.5)
        Sr_RankJudge(juni, 0, "B", 9, 2, 10, "足し算", 1.2)
        f.LabelQues.Text = "q"
        f.LabelStat.Text = "s"
        f.LabelNum.Text = "n"
        f.TextBox1.Text = "t"

        f.Button3.PerformClick()
        ' B was entered second but is listed first because 9 beats 5; each line gives place, name,
        ' score, digits, operation, count and average.
        Assert.Equal(" 1位  B  9p  2桁 足し算 10問 1.2" & vbCrLf & " 2位  A  5p  2桁 足し算 10問 1.5" & vbCrLf, _
                     f.LabelQues.Text)
        Assert.Equal("通常 ランキング", f.TextBox1.Text)
        ' A second press puts back the four texts that were saved on the first.
        f.Button3.PerformClick()
        Assert.Equal({"q", "s", "n", "t"}, {f.LabelQues.Text, f.LabelStat.Text, f.LabelNum.Text, f.TextBox1.Text})
    End Sub

    <Fact>
    Public Sub RankingButton_SaysWhenAModeHasNoEntries()
        f.ComboBox1.SelectedIndex = 4
        f.Button3.PerformClick()
        Assert.Equal("ランキングデータがありません", f.LabelQues.Text)
        Assert.Equal("分数 ランキング", f.TextBox1.Text)
    End Sub

End Class
