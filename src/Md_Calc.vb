''' <summary>
''' Builds arithmetic, flash-sum, running-total, base-conversion and fraction questions for Fm_Main.
''' Each one writes its problem to Fm_Main.LabelQues, stores the expected result as text in the
''' shared mmQuest, then calls Fm_Main.Sr_InpWaiter, so mmQuest must be set before that call.
''' Operands range over mmRndMin to mmRndMax, which callers set beforehand. Sr_Mode_Normal,
''' Sr_Mode_TumiAge, Sr_Mode_xSinsuu and Sr_Mode_BunSuu return once mmStoped is found set after a
''' wait.
''' </summary>
Module Md_Calc

    Public mmQuest As String
    Public mmAllQuest As Int32
    Private mmRandom1 As Int32
    Private mmRandom2 As Int32
    Public mmRndMax As Int32
    Public mmRndMin As Int32

    ''' <summary>
    ''' Rnd() lies in [0, 1), and the scaled Double is rounded to nearest on return. So with
    ''' OneOrZero = 0 the result runs from mmMin to mmMax inclusive, with the two ends about half as
    ''' likely as the rest: (3, 0, 0) gives 3 * Rnd() in [0, 3), which rounds to 0, 1, 2 or 3.
    ''' </summary>
    Private Function Fc_RandomCreate(ByVal mmMax As Int32, _
                                    ByVal mmMin As Int32, _
                                    ByVal OneOrZero As Byte) As Int32
        Randomize()
        Return (mmMax - mmMin + OneOrZero) _
                    * Rnd() + mmMin
    End Function

    Public Sub Sr_Mode_Normal(ByVal SikiNum As Int32, _
                                ByVal mmMaxMon As Int32)
        Dim mmSikiA As Boolean = False
        Dim i As Int32
        ' SikiNum 4 mixes the kinds: a new kind from 0 to 3 is drawn for each question.
        If SikiNum = 4 Then mmSikiA = True

        For i = 1 To mmMaxMon
            If (mmSikiA) Then SikiNum = Fc_RandomCreate(3, 0, 0)
            Select Case SikiNum
                Case 0      '足し算
                    Randomize()
                    mmRandom1 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
                    mmRandom2 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
                    mmQuest = mmRandom1 + mmRandom2
                    Sr_InpExe(mmRandom1 & " + " & _
                                    mmRandom2 & " =")
                Case 1      '引き算
                    ' Redraws both operands until the first is larger, so the difference is at
                    ' least 1.
                    Do
                        Randomize()
                        mmRandom1 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
                        mmRandom2 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
                    Loop While mmRandom1 <= mmRandom2
                    mmQuest = mmRandom1 - mmRandom2
                    Sr_InpExe(mmRandom1 & " - " & _
                                    mmRandom2 & " =")
                Case 2      '掛け算
                    Randomize()
                    mmRandom1 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
                    mmRandom2 = Fc_RandomCreate(9, 2, 0)
                    mmQuest = mmRandom1 * mmRandom2
                    Sr_InpExe(mmRandom1 & " × " & _
                                    mmRandom2 & " =")
                Case 3      '割り算
                    Randomize()
                    ' Redraws the dividend until the 2-to-9 divisor splits it exactly, so the
                    ' quotient is whole, e.g. 56 ÷ 8 stores "7".
                    Do
                        mmRandom1 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
                        mmRandom2 = Fc_RandomCreate(9, 2, 0)
                    Loop While mmRandom1 Mod mmRandom2 <> 0
                    mmQuest = mmRandom1 / mmRandom2
                    Sr_InpExe(mmRandom1 & " ÷ " & _
                                    mmRandom2 & " =")
            End Select
            ' Checked only after the wait returns, so stopping takes effect between questions.
            If (mmStoped) Then Return
        Next i
    End Sub

    Private Sub Sr_InpExe(ByVal QuesStr As String)
        Fm_Main.LabelQues.Text = QuesStr
        Fm_Main.Sr_InpWaiter()
    End Sub

    ''' <summary>
    ''' Shows mmAllQuest random numbers in turn, each after a blank gap, then asks for their total;
    ''' mmFTime and mmBTime are the number and gap durations in seconds, e.g. 0.5 becomes 500 ms.
    ''' </summary>
    Public Sub Sr_Mode_Flash(ByVal mmFTime As Double, _
                                    ByVal mmBTime As Double)
        Dim mmTime(1) As Int32
        Dim mmSum As Int32 = 0
        Dim mmRndOne As Int32 = 0
        Dim mmQuestF(1) As String
        Dim sw As New Stopwatch
        Dim i, j As Int32

        mmTime(0) = mmFTime * 1000
        mmTime(1) = mmBTime * 1000
        mmQuestF(1) = ""
        With Fm_Main
            .LabelNum.Text = mmAllQuest & "ﾌﾗ"
            For i = 1 To mmAllQuest
                mmRndOne = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
                mmSum += mmRndOne
                mmQuestF(0) = mmRndOne
                ' Counts down so slot 1 (empty text, mmBTime) is shown before slot 0 (the number,
                ' mmFTime).
                For j = 1 To 0 Step -1
                    sw.Start()
                    .LabelQues.Text = mmQuestF(j)
                    ' Busy-waits with Application.DoEvents so the form keeps repainting until
                    ' elapsed time exceeds the slot's duration; Reset then zeroes the stopwatch
                    ' for the next slot.
                    Do
                        Application.DoEvents()
                    Loop While mmTime(j) >= sw.ElapsedMilliseconds
                    sw.Reset()
                Next j
            Next i

            mmQuest = mmSum
            With .LabelQues
                .Font = New Font(mmFONTgt, 36)
                .Text = "答えは？"
            End With
            .Sr_InpWaiter()
        End With

    End Sub

    ''' <summary>
    ''' Starts a running total with a + b. After each wait, as long as LabelStat.Text holds no "×",
    ''' it extends the total in mmQuest by one more operand. mmRight is only read, to number the
    ''' step.
    ''' </summary>
    Public Sub Sr_Mode_TumiAge(ByRef mmRight As Int32, _
                                    ByVal mmSiki As Int32)
        Dim s As String = ""

        With Fm_Main
            Randomize()
            mmRandom1 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
            mmRandom2 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
            mmQuest = mmRandom1 + mmRandom2
            .LabelNum.Text = 1 & "つみ目"
            .LabelQues.Text = mmRandom1 & " + " & _
                                mmRandom2 & " ="

            Do
                .Sr_InpWaiter()
                If (mmStoped) Then Return
                If .LabelStat.Text Like "*×*" _
                            Then Exit Do
                Randomize()
                mmRandom1 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
                ' Only the sign is redrawn here; Math.Abs restores the magnitude drawn above
                ' before each try.
                Do
                    s = " + "
                    mmRandom1 = Math.Abs(mmRandom1)
                    ' Fc_RandomCreate(4, 1, 0) is 4 only when 3 * Rnd() + 1 reaches 3.5, about one
                    ' draw in six, so with mmSiki = 1 roughly one step in six subtracts.
                    If ((mmSiki = 1) _
                                AndAlso (Fc_RandomCreate(4, 1, 0) = 4)) _
                                Then
                        mmRandom1 *= -1
                        s = " - "
                    End If
                Loop While CInt(mmQuest) + mmRandom1 < 0
                mmQuest = CInt(mmQuest) + mmRandom1
                .LabelNum.Text = mmRight + 1 & "つみ目"
                If (mmRandom1 < 0) Then mmRandom1 *= -1
                .LabelQues.Text = s & mmRandom1 & " ="
            Loop
        End With
    End Sub

    Public Sub Sr_Mode_xSinsuu(ByVal SikiNum As Int32)

        Dim mmNum As String = ""
        Dim mmAns As String = ""
        Dim i As Int32

        For i = 1 To mmAllQuest
            Select Case SikiNum
                Case 0  '2進数→10進数
                    mmNum = Fc_BinaryCreate()
                    mmAns = Fc_BinToDec(mmNum)
                Case 1  '2進数→16進数
                    mmNum = Fc_BinaryCreate()
                    mmAns = Fc_DecToHex(Fc_BinToDec(mmNum))
                Case 2  '10進数→2進数
                    mmNum = Fc_DecimalCreate()
                    mmAns = Fc_DecToBin(mmNum)
                Case 3  '10進数→16進数
                    mmNum = Fc_DecimalCreate()
                    mmAns = Fc_DecToHex(mmNum)
                Case 4  '16進数→2進数
                    mmNum = Fc_HexaCreate()
                    mmAns = Fc_DecToBin(Fc_HexToDec(mmNum))
                Case 5  '16進数→10進数
                    mmNum = Fc_HexaCreate()
                    mmAns = Fc_HexToDec(mmNum)
            End Select
            Sr_xSinsuu_2nd(mmNum, mmAns)
            If (mmStoped) Then Return
        Next i
    End Sub

    Private Sub Sr_xSinsuu_2nd(ByVal mmNum As String, _
                                ByVal mmAns As String)

        With Fm_Main
            .LabelQues.Text = mmNum & "="
            mmQuest = mmAns
            .Sr_InpWaiter()
        End With
    End Sub

    ''' <summary>
    ''' Eight random 0/1 digits with leading zeros kept, e.g. "00101101", so the value runs from 0
    ''' to 255.
    ''' </summary>
    Private Function Fc_BinaryCreate() As String
        Dim mmBit(7) As Int32
        Dim mmBino As String = ""
        Dim i As Int32

        For i = 0 To 7
            Randomize()
            mmBit(i) = Fc_RandomCreate(1, 0, 0)
            mmBino &= mmBit(i)
        Next i
        Return mmBino
    End Function

    ''' <summary>
    ''' Expects 8 digits. The loop weights position 9 - mmEx by 2^(mmEx - 1), covering positions 7
    ''' down to 1 (weights 2 to 128), and the last digit adds 1: "00000101" gives 4 + 1 = 5.
    ''' </summary>
    Private Function Fc_BinToDec(ByVal mmBinary As String) As Int32
        Dim mmDec As Int32
        Dim mmEx As Int32 = 2

        Do While (mmEx <= 8)
            If CInt(Mid(mmBinary, 9 - mmEx, 1)) = 1 Then mmDec += 2 ^ (mmEx - 1)
            mmEx += 1
        Loop
        Return mmDec + CInt(Right(mmBinary, 1))
    End Function

    Private Function Fc_DecimalCreate() As Int32
        Randomize()
        ' Rounds to a value from 1 to 255; 0 is never drawn.
        Return 254 * Rnd() + 1
    End Function

    ''' <summary>
    ''' Collects the remainders of 8 halvings, least significant first, then reverses them: 5 gives
    ''' "10100000", reversed to "00000101"; bits above the eighth are dropped.
    ''' </summary>
    Private Function Fc_DecToBin(ByVal mmDec As Int32) As String
        Dim mmBin As String = ""

        For i As Int32 = 0 To 7
            mmBin &= mmDec Mod 2
            mmDec = mmDec \ 2
        Next i
        Return StrReverse(mmBin)
    End Function

    ''' <summary>
    ''' Two uppercase hex digits; 15 * Rnd() rounds to an index from 0 to 15, with 0 and F each
    ''' about half as likely as the others.
    ''' </summary>
    Private Function Fc_HexaCreate() As String
        Dim mmHex(15) As String
        Dim mmHexa As String = ""
        Dim mmRan As Int32

        For i As Int32 = 0 To 9
            mmHex(i) = i
        Next i
        mmHex(10) = "A"
        mmHex(11) = "B"
        mmHex(12) = "C"
        mmHex(13) = "D"
        mmHex(14) = "E"
        mmHex(15) = "F"

        For i As Int32 = 0 To 1
            Randomize()
            mmRan = 15 * Rnd()
            mmHexa &= mmHex(mmRan)
        Next i
        Return mmHexa
    End Function

    Private Function Fc_DecToHex(ByVal mmDec As Int32) As String
        ' Pads to two digits, e.g. 10 gives "0A".
        Return Right("0" & Hex(mmDec), 2)
    End Function

    Private Function Fc_HexToDec(ByVal mmHex As String) As Int32
        ' VB's string-to-integer conversion accepts the &H prefix, so "1F" returns 31.
        Return "&h" & mmHex
    End Function

    ''' <summary>
    ''' Fraction questions using the same SikiNum scheme as Sr_Mode_Normal, including 4 for a mix.
    ''' </summary>
    Public Sub Sr_Mode_BunSuu(ByVal SikiNum As Int32)
        Dim mmSikiA As Boolean = False
        Dim mmSI1, mmBO1, mmSI2, mmBO2 As Int32
        Dim mmStr As String = ""

        If SikiNum = 4 Then mmSikiA = True
        For i As Int32 = 1 To mmAllQuest
            If (mmSikiA) Then SikiNum = Fc_RandomCreate(3, 0, 0)
            Select Case SikiNum
                Case 0, 1
LFC1:
                    Randomize()
                    mmBO1 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
                    mmBO2 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)

                    ' Addition and subtraction go ahead only when one denominator divides the
                    ' other, e.g. 3 and 6. Otherwise everything is redrawn from LFC1, and a
                    ' negative difference is redrawn the same way.
                    If (mmBO2 Mod mmBO1 = 0) OrElse _
                                (mmBO1 Mod mmBO2 = 0) Then
                        Randomize()
                        mmSI1 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
                        mmSI2 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
                        If (SikiNum = 0) Then
                            mmQuest = mmSI1 / mmBO1 + mmSI2 / mmBO2
                            mmStr = "+"
                        Else
                            mmQuest = mmSI1 / mmBO1 - mmSI2 / mmBO2
                            mmStr = "-"
                            If CDbl(mmQuest) < 0 Then GoTo LFC1
                        End If
                    Else : GoTo LFC1
                    End If
                Case 2, 3
                    Randomize()
                    mmBO1 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
                    mmBO2 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
                    mmSI1 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)
                    mmSI2 = Fc_RandomCreate(mmRndMax, mmRndMin, 0)

                    If SikiNum = 2 Then
                        mmQuest = mmSI1 / mmBO1 * mmSI2 / mmBO2
                        mmStr = "×"
                    Else
                        mmQuest = mmSI1 / mmBO1 / mmSI2 * mmBO2
                        mmStr = "÷"
                    End If
            End Select

            ' A non-whole result is replaced by a reduced fraction string; a whole one stays a
            ' plain number, e.g. 1/2 + 1/2 stores "1".
            If mmQuest Mod 1 <> 0 Then
                mmQuest = Fc_BunSuu_Mod(SikiNum, mmSI1, mmBO1, mmSI2, mmBO2)
            End If

            With Fm_Main
                .LabelQues.Text = mmSI1 & "/" & mmBO1 _
                                            & " " & mmStr & " " _
                                            & mmSI2 & "/" & mmBO2 _
                                            & " ="
                .Sr_InpWaiter()
            End With

            If (mmStoped) Then Return
        Next i
    End Sub

    ''' <summary>
    ''' For + and -, the numerator is the decimal result in mmQuest times BO1 * BO2. For × and ÷,
    ''' numerators and denominators multiply directly, and ÷ first swaps SI2 and BO2 to invert the
    ''' second fraction.
    ''' </summary>
    Private Function Fc_BunSuu_Mod(ByVal siki As Int32, _
                                    ByVal SI1 As Int32, _
                                    ByVal BO1 As Int32, _
                                    ByVal SI2 As Int32, _
                                    ByVal BO2 As Int32) _
                                    As String

        Dim mmDO, mmDS As Int32
        Select Case siki
            Case 0, 1
                mmDO = BO1 * BO2
                ' E.g. 1/2 + 1/4 leaves "0.75", so mmDO = 8 and mmDS = 6.
                mmDS = mmQuest * mmDO
            Case 2, 3
                If siki = 3 Then
                    Dim i As Int32 = BO2
                    BO2 = SI2
                    SI2 = i
                End If

                mmDS = SI1 * SI2
                mmDO = BO1 * BO2
        End Select

        ' Divides out each common factor tried from 100 down to 2, repeating while it still
        ' divides both: 6/8 gives 3/4, and 2/3 ÷ 4/5 gives 10/12, then 5/6.
        For i As Int32 = 100 To 2 Step -1
            Do While mmDO Mod i = 0 AndAlso _
                        mmDS Mod i = 0
                mmDO = mmDO / i
                mmDS = mmDS / i
            Loop
        Next i

        Return mmDS & "/" & mmDO
    End Function

End Module
