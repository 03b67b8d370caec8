''' <summary>
''' Shares the title, font settings and stop flag, and runs Fm_Main.
''' </summary>
Module Md_Comn

    Public Const mmMainTitle As String = "暗算の特訓"
    Public Const mmFONTgt As String = "MS UI Gothic"
    Public Const mmFSize1 As Int32 = 28
    Public mmStoped As Boolean

    Public Sub main()


        Application.Run(Fm_Main)

    End Sub

End Module
