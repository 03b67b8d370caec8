''' <summary>
''' Keeps an eight-place score table for each of five modes in parallel public arrays indexed
''' (place, mode). Results are inserted in descending score order, and after each insertion the
''' mode's rank\rankN.xml under the startup folder is saved. Sr_RankMode toggles Fm_Main between a
''' mode's table and the label state that Sr_RankShow saved into the private fields before replacing
''' it.
''' </summary>
Module Md_Rank

    ''' <summary>
    ''' These are upper bounds, not counts: places run 0 to 7 and modes 0 to 4.
    ''' </summary>
    Private cstMAX As Int32 = 7
    Private cstMODE As Int32 = 4


    Public pubRank(cstMAX, cstMODE) As String
    Public pubScore(cstMAX, cstMODE) As Int32
    Public pubKeta(cstMAX, cstMODE) As Int32
    Public pubMonSuu(cstMAX, cstMODE) As Int32
    Public pubSiki(cstMAX, cstMODE) As String
    Public pubAvrT(cstMAX, cstMODE) As Double
    Public mmRankMode As Boolean = False

    ''' <summary>
    ''' E.g. mode 2 maps to rank\rank2.xml under the startup path.
    ''' </summary>
    Private Function Fc_Path(ByVal mmMode As Int32) As String
        Return Application.StartupPath & "\rank\rank" & mmMode & ".xml"
    End Function

    ''' <summary>
    ''' Inserts above the first row with a strictly lower score, so ties keep the older entry
    ''' higher; lower rows shift down and the last drops off. Example: with scores 90, 80, 70, a new
    ''' 75 goes in at index 2 and mmJuni becomes 3. If no row is lower, it returns with mmJuni
    ''' unchanged and nothing saved.
    ''' </summary>
    Public Sub Sr_RankJudge(ByRef mmJuni As Int32, _
                            ByVal mmMode As Int32, _
                            ByVal mmRank As String, _
                            ByVal mmScore As Int32, _
                            ByVal mmKeta As Int32, _
                            ByVal mmMonSuu As Int32, _
                            ByVal mmSiki As String, _
                            ByVal mmTime As Double)
        Dim i, j As Int32

        For i = 0 To cstMAX
            If pubScore(i, mmMode) < mmScore Then
                For j = cstMAX To i + 1 Step -1
                    pubRank(j, mmMode) = pubRank(j - 1, mmMode)
                    pubScore(j, mmMode) = pubScore(j - 1, mmMode)
                    pubKeta(j, mmMode) = pubKeta(j - 1, mmMode)
                    pubMonSuu(j, mmMode) = pubMonSuu(j - 1, mmMode)
                    pubSiki(j, mmMode) = pubSiki(j - 1, mmMode)
                    pubAvrT(j, mmMode) = pubAvrT(j - 1, mmMode)
                Next j
                pubRank(i, mmMode) = mmRank
                pubScore(i, mmMode) = mmScore
                pubKeta(i, mmMode) = mmKeta
                pubMonSuu(i, mmMode) = mmMonSuu
                pubSiki(i, mmMode) = mmSiki
                pubAvrT(i, mmMode) = mmTime
                Exit For
            ElseIf i = cstMAX Then
                Exit Sub
            End If
        Next i
        Sr_ClsToXml(mmMode)
        mmJuni = i + 1
    End Sub

    ''' <summary>
    ''' Serializes an array of eight Cls_Rank objects numbered 0 to 7 and tagged with the mode.
    ''' </summary>
    Private Sub Sr_ClsToXml(ByVal mmMode As Int32)
        Dim cls1(cstMAX) As Cls_Rank
        Dim fst As System.IO.FileStream
        Dim xs As System.Xml.Serialization.XmlSerializer
        Dim i As Int32

        For i = 0 To cstMAX
            cls1(i) = New Cls_Rank
            cls1(i).pubNum = i
            cls1(i).pubModeNum = mmMode
        Next i
        '書き込むファイルが既に存在している場合は、上書きする
        xs = New System.Xml.Serialization.XmlSerializer( _
                                                GetType(Cls_Rank()))
        fst = New System.IO.FileStream(Fc_Path(mmMode), _
                                        System.IO.FileMode.Create)
        'シリアル化し、XMLファイルに保存する
        xs.Serialize(fst, cls1)

        fst.Close()
    End Sub

    ''' <summary>
    ''' Creates the rank folder if absent, then opens each mode's file; a missing or unreadable file
    ''' throws, and the empty Catch skips that mode.
    ''' </summary>
    Public Sub Sr_XmlToCls()
        Dim s As String = Application.StartupPath & "\rank"
        Dim i As Int32

        With My.Computer.FileSystem
            If .DirectoryExists(s) = False Then
                .CreateDirectory(s)
            End If
        End With

        For i = 0 To cstMODE
            Try
                Dim cls As Cls_Rank()
                Dim xs As New System.Xml.Serialization _
                                    .XmlSerializer(GetType(Cls_Rank()))
                Using fst As New System.IO.FileStream(Fc_Path(i), _
                                        System.IO.FileMode.Open)
                    cls = CType(xs.Deserialize(fst), Cls_Rank())
                End Using
            Catch
            End Try
        Next i
    End Sub

    ''' <summary>
    ''' The flag flips after the call, so Sr_RankShow sees False on entry and saves the form's state
    ''' first.
    ''' </summary>
    Public Sub Sr_RankMode(ByVal mmMode As Int32)
        If mmRankMode = False Then
            Sr_RankShow(mmMode)
        Else : Sr_RankRe()
        End If
        mmRankMode = Not (mmRankMode)
    End Sub

    Public Sub Sr_RankShow(ByVal mmMode As Int32)
        Dim mmTxt As String = ""
        Dim mmUnit As String
        Dim i As Int32

        ' Mode 2 counts in つみ, the rest in 問.
        If mmMode = 2 Then
            mmUnit = "つみ"
        Else : mmUnit = "問"
        End If

        ' Only rows with a positive score are listed.
        For i = 0 To cstMAX
            If pubScore(i, mmMode) > 0 Then
                mmTxt &= " " & i + 1 & "位  " & _
                                pubRank(i, mmMode) & "  " & _
                                pubScore(i, mmMode) & "p  " & _
                                pubKeta(i, mmMode) & "桁 " & _
                                pubSiki(i, mmMode) & " " & _
                                pubMonSuu(i, mmMode) & mmUnit & " " & _
                                pubAvrT(i, mmMode) & vbCrLf
            End If
        Next i

        With Fm_Main.LabelQues
            ' State is saved only when entering ranking view, so a repeated call does not
            ' overwrite what Sr_RankRe restores.
            If mmRankMode = False Then
                mmTxtAgn = .TextAlign
                mmQueTxt = .Text
                mmFntSize = .Font.Size
                mmFntName = .Font.Name
                .Font = New Font(mmFntName, 18.75)

                With Fm_Main
                    mmStatTxt = .LabelStat.Text
                    mmNumTxt = .LabelNum.Text
                    mmTxtTxt = .TextBox1.Text
                    .LabelStat.Text = ""
                    .LabelNum.Text = ""
                End With
            End If

            ' A zero top score means no data, shown as a centred message.
            If pubScore(0, mmMode) = 0 Then
                .TextAlign = ContentAlignment.MiddleCenter
                mmTxt = "ランキングデータがありません"
            Else
                .TextAlign = ContentAlignment.TopLeft
            End If

            .Text = mmTxt
        End With

        With Fm_Main
            .TextBox1.Text = .ComboBox1.Text & " ランキング"
        End With
    End Sub

    ''' <summary>
    ''' Saved by Sr_RankShow and read back by Sr_RankRe.
    ''' </summary>
    Private mmTxtAgn As ContentAlignment
    Private mmQueTxt As String = ""
    Private mmFntSize As Single
    Private mmFntName As String
    Private mmTxtTxt, mmStatTxt, mmNumTxt As String

    Public Sub Sr_RankRe()

        With Fm_Main
            With .LabelQues
                .TextAlign = mmTxtAgn
                .Font = New Font(mmFntName, mmFntSize)
                .Text = mmQueTxt
            End With
            .LabelStat.Text = mmStatTxt
            .LabelNum.Text = mmNumTxt
            .TextBox1.Text = mmTxtTxt
        End With
    End Sub

End Module
