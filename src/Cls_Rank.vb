''' <summary>
''' Wraps one entry of the rank tables held in Md_Rank, picked by the pair pubNum and pubModeNum,
''' and keeps no data of its own. Every property getter reads and every setter writes Md_Rank at
''' that same (pubNum, pubModeNum) position, so both fields must be set before any property is used.
''' </summary>
Public Class Cls_Rank

    ' --------------------------------------------------------
    '         メンバー
    ' --------------------------------------------------------

    Public pubNum As Integer
    ''' <summary>
    ''' pubNum is always the first index and pubModeNum the second; both start at 0 until assigned.
    ''' </summary>
    Public pubModeNum As Integer

    ' --------------------------------------------------------
    '         プロパティ
    ' --------------------------------------------------------

    Public Property rank() As String
        Get
            rank = Md_Rank.pubRank(pubNum, pubModeNum)
        End Get
        Set(ByVal Value As String)
            ' The write goes straight to the shared module storage, so any other instance with the
            ' same two indices sees the new value at once.
            Md_Rank.pubRank(pubNum, pubModeNum) = Value
        End Set
    End Property

    Public Property Score() As Integer

        Get
            Score = Md_Rank.pubScore(pubNum, pubModeNum)
        End Get
        Set(ByVal Value As Integer)
            Md_Rank.pubScore(pubNum, pubModeNum) = Value
        End Set
    End Property

    Public Property KeTa() As Integer
        Get
            KeTa = Md_Rank.pubKeta(pubNum, pubModeNum)
        End Get
        Set(ByVal Value As Integer)
            Md_Rank.pubKeta(pubNum, pubModeNum) = Value
        End Set
    End Property

    Public Property MonSuu() As Integer
        Get
            MonSuu = Md_Rank.pubMonSuu(pubNum, pubModeNum)
        End Get
        Set(ByVal Value As Integer)
            Md_Rank.pubMonSuu(pubNum, pubModeNum) = Value
        End Set
    End Property

    Public Property Siki() As String
        Get
            Siki = Md_Rank.pubSiki(pubNum, pubModeNum)
        End Get
        Set(ByVal Value As String)
            Md_Rank.pubSiki(pubNum, pubModeNum) = Value
        End Set
    End Property

    ''' <summary>
    ''' This property is backed by pubAvrT, although its own name differs.
    ''' </summary>
    Public Property AvrTime() As Double
        Get
            AvrTime = Md_Rank.pubAvrT(pubNum, pubModeNum)
        End Get
        Set(ByVal Value As Double)
            Md_Rank.pubAvrT(pubNum, pubModeNum) = Value
        End Set
    End Property

End Class
