Public Class Fm_Main

    ''' <summary>
    ''' The operations of each mode, by ComboBox1's index: SikiNum, mmSiki or the direction that
    ''' Md_Calc takes. The flash drill has none.
    ''' </summary>
    Private Shared mmShisoku() As String = {"足し算", "引き算", "掛け算", "割り算", "混合"}
    Private mmSikiList()() As String = {mmShisoku, _
                                        New String() {}, _
                                        New String() {"足し算", "足し算と引き算"}, _
                                        New String() {"2進数→10進数", "2進数→16進数", _
                                                      "10進数→2進数", "10進数→16進数", _
                                                      "16進数→2進数", "16進数→10進数"}, _
                                        mmShisoku}
    Private mmEnter, mmClosing As Boolean
    Private mmAsked, mmRight As Int32
    Private mmSec As Double

    Private Sub Fm_Main_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = mmMainTitle
        LabelQues.Font = New Font(mmFONTgt, mmFSize1)
        ComboBox1.SelectedIndex = 0
        Sr_XmlToCls()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
                                                Handles ComboBox1.SelectedIndexChanged
        ComboBox2.Items.Clear()
        ComboBox2.Items.AddRange(mmSikiList(ComboBox1.SelectedIndex))
        ComboBox2.Enabled = (ComboBox2.Items.Count > 0)
        If ComboBox2.Enabled Then ComboBox2.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Under Mono a number typed into a NumericUpDown may not reach its Value, so the text shown
        ' is read back into it.
        For Each ud As NumericUpDown In {NumericUpDown1, NumericUpDown2, NumericUpDown3, NumericUpDown4}
            ud.Value = Math.Min(ud.Maximum, Math.Max(ud.Minimum, CDec(Val(ud.Text))))
        Next
        Dim mmMode As Int32 = ComboBox1.SelectedIndex
        Dim mmSiki As Int32 = ComboBox2.SelectedIndex
        Dim mmKeta As Int32 = NumericUpDown1.Value
        Dim mmJuni As Int32 = 0

        mmStoped = False
        mmAsked = 0
        mmRight = 0
        mmSec = 0
        mmRndMin = 10 ^ (mmKeta - 1)
        mmRndMax = 10 ^ mmKeta - 1
        mmAllQuest = NumericUpDown2.Value
        ' The flash drill leaves the question at a larger font.
        LabelQues.Font = New Font(mmFONTgt, mmFSize1)
        LabelNum.Text = ""
        LabelStat.Text = ""
        Button1.Enabled = False
        Button3.Enabled = False

        Select Case mmMode
            Case 0 : Sr_Mode_Normal(mmSiki, mmAllQuest)
            Case 1 : Sr_Mode_Flash(NumericUpDown3.Value, NumericUpDown4.Value)
            Case 2 : Sr_Mode_TumiAge(mmRight, mmSiki)
            Case 3 : Sr_Mode_xSinsuu(mmSiki)
            Case 4 : Sr_Mode_BunSuu(mmSiki)
        End Select

        Button1.Enabled = True
        Button3.Enabled = True
        If (mmStoped) Then
            ' The window waited for the drill to return before closing.
            If (mmClosing) Then Close()
            Return
        End If

        ' The flash drill asks one total: a right one scores every number flashed.
        Dim mmScore As Int32 = mmRight
        Dim mmMonSuu As Int32 = mmAsked
        If mmMode = 1 Then
            mmScore *= mmAllQuest
            mmMonSuu = mmAllQuest
        End If
        Dim mmAvr As Double = Math.Round(mmSec / mmAsked, 2)
        LabelQues.Text = "正解 " & mmRight & "/" & mmAsked & "  平均 " & mmAvr & "秒"
        Sr_RankJudge(mmJuni, mmMode, TextBox2.Text, mmScore, mmKeta, mmMonSuu, _
                        ComboBox2.Text, mmAvr)
        If mmJuni > 0 Then LabelStat.Text &= "  " & mmJuni & "位"
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        mmStoped = True
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Sr_RankMode(ComboBox1.SelectedIndex)
    End Sub

    Private Sub Fm_Main_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) _
                                                Handles MyBase.FormClosing
        ' A drill still waiting returns first; the window then closes from the start button's handler,
        ' out of the drill's DoEvents loop, so that the program ends.
        If Not Button1.Enabled Then
            mmClosing = True
            e.Cancel = True
        End If
        mmStoped = True
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) _
                                                Handles TextBox1.KeyDown
        ' An empty answer is not judged.
        If e.KeyCode = Keys.Enter AndAlso TextBox1.Text <> "" Then
            mmEnter = True
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Waits until an answer is entered with Enter, or mmStoped is set, then judges it against
    ''' mmQuest as text and counts it.
    ''' </summary>
    Public Sub Sr_InpWaiter()
        Dim sw As Stopwatch = Stopwatch.StartNew()

        mmEnter = False
        TextBox1.Text = ""
        TextBox1.Focus()
        ' DoEvents keeps the form responsive while this loop waits.
        Do
            Application.DoEvents()
        Loop Until mmEnter OrElse mmStoped
        If (mmStoped) Then Return

        mmAsked += 1
        mmSec += sw.Elapsed.TotalSeconds
        If TextBox1.Text = mmQuest Then
            mmRight += 1
            LabelStat.Text = "○"
        Else
            LabelStat.Text = "× " & mmQuest
        End If
        LabelNum.Text = mmRight & "/" & mmAsked
    End Sub

End Class
