''' <summary>
''' Exercises the answer-tally collection and the per-participant grade entry through accessor
''' wrappers that let the code set and read non-public members. Sample builds four named counts (2,
''' 5, 1, 5) with a response total of 13, and the result-set tests reuse it. Graded builds metadata
''' with one attached grade entry whose score fields are set directly, and hands the metadata back
''' ByRef so each test can adjust it. The tests cover filtering into new result sets, sorting and
''' comparers, paging and top-N cuts, and text save and load, including a tab-separated older
''' format. They also cover grade arithmetic, overrides, GradeChanged events and the seat rules for
''' the instructor licence.
''' </summary>
Public Class ResultsTests
    Private Shared Function Sample() As TTResults_Accessor
        Dim a As TTResults_Accessor = TTResults_Accessor.AttachShadow(New TTResults())
        a.AddResult("A", New TTResult("A", 2))
        a.AddResult("b", New TTResult("b", 5))
        a.AddResult("C", New TTResult("C", 1))
        a.AddResult("d", New TTResult("d", 5))
        ' Responses equals the sum of the four counts (2+5+1+5), so any remainder shown as Others
        ' can be checked as 13 minus the selected counts.
        a.Responses = 13
        Return a
    End Function

    <Fact>
    Public Sub GeneratesResultsForAnswersWithAndWithoutOthers()
        Dim a As TTResults_Accessor = Sample()
        ' Lookup ignores case by default: "a" finds the 2 of "A", "d" finds 5, and "Z" has no
        ' entry and yields a row with count 0; the rows keep the requested spellings, not the
        ' stored ones.
        Dim g As TTResults = a.GenerateResultsFor(New String() {"a", "d", "Z"}, False)
        Assert.Equal(New String() {"a", "d", "Z"}, g.GetAnswers())
        Assert.Equal(New Double() {2, 5, 0}, g.GetCounts())
        Assert.Equal(13, g.Responses)
        ' With True an Others row is appended: 13 responses minus the 5 of "b" gives 8, which is
        ' also 2+1+5 of the unselected entries.
        Dim o As TTResults_Accessor = TTResults_Accessor.AttachShadow(a.GenerateResultsFor(New String() {"b"}, True))
        Assert.Equal(New String() {"b", TTResults.OthersName}, o.GetAnswers())
        Assert.Equal(New Double() {5, 8}, o.GetCounts())
        ' case sensitive: "a" no longer finds "A", so its count goes to Others
        a.IsCaseSensitive = True
        Assert.Null(a.ResultByName("a"))
        ' With the lookup failing, the whole 13 lands in Others.
        Assert.Equal(New Double() {0, 13}, a.GenerateResultsFor(New String() {"a"}, True).GetCounts())
    End Sub

    <Fact>
    Public Sub SortsByCountAndByName()
        Dim a As TTResults_Accessor = Sample()
        ' The two counts of 5 come first, then 2 and 1.
        a.SortByCount()
        Assert.Equal(New String() {"b", "d", "A", "C"}, a.GetAnswers())
        a.SortByName()
        ' Name order ignores case; an ordinal sort would put both capitals before "b".
        Assert.Equal(New String() {"A", "b", "C", "d"}, a.GetAnswers())
        Assert.Equal(5.0, a.Highest.Count)
        Assert.Equal("C", a.Lowest.Name)
        Dim cmp As New TTResult.TTResultComparer()
        ' After SortByName, index 2 is "C" (count 1) and index 0 is "A" (count 2); the nested
        ' comparer ranks "C" first.
        Assert.True(TTResult_Accessor.TTResultComparer.AttachShadow(cmp).Compare(a(2), a(0)) < 0)
        ' A real result sorts ahead of Nothing.
        Assert.True(TTResults_Accessor.CountSorter.AttachShadow(New TTResults.CountSorter()).Compare(a(2), Nothing) < 0)
        ' Index 3 is "d" and index 1 is "b", so name order puts "d" after "b".
        Assert.True(TTResults_Accessor.NameSorter.AttachShadow(New TTResults.NameSorter()).Compare(a(3), a(1)) > 0)
        Dim empty As TTResults_Accessor = TTResults_Accessor.AttachShadow(New TTResults())
        ' An empty set returns the shared EmptyResult instance for both Highest and Lowest, not
        ' Nothing.
        Assert.Same(TTResults_Accessor.EmptyResult, empty.Highest)
        Assert.Same(TTResults_Accessor.EmptyResult, empty.Lowest)
    End Sub

    <Fact>
    Public Sub CutsByOffsetAndTopResults()
        Dim a As TTResults_Accessor = Sample()
        ' Sample keeps insertion order A, b, C, d, so offset 1 with page size 2 takes "b" and "C",
        ' and the page records both numbers.
        Dim page As TTResults = a.FromOffset(1, 2)
        Assert.Equal(New String() {"b", "C"}, page.GetAnswers())
        Assert.Equal(1, page.Offset)
        Assert.Equal(2, page.PageSize)
        ' An offset past the end yields an empty page rather than an exception.
        Assert.Empty(a.FromOffset(9, 2).Results)
        Dim top As TTResults = a.ShowTopResults(2, True)
        ' The top two by count are "b" and "d"; Others gets the remaining 3, that is 2 from "A"
        ' plus 1 from "C".
        Assert.Equal(New String() {"b", "d", TTResults.OthersName}, top.GetAnswers())
        Assert.Equal(3.0, top.Result(2).Count)
        ' Asking for 9 of 4 entries gives just the 4, with no Others row.
        Assert.Equal(4, a.ShowTopResults(9, True).Results.Count)
        Assert.Equal(2, a.ShowTopResults(2, False).Results.Count)
        a.InsertResult("X", New TTResult(), 0)
        Assert.Equal("X", a(0).Name)
    End Sub

    <Fact>
    Public Sub SavesAndLoadsResults()
        Dim a As TTResults_Accessor = Sample()
        a.Title = "Q1"
        a.Mean = 2.5
        a(1).ValueType = TTValueType.Correct
        ' Title, mean, response total, names, counts and per-entry value types all survive the
        ' Save and Load round trip.
        Dim loaded As TTResults = TTResults_Accessor.Load(a.Save())
        Assert.Equal("Q1", loaded.Title)
        Assert.Equal(2.5, loaded.Mean)
        Assert.Equal(13, loaded.Responses)
        Assert.Equal(a.GetAnswers(), loaded.GetAnswers())
        Assert.Equal(a.GetCounts(), loaded.GetCounts())
        Assert.Equal(TTValueType.Correct, loaded.Result(1).ValueType)
        ' The older format is one name and count per line, tab-separated, lines split on line
        ' feed; counts parse as Double, so 1.5 keeps its fraction.
        Dim old As TTResults_Accessor = TTResults_Accessor.AttachShadow(TTResults_Accessor.Load("Yes" & vbTab & "3" & vbLf & "No" & vbTab & "1.5"))
        Assert.Equal(New Double() {3, 1.5}, old.GetCounts())
        Assert.Empty(TTResults_Accessor.Load("").Results)
        ' A line with no tab-separated count is rejected with FormatException.
        Assert.Throws(Of FormatException)(Sub() old.InternalLoadOldFormat("no count"))
        Dim copy As New TTResults()
        a.CopyTo(copy)
        Assert.Equal("Q1", copy.Title)
        ' CopyTo copies the header fields and gives the target its own result objects.
        Assert.NotSame(a(0), copy.Result(0))
    End Sub

    ''' <summary>A metadata worth 10 points (+2 for answering half of 4 questions) with one entry that scored 6 on 2 responses.</summary>
    Private Shared Function Graded(ByRef md As TTSessionMetaData) As TTGradeEntry_Accessor
        ' With 4 questions and a 50 % threshold, 2 responses answer half, which earns the full 2
        ' participation points on top of the calculated 6.
        md = New TTSessionMetaData()
        Dim m As TTSessionMetaData_Accessor = TTSessionMetaData_Accessor.AttachShadow(md)
        m.QuestionCount = 4
        m.PerformancePoints = 10
        m.ParticipationPoints = 2
        m.ParticipationThreshold = 50
        Dim g As New TTGradeEntry()
        g.ParticipantID = "p1"
        m.AddGradeEntry(g)
        Dim a As TTGradeEntry_Accessor = TTGradeEntry_Accessor.AttachShadow(g)
        a._calculatedScore = 6
        a._responseCount = 2
        Return a
    End Function

    <Fact>
    Public Sub GradeEntryAppliesOverridesAndRaisesGradeChanged()
        Dim md As TTSessionMetaData = Nothing
        Dim a As TTGradeEntry_Accessor = Graded(md)
        md.RepositoryGUID = Guid.NewGuid()
        Dim raised As New List(Of Guid)
        ' GradeChanged passes the metadata's repository GUID, set just above, as its first
        ' argument.
        AddHandler CType(a.Target, TTGradeEntry).GradeChanged, Sub(id, e) raised.Add(id)
        Assert.Equal(2.0, a.ParticipationPoints)
        ' Total is score plus participation: 6 + 2 = 8.
        Assert.Equal(8.0, a.Total)
        a.SetPointOverride(9)
        Assert.True(a.IsOverriden)
        ' The override replaces Score, while CalculatedScore keeps 6.
        Assert.Equal(9.0, a.Score)
        Assert.Equal(6.0, a.CalculatedScore)
        a.OverrideParticipationPoints(0.5)
        ' 9 overridden points plus 0.5 overridden participation give 9.5.
        Assert.Equal(9.5, a.Total)
        a.UnsetPointOverride()
        a.UnsetOverrideParticipationPoints()
        Assert.False(a.IsOverriden Or a.IsParticipationOverriden)
        Assert.Equal(8.0, a.Total)
        ' Each of the two overrides and two unsets raised GradeChanged once.
        Assert.Equal(4, raised.Count)
        Assert.All(raised, Sub(id) Assert.Equal(md.RepositoryGUID, id))
        ' below the threshold (1 of 4 answered = 25 %) no participation points
        a._responseCount = 1
        ' Half answered earned the points above, so the threshold is met at exactly 50 %.
        Assert.Equal(0.0, a.CalculatedParticipationPoints)
    End Sub

    <Fact>
    Public Sub GradeIsShownAndUploadedOnlyWithASeat()
        Dim md As TTSessionMetaData = Nothing
        Dim a As TTGradeEntry_Accessor = Graded(md)
        Dim m As TTSessionMetaData_Accessor = TTSessionMetaData_Accessor.AttachShadow(md)
        Assert.True(a.HasScore)
        Assert.False(a.IsLicensedInSession)
        Assert.False(a.DoShowGrade)
        ' Without a seat nothing is shown or queued for upload, even though a score exists.
        Assert.False(a.NeedsUploaded)
        ' no seats: asking for the instructor's licence is refused
        a.UseInstructorLicense = True
        Assert.False(a.UseInstructorLicense)
        m.InstructorSeatCount = 1
        a.UseInstructorLicense = True
        ' With one seat the request is granted, so the grade becomes visible and due for upload.
        Assert.True(a.DoShowGrade)
        Assert.True(a.NeedsUploaded)
        a.UploadedScore = 8
        ' Once UploadedScore is set to 8, equal to the total, nothing is pending.
        Assert.False(a.NeedsUploaded)
        Dim second As New TTGradeEntry()
        second.ParticipantID = "p2"
        m.AddGradeEntry(second)
        Dim b As TTGradeEntry_Accessor = TTGradeEntry_Accessor.AttachShadow(second)
        b.UseInstructorLicense = True
        ' The single seat is held by the first entry, so the second request is refused.
        Assert.False(b.IsLicensedInSession)
        ' the seat comes free when its entry is removed, and goes to the next one asking
        m.RemoveGradeEntry(CType(a.Target, TTGradeEntry))
        Assert.False(a.UseInstructorLicense)
        b.UseInstructorLicense = True
        Assert.True(b.IsLicensedInSession)
        ' lowering the seat count takes the seat back
        m.InstructorSeatCount = 0
        Assert.False(b.IsLicensedInSession)
    End Sub

    <Fact>
    Public Sub GradeEntrySavesAndLoads()
        Dim md As TTSessionMetaData = Nothing
        Dim a As TTGradeEntry_Accessor = Graded(md)
        a.AssignedDevice = "D1"
        a.DeviceFirstName = "Ann"
        a.SetPointOverride(7)
        a.UploadedScore = 3
        Dim sb As New System.Text.StringBuilder()
        Dim w As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(sb)
        a.Save(w)
        w.Flush()
        Dim loaded As TTGradeEntry_Accessor = TTGradeEntry_Accessor.AttachShadow(New TTGradeEntry())
        loaded.Load(System.Xml.XmlReader.Create(New IO.StringReader(sb.ToString())))
        Assert.Equal("p1", loaded.ParticipantID)
        Assert.Equal("D1", loaded.AssignedDevice)
        Assert.Equal("Ann", loaded.DeviceFirstName)
        ' Score reads the override 7 while CalculatedScore keeps 6, so both values were written
        ' separately.
        Assert.Equal(6.0, loaded.CalculatedScore)
        Assert.Equal(7.0, loaded.Score)
        Assert.Equal(2, loaded.ResponseCount)
        Assert.Equal(3.0, loaded.UploadedScore.Value)
        Assert.False(loaded.IsParticipationOverriden)
        Assert.False(loaded.IsLicensedInSession)
    End Sub
    <Fact>
    Public Sub SeatsGoToMasterListParticipantsWithoutTheirOwnLicence()
        Dim list As New TTParticipantList()
        Dim own As TTParticipant = list.AddParticipant()
        own.Value(TTParticipantList.ACTIVE_LICENSE) = "true"
        Dim seated As TTParticipant = list.AddParticipant()
        Dim md As New TTSessionMetaData()
        Dim m As TTSessionMetaData_Accessor = TTSessionMetaData_Accessor.AttachShadow(md)
        Dim eOwn As TTGradeEntry = m.AddGradeEntry(own)
        Dim eSeated As TTGradeEntry = m.AddGradeEntry(seated)
        Dim offList As New TTGradeEntry()
        offList.ParticipantID = "nobody"
        m.AddGradeEntry(offList)
        ' With one seat, the participant carrying ACTIVE_LICENSE is licensed on its own and takes
        ' no seat, the other roster participant gets the seat, and the entry whose ID is on no
        ' roster gets nothing.
        m.AllocateInstructorSeats(list, 1)
        Assert.True(eOwn.IsLicensedInSession)
        Assert.False(eOwn.UseInstructorLicense)
        Assert.True(eSeated.UseInstructorLicense)
        Assert.False(offList.IsLicensedInSession)
        Assert.Equal(1, md.instructorSeatList.Count)
    End Sub
End Class
