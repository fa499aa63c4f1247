' Tests the session library's value types and event classes: attendance polls, question-type
' counts, ranking items and question infos, standards, and session and participant events. Three
' private helpers keep each test short. Written runs a save callback against a writer with no XML
' declaration and returns the text, Reader wraps text for loading, and Params builds an event's
' parameter list. Most tests either save an object, load it into a new one and compare fields, or
' build events through the Create factories and check their descriptions, messages and sort order.
Imports System.IO
Imports System.Xml
Imports System.Collections.Generic
Imports Lorvonia.TTSessionLibrary.TTEvents

Public Class ValueAndEventTests
    ''' <summary>
    ''' Leaving out the XML declaration makes the output start at the root element, so the
    ''' StartsWith and exact-string checks can match it.
    ''' </summary>
    Private Shared Function Written(ByVal save As Action(Of XmlWriter)) As String
        Dim sb As New System.Text.StringBuilder()
        Using w As XmlWriter = XmlWriter.Create(sb, New XmlWriterSettings With {.OmitXmlDeclaration = True})
            save(w)
        End Using
        Return sb.ToString()
    End Function
    Private Shared Function Reader(ByVal xml As String) As XmlReader
        Return XmlReader.Create(New StringReader(xml))
    End Function
    Private Shared Function Params(ByVal ParamArray values() As String) As List(Of String)
        Return New List(Of String)(values)
    End Function

    <Fact>
    Public Sub AttendancePollClosesOnceAndSavesAndLoads()
        ' ClosePolling returns True only the first time, and a second call leaves EndTime
        ' unchanged.
        Dim poll = TTAttendance_Accessor.AttachShadow(New TTAttendance(Nothing))
        poll.Name = "Monday"
        Assert.True(poll.ClosePolling())
        Dim ended As Date = poll.EndTime
        Assert.False(poll.ClosePolling())
        Assert.Equal(ended, poll.EndTime)
        ' The saved root element is AttendancePoll. Loading it into a new poll restores Id, Name,
        ' StartTime and EndTime.
        Dim xml = Written(Sub(x) poll.Save(x))
        Assert.StartsWith("<AttendancePoll ", xml)
        Dim copy = TTAttendance_Accessor.AttachShadow(New TTAttendance(Nothing))
        copy.Load(Reader(xml))
        Assert.Equal(poll.Id, copy.Id)
        Assert.Equal("Monday", copy.Name)
        Assert.Equal(poll.StartTime, copy.StartTime)
        Assert.Equal(ended, copy.EndTime)
        ' An open poll writes no EndTime and loads back open.
        Dim open = TTAttendance_Accessor.AttachShadow(New TTAttendance(Nothing))
        Dim openXml = Written(Sub(x) open.Save(x))
        Assert.DoesNotContain("EndTime", openXml)
        ' The copy was closed before this load. Loading open XML resets its EndTime to
        ' Date.MinValue, so Load replaces earlier state, and the poll can then close again.
        copy.Load(Reader(openXml))
        Assert.Equal(Date.MinValue, copy.EndTime)
        Assert.True(copy.ClosePolling())
    End Sub

    <Fact>
    Public Sub AttendanceRecordsWhoAttendedThroughTheSession()
        Dim session As New TTSession()
        Dim people As New List(Of TTParticipant)
        For Each id As String In {"D1", "D2", "D3"}
            ' The poll's indexer finds participants by DeviceID, so each participant gets one of
            ' D1, D2 and D3.
            Dim p As TTParticipant = session.ParticipantList.AddParticipant()
            p.DeviceID = id
            people.Add(p)
        Next
        Dim poll = TTAttendance_Accessor.AttachShadow(session.AddAttendance())
        ' Marking a device records attendance, and a later False for D3 replaces its earlier True.
        ' D2 is never marked present, so no responder is created for it.
        poll("D1") = True
        poll("D3") = True
        poll("D3") = False
        poll("D2") = False ' no responder is made to record an absence
        Assert.True(poll("D1"))
        Assert.False(poll("D2"))
        Assert.Null(session.Responder("D2"))
        Assert.False(poll("D3"))
        ' Only D1 is left present. D2, never marked, and D3, turned back to False, are both listed
        ' as absent, in participant order.
        Assert.Equal({people(0)}, poll.Attendees)
        Assert.Equal({people(1), people(2)}, poll.Absentees)
        ' Each poll keeps its own record; cancelling takes the poll's attendance back and ends it.
        Dim other = TTAttendance_Accessor.AttachShadow(session.AddAttendance())
        other("D3") = True
        Assert.False(other("D1"))
        ' The second poll was made before the cancel, and its entry for D3 is unaffected. After
        ' the cancel, ClosePolling returns False on the cancelled poll.
        poll.Cancel()
        Assert.False(poll("D1"))
        Assert.Empty(poll.Attendees)
        Assert.False(poll.ClosePolling())
        Assert.True(other("D3"))
    End Sub

    <Fact>
    Public Sub QuestionTypeCountsCountByTypeAndNumberSkipped()
        ' Each AddAccepted or AddSkipped call numbers one question in order, 1 to 5. The indexer
        ' joins a type's skipped question numbers with ", ". HotSpot was skipped as questions 2
        ' and 4 and gives "2, 4". Essay gives "5", and Numeric, never added, gives "".
        ' _questionCount counts accepted and skipped questions together, so it is 5.
        Dim counts = QuestionTypeCounts_Accessor.AttachShadow(New QuestionTypeCounts())
        counts.AddAccepted(TTQuestionType.SingleResponse)
        counts.AddSkipped(TTQuestionType.HotSpot)
        counts.AddAccepted(TTQuestionType.SingleResponse)
        counts.AddSkipped(TTQuestionType.HotSpot)
        counts.AddSkipped(TTQuestionType.Essay)
        Assert.Equal(2, counts.AllAccepted)
        Assert.Equal(3, counts.AllSkipped)
        Assert.Equal(2, counts.Accepted(TTQuestionType.SingleResponse))
        Assert.Equal(2, counts.Skipped(TTQuestionType.HotSpot))
        Assert.Equal("2, 4", counts(TTQuestionType.HotSpot))
        Assert.Equal("5", counts(TTQuestionType.Essay))
        Assert.Equal("", counts(TTQuestionType.Numeric))
        Assert.Equal(5, counts._questionCount)
    End Sub

    <Fact>
    Public Sub RankingItemsAndQuestionsRoundTrip()
        ' SaveText and LoadText keep list order, ID, Name and fractional or negative X/Y/Z values.
        ' Empty text loads as an empty list.
        Dim a As New TTRankingItem With {.ID = Guid.NewGuid(), .Name = "Alpha", .X = 1.5, .Y = -2, .Z = 0.25}
        Dim b As New TTRankingItem With {.ID = Guid.NewGuid(), .Name = "Beta"}
        Dim items As New List(Of TTRankingItem) From {a, b}
        Dim text As String = TTRankingItem_Accessor.SaveText(items)
        Dim back = TTRankingItem_Accessor.LoadText(text)
        Assert.Equal(2, back.Count)
        Assert.Equal(a.ID, back(0).ID)
        Assert.Equal("Alpha", back(0).Name)
        Assert.Equal(New Double() {1.5, -2, 0.25}, New Double() {back(0).X, back(0).Y, back(0).Z})
        Assert.Empty(TTRankingItem_Accessor.LoadText(""))

        Dim data As New TTRankingData()
        data.Items.AddRange(items)
        Dim missing As Guid = Guid.NewGuid()
        Dim infos As New List(Of TTRankingQuestionInfo) From {
            New TTRankingQuestionInfo With {.GUID = "q1", .Criteria = 2, .FirstItem = a, .SecondItem = b},
            New TTRankingQuestionInfo With {.GUID = "q2", .FirstItem = New TTRankingItem With {.ID = missing}}}
        Dim xml = Written(Sub(w) TTRankingQuestionInfo_Accessor.Save(w, infos))
        ' Load matches each saved item ID against data.Items and returns those same instances, so
        ' the infos share items with the ranking data.
        Dim loaded = TTRankingQuestionInfo_Accessor.Load(Reader(xml), data)
        Assert.Equal("q1", loaded(0).GUID)
        Assert.Equal(2, loaded(0).Criteria)
        Assert.Same(a, loaded(0).FirstItem)
        Assert.Same(b, loaded(0).SecondItem)
        ' An item the data lacks keeps its ID; an absent second item stays Nothing.
        Assert.Equal(missing, loaded(1).FirstItem.ID)
        Assert.Null(loaded(1).SecondItem)
    End Sub

    <Fact>
    Public Sub StandardsAreEqualBySourceAndId()
        ' Equality compares Source and ID, and the ID comparison ignores case ("MA.1" against
        ' "ma.1"). State and Text are not compared. Equal standards must also give equal hash
        ' codes.
        Dim s1 As New TTStandard With {.Source = TTStandard.AcademicBenchmarks, .ID = "MA.1", .State = "OH", .Text = "Counting"}
        Dim s2 As New TTStandard With {.Source = "academicbenchmarks", .ID = "ma.1", .Text = "Other"}
        Dim custom As New TTStandard With {.Source = TTStandard.Custom, .ID = "MA.1"}
        Dim acc = TTStandard_Accessor.AttachShadow(s1)
        Assert.True(acc.Equals(s2))
        Assert.True(TTStandard_Accessor.op_Equality(s1, s2))
        Assert.True(TTStandard_Accessor.op_Inequality(s1, custom))
        ' Comparing against Nothing is False, two Nothing values compare equal, and Nothing
        ' against a value is not equal.
        Assert.False(acc.Equals(CType(Nothing, TTStandard)))
        Assert.True(TTStandard_Accessor.op_Equality(Nothing, Nothing))
        Assert.False(TTStandard_Accessor.op_Equality(Nothing, s1))
        Assert.Equal(s1.GetHashCode(), s2.GetHashCode())
    End Sub

    <Fact>
    Public Sub EventsDescribeWhatHappened()
        Dim t As New Date(2026, 3, 1, 9, 30, 0)
        ' Create picks the subclass from the event type and parses its parameters. Here "3"
        ' becomes the integer index and the second parameter becomes the poll name.
        Dim closeEvt = AttendanceCloseEvent_Accessor.AttachShadow(
            TTSessionEvent.Create(TTSessionEvent.SessionEventType.ATTENDANCE_CLOSED, Params("3", "Roll call"), t))
        Assert.Equal(3, closeEvt._index)
        Assert.Equal("Roll call", closeEvt._attendanceName)
        Assert.Equal("Attendance poll 3 (Roll call) closed", closeEvt.GetDescription())
        ' With only the device parameter given, the text after the colon is empty.
        Dim bad = BadResponseEvent_Accessor.AttachShadow(TTSessionEvent.Create(TTSessionEvent.SessionEventType.BAD_RESPONSE, Params("D1"), t))
        Assert.Equal("Invalid response from device D1: ", bad.GetDescription())
        Dim joined = JoinedSessionEvent_Accessor.AttachShadow(
            TTParticipantEvent.Create(TTParticipantEvent.ParticipantEventType.JOINED_SESSION, "A1B2", Params("Phone", "2.1", "14"), t))
        Assert.Equal("A1B2 joined the session (Phone, app 2.1, OS 14)", joined.GetDescription())
        ' Once a first and last name are set, the full name replaces the device ID in the
        ' description.
        joined.FirstName = "Ada" : joined.LastName = "Lovelace"
        Assert.Equal("Ada Lovelace", joined.ParticipantName)
        Assert.StartsWith("Ada Lovelace joined", joined.GetDescription())
        ' A type outside the enum becomes an unknown event that keeps its parameters.
        Dim unknown = TTSessionEvent.Create(CType(99, TTSessionEvent.SessionEventType), Params("x", "y"), t)
        Assert.IsType(Of UnknownSessionEvent)(unknown)
        Assert.Equal("Unknown session event 99: x, y", unknown.GetDescription())
    End Sub

    <Fact>
    Public Sub EventsSaveAndLoadBack()
        ' A UTC time makes the Date attribute end in Z, so the exact saved string can be checked.
        Dim t As New Date(2026, 3, 1, 9, 30, 15, DateTimeKind.Utc)
        Dim evt = TTSessionEvent_Accessor.AttachShadow(TTSessionEvent.Create(TTSessionEvent.SessionEventType.SLIDESHOW_STARTED, Params("Intro.pptx"), t))
        Dim xml = Written(Sub(x) evt.Save(x))
        Assert.Equal("<Event EventType=""SLIDESHOW_STARTED"" Date=""2026-03-01T09:30:15Z""><Parameters><Parameter>Intro.pptx</Parameter></Parameters></Event>", xml)
        ' Load is shared and is called by reflection. It picks the subclass from the saved
        ' EventType name and restores the timestamp and parameters.
        Dim back = CType(TTSessionEvent_Accessor.ShadowedType.InvokeStatic("Load", New Type() {GetType(XmlReader)}, New Object() {Reader(xml)}), ITTEvent)
        Assert.IsType(Of SlideShowStartedEvent)(back)
        Assert.Equal(t, back.TimeStamp)
        Assert.Equal(evt.GetDescription(), back.GetDescription())

        Dim pe = TTParticipantEvent.Create(TTParticipantEvent.ParticipantEventType.SUBMITTED_TEST, "D7", Params("B"), t)
        Dim pXml = Written(Sub(x) pe.Save(x))
        ' The participant form of Load also restores the device ID and the version-code parameter.
        Dim pBack = CType(TTParticipantEvent_Accessor.ShadowedType.InvokeStatic("Load", New Type() {GetType(XmlReader)}, New Object() {Reader(pXml)}), TTParticipantEvent)
        Assert.IsType(Of SubmittedTestEvent)(pBack)
        Assert.Equal("D7", pBack.DeviceID)
        Assert.Equal("B", SubmittedTestEvent_Accessor.AttachShadow(pBack)._versionCode)
        ' An event type name the enum does not know loads as an unknown event.
        Dim odd = CType(TTParticipantEvent_Accessor.ShadowedType.InvokeStatic("Load", New Type() {GetType(XmlReader)},
            New Object() {Reader(pXml.Replace("SUBMITTED_TEST", "FUTURE_EVENT"))}), ITTEvent)
        Assert.IsType(Of UnknownParticipantEvent)(odd)
        ' The unknown event still keeps the parameter list it loaded.
        Assert.Equal(New List(Of String) From {"B"}, UnknownParticipantEvent_Accessor.AttachShadow(odd)._parameterList)
    End Sub

    <Fact>
    Public Sub EventsMakeMessages()
        Dim t As New Date(2026, 3, 1, 14, 5, 9)
        ' A Nothing parameter list is accepted for an event that takes no parameters.
        Dim left = ExitedApplicationEvent_Accessor.AttachShadow(
            TTParticipantEvent.Create(TTParticipantEvent.ParticipantEventType.EXITED_APPLICATION, "D9", Nothing, t))
        ' The message takes the device ID, the event type's enum name and the timestamp. Its text
        ' shows the time in 24-hour form, 14:05:09.
        Dim m As TTMessage = left.CreateEventMessage()
        Assert.Equal("D9", m.SourceDeviceID)
        Assert.Equal("EXITED_APPLICATION", m.MessageType)
        Assert.Equal("D9 left the application at 14:05:09", m.Message)
        Assert.Equal(t, m.Time)
        Dim joined = TTParticipantEvent_Accessor.AttachShadow(
            TTParticipantEvent.Create(TTParticipantEvent.ParticipantEventType.JOINED_TEST, "D9", Params("A"), t))
        Assert.Equal("D9 joined test version A", joined.CreateEventMessage().Message)
        Dim viewed = TTSessionEvent_Accessor.AttachShadow(TTSessionEvent.Create(TTSessionEvent.SessionEventType.SLIDE_VIEWED, Params("4"), t))
        Dim sm As TTMessage = viewed.CreateEventMessage()
        ' Session events have no source device, so SourceDeviceID is an empty string.
        Assert.Equal("", sm.SourceDeviceID)
        Assert.Equal("Slide 4 viewed", sm.Message)
    End Sub

    <Fact>
    Public Sub EventsSortByTimeStamp()
        Dim t As New Date(2026, 3, 1)
        Dim s As New List(Of TTSessionEvent)
        ' Events are added out of order (5, 1, 3 minutes), and the comparer sorts them ascending
        ' by TimeStamp.
        For Each minutes In {5, 1, 3}
            s.Add(CType(TTSessionEvent.Create(TTSessionEvent.SessionEventType.TEST_STARTED, Params("T" & minutes), t.AddMinutes(minutes)), TTSessionEvent))
        Next
        s.Sort(TTSessionEvent_Accessor.TTSessionEventComparer.AttachShadow(New TTSessionEvent.TTSessionEventComparer()))
        Assert.Equal({"Test started: T1", "Test started: T3", "Test started: T5"}, s.Select(Function(e) e.GetDescription()))
        Dim pc = TTParticipantEvent_Accessor.TTParticipantEventComparer.AttachShadow(New TTParticipantEvent.TTParticipantEventComparer())
        Dim early = CType(TTParticipantEvent.Create(TTParticipantEvent.ParticipantEventType.CLEARED_TEST, "D", Nothing, t), TTParticipantEvent)
        Dim late = CType(TTParticipantEvent.Create(TTParticipantEvent.ParticipantEventType.RECOVERED_TEST, "D", Nothing, t.AddSeconds(1)), TTParticipantEvent)
        ' The participant comparer orders by timestamp, returns 0 for the same event, and sorts
        ' Nothing before any event.
        Assert.True(pc.Compare(early, late) < 0)
        Assert.True(pc.Compare(late, early) > 0)
        Assert.Equal(0, pc.Compare(early, early))
        Assert.True(pc.Compare(Nothing, early) < 0)
    End Sub
End Class
