''' <summary>
''' A ranking's data: its ID (the session keeps ranking data by it) and its items, which the
''' paired questions (TTRankingQuestionInfo) refer to by item ID.
''' </summary>
Public Class TTRankingData
    Public ID As Guid = Guid.NewGuid()
    Public Items As New System.Collections.Generic.List(Of TTRankingItem)
End Class
