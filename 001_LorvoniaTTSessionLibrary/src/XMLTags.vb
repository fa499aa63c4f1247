' Collects the XML tag names for session data as Shared ReadOnly strings on one Friend class, so
' that code in this assembly can refer to a field instead of repeating a literal. The class has no
' methods and no state beyond these fields, so there is no call order to keep. Several fields hold
' the same text under different names. A few others differ from another field only in letter case.
' XML names are case-sensitive, so the field chosen decides exactly which spelling is written or
' matched.
Option Explicit On

''' <summary>
''' The fields are ReadOnly rather than Const, so their values are read from this class at run time
''' and are not copied into calling code. For that reason they cannot be used where a constant
''' expression is required, such as a Const declaration or an attribute argument.
''' </summary>
Friend Class XMLTags

    Friend Shared ReadOnly kSession As String = "Session"
    Friend Shared ReadOnly kProperties As String = "Properties"

    Friend Shared ReadOnly kQuestionList As String = "QuestionList"

    ''' <summary>
    ''' "Questions", "QuestionList" and "Question" (kQuestion) are three distinct texts that differ
    ''' only in their endings. Picking the wrong field does not fail to compile; it just targets a
    ''' different tag.
    ''' </summary>
    Friend Shared ReadOnly kQuestions As String = "Questions"
    Friend Shared ReadOnly kRationales As String = "Rationales"
    Friend Shared ReadOnly kVersions As String = "Versions"
    Friend Shared ReadOnly kParticipantList As String = "ParticipantList"
    Friend Shared ReadOnly kEvents As String = "Events"
    ''' <summary>
    ''' The text ends in "Datas" with a trailing s, while kRankingData further down is "RankingData"
    ''' without it. The two never match each other.
    ''' </summary>
    Friend Shared ReadOnly kRankingDatas As String = "RankingDatas"
    Friend Shared ReadOnly kFeedback As String = "Feedback"
    Friend Shared ReadOnly kResponders As String = "Responders"
    ''' <summary>
    ''' "GUID" is all capitals, as are kRepollGUID, kQuestionListGUID and kQuestionGUID, but
    ''' kNarrativeGuid is "Guid". Because XML matching is case-sensitive, these spellings are not
    ''' interchangeable.
    ''' </summary>
    Friend Shared ReadOnly kGUID As String = "GUID"
    Friend Shared ReadOnly kSourceID As String = "SourceID"
    ''' <summary>
    ''' "CreationDate" is separate from kCreated ("Created") and kDateCreated ("DateCreated"). Each
    ''' of the three names a different tag, so swapping one for another reads or writes a different
    ''' tag.
    ''' </summary>
    Friend Shared ReadOnly kCreationDate As String = "CreationDate"
    Friend Shared ReadOnly kTTXMLVersion As String = "TTXMLVersion"

    Friend Shared ReadOnly kProduct As String = "Product"
    Friend Shared ReadOnly kProductVersion As String = "ProductVersion"
    Friend Shared ReadOnly kOS As String = "OS"

    Friend Shared ReadOnly kAnonymous As String = "Anonymous"

    Friend Shared ReadOnly kSimulated As String = "Simulated"

    Friend Shared ReadOnly kMerged As String = "Merged"

    Friend Shared ReadOnly kSeatCount As String = "SeatCount"

    'New version tags
    Friend Shared ReadOnly kVersion As String = "Version"
    ''' <summary>
    ''' The text is only the bare word "Code". The Version part exists only in the field name, so
    ''' searching the data for "VersionCode" finds nothing.
    ''' </summary>
    Friend Shared ReadOnly kVersionCode As String = "Code"
    ''' <summary>
    ''' This holds the same text as kQuestion, so a lookup through either field matches elements
    ''' written through the other.
    ''' </summary>
    Friend Shared ReadOnly kVersionQuestion As String = "Question"               'obsolete by Version 6.2
    ''' <summary>
    ''' The text is "ID" in capitals, unlike the "Id" ending of kUserId, kParticipantId and kTestId.
    ''' It also carries no Question prefix, even though the field name has one.
    ''' </summary>
    Friend Shared ReadOnly kQuestionID As String = "ID"

    'Question tags:
    Friend Shared ReadOnly kAnswerMap As String = "AnswerMap"
    Friend Shared ReadOnly kAnswer As String = "Answer"

    'Normal session events tags
    Friend Shared ReadOnly kEvent As String = "Event"
    Friend Shared ReadOnly kDescription As String = "Description"
    Friend Shared ReadOnly kDate As String = "Date"
    Friend Shared ReadOnly kTime As String = "Time"

    ''' <summary>
    ''' These upper-case fields hold the same kind of string as the k-prefixed ones. The naming
    ''' style has no effect on how they are read or used.
    ''' </summary>
    Friend Shared ReadOnly SESSION_EVENTS As String = "SessionEvents"
    Friend Shared ReadOnly EVENT_TYPE As String = "EventType"
    Friend Shared ReadOnly PARAMETERS As String = "Parameters"
    Friend Shared ReadOnly PARAMETER As String = "Parameter"

    Friend Shared ReadOnly PARTICIPANT_EVENTS As String = "ParticipantEvents"

    Friend Shared ReadOnly ATTENDANCE_POLL As String = "AttendancePoll"

    Friend Shared ReadOnly ATTENDANCE_TAG As String = "AttendanceTag"

    Friend Shared ReadOnly kUserFeedback As String = "UserFeedback"

    'The device id is used by Interpoll.  Also should be used under UserFeedback
    Friend Shared ReadOnly kDeviceID As String = "DeviceID"

    'Used under UserFeedback and by TTK messages (above and below)
    Friend Shared ReadOnly kMessage As String = "Message"

    'used for TTK messaging
    Friend Shared ReadOnly MESSAGES As String = "Messages"
    Friend Shared ReadOnly MESSAGE_TYPE As String = "MessageType"
    Friend Shared ReadOnly SOURCE_DEVICE_ID As String = "SourceDeviceID"
    Friend Shared ReadOnly RECIPIENT_DEVICE_ID As String = "RecipientDeviceID"

    'New repoll tags
    Friend Shared ReadOnly kRepollGUID As String = "RepollGUID"
    Friend Shared ReadOnly kReadOnly As String = "ReadOnly"

    'SlideTemplate Tags
    Friend Shared ReadOnly kQuestionText As String = "QuestionText"
    Friend Shared ReadOnly kQuestionHTML As String = "QuestionHTML"
    Friend Shared ReadOnly kRationaleText As String = "RationaleText"
    Friend Shared ReadOnly kRationaleHTML As String = "RationaleHTML"
    Friend Shared ReadOnly kStartTime As String = "StartTime"
    Friend Shared ReadOnly kEndTime As String = "EndTime"
    Friend Shared ReadOnly kElapsedTime As String = "ElapsedTime"
    ''' <summary>
    ''' "CountdownTime" differs by one final letter from kCountdownTimer ("CountdownTimer") further
    ''' down. The two are separate tags.
    ''' </summary>
    Friend Shared ReadOnly kCountdownTime As String = "CountdownTime"
    Friend Shared ReadOnly kFirstResponseOnly As String = "FirstResponseOnly"
    Friend Shared ReadOnly kShowResults As String = "ShowResults"
    Friend Shared ReadOnly kResponseGrid As String = "ResponseGrid"
    Friend Shared ReadOnly kMultiChoice As String = "MultiChoice"
    Friend Shared ReadOnly kCorrectValue As String = "CorrectValue"
    Friend Shared ReadOnly kIncorrectValue As String = "IncorrectValue"
    Friend Shared ReadOnly kResponseLimit As String = "ResponseLimit"
    Friend Shared ReadOnly kAllowDuplicates As String = "AllowDuplicates"
    Friend Shared ReadOnly kAllOrNothingScoring As String = "AllOrNothingScoring"
    Friend Shared ReadOnly kBulletStyle As String = "BulletStyle"
    Friend Shared ReadOnly kCorrectAnswerIndicator As String = "CorrectAnswerIndicator"
    Friend Shared ReadOnly kSpeedScoring As String = "SpeedScoring"
    Friend Shared ReadOnly kPicture As String = "Picture"
    Friend Shared ReadOnly kDemographic As String = "Demographic"
    Friend Shared ReadOnly kTeam As String = "Team"
    Friend Shared ReadOnly kGroupName As String = "GroupName"
    Friend Shared ReadOnly kTrueFalse As String = "TrueFalse"
    Friend Shared ReadOnly kIncludeInParticipantList As String = "IncludeInParticipantList"
    Friend Shared ReadOnly kAnswers As String = "Answers"
    Friend Shared ReadOnly kAnswerText As String = "AnswerText"
    Friend Shared ReadOnly kAnswerHTML As String = "AnswerHTML"
    Friend Shared ReadOnly kValueType As String = "ValueType"
    Friend Shared ReadOnly kManualValue As String = "ManualValue"
    Friend Shared ReadOnly kRecordHistory As String = "RecordHistory"
    Friend Shared ReadOnly kEssay As String = "Essay"
    Friend Shared ReadOnly kPriorityRanking As String = "PriorityRanking"
    Friend Shared ReadOnly kResponseWeights As String = "ResponseWeights"
    Friend Shared ReadOnly kWeight As String = "Weight"
    Friend Shared ReadOnly kM2M As String = "M2M"
    Friend Shared ReadOnly kPeriodLength As String = "PeriodLength"
    Friend Shared ReadOnly kPeriodCount As String = "PeriodCount"
    Friend Shared ReadOnly kM2MData As String = "M2MData"
    Friend Shared ReadOnly kTags As String = "Tags"
    Friend Shared ReadOnly kTag As String = "Tag"
    Friend Shared ReadOnly kName As String = "Name"
    Friend Shared ReadOnly kHotSpot As String = "HotSpot"
    Friend Shared ReadOnly kHotSpotImage As String = "HotSpotImage"
    Friend Shared ReadOnly kWidth As String = "Width"
    Friend Shared ReadOnly kHeight As String = "Height"
    Friend Shared ReadOnly kAreas As String = "Areas"
    Friend Shared ReadOnly kGroup As String = "Group"
    Friend Shared ReadOnly kShapes As String = "Shapes"
    Friend Shared ReadOnly kRectangle As String = "Rectangle"
    Friend Shared ReadOnly kLeft As String = "Left"
    Friend Shared ReadOnly kTop As String = "Top"
    Friend Shared ReadOnly kRight As String = "Right"
    Friend Shared ReadOnly kBottom As String = "Bottom"
    Friend Shared ReadOnly kShortAnswer As String = "ShortAnswer"
    Friend Shared ReadOnly kKeywordValueType As String = "KeywordValueType"
    Friend Shared ReadOnly kCaseSensitive As String = "CaseSensitive"
    Friend Shared ReadOnly kWordCloud As String = "WordCloud"
    Friend Shared ReadOnly kKeywords As String = "Keywords"
    Friend Shared ReadOnly kKeyword As String = "Keyword"
    Friend Shared ReadOnly kNumeric As String = "Numeric"
    Friend Shared ReadOnly kAcceptableValue As String = "AcceptableValue"
    Friend Shared ReadOnly kMinValue As String = "MinValue"
    Friend Shared ReadOnly kMaxValue As String = "MaxValue"
    Friend Shared ReadOnly kNumericValueType As String = "NumericValueType"
    Friend Shared ReadOnly kMatching As String = "Matching"
    Friend Shared ReadOnly kMatches As String = "Matches"
    Friend Shared ReadOnly kMatch As String = "Match"
    Friend Shared ReadOnly kMatchText As String = "MatchText"
    Friend Shared ReadOnly kMatchHTML As String = "MatchHTML"
    Friend Shared ReadOnly kFiles As String = "Files"
    Friend Shared ReadOnly kFile As String = "File"
    Friend Shared ReadOnly kPath As String = "Path"
    Friend Shared ReadOnly kStandards As String = "Standards"
    Friend Shared ReadOnly kStandard As String = "Standard"
    Friend Shared ReadOnly kSource As String = "Source"
    Friend Shared ReadOnly kText As String = "Text"
    Friend Shared ReadOnly kState As String = "State"
    Friend Shared ReadOnly kResponses As String = "Responses"
    Friend Shared ReadOnly kResponse As String = "Response"
    Friend Shared ReadOnly kResponseString As String = "ResponseString"
    Friend Shared ReadOnly kRawResponse As String = "RawResponse"
    ''' <summary>
    ''' "Elapsed" is separate from kElapsedTime ("ElapsedTime") above, so each field matches only
    ''' its own tag.
    ''' </summary>
    Friend Shared ReadOnly kElapsed As String = "Elapsed"
    Friend Shared ReadOnly kResponseHistory As String = "ResponseHistory"
    Friend Shared ReadOnly kEntry As String = "Entry"
    Friend Shared ReadOnly kAuto As String = "Auto"
    Friend Shared ReadOnly kLMSSource As String = "LMSSource"
    Friend Shared ReadOnly kLMSURL As String = "LMSURL"
    ''' <summary>
    ''' "Created" and "Modified" are short forms. They are distinct from kCreationDate and
    ''' kDateCreated, which carry the word Date.
    ''' </summary>
    Friend Shared ReadOnly kCreated As String = "Created"
    Friend Shared ReadOnly kModified As String = "Modified"
    Friend Shared ReadOnly kRevision As String = "Revision"

    Friend Shared ReadOnly kHeaders As String = "Headers"
    ''' <summary>
    ''' "Firstname" and "Lastname" use a lower-case n, and kUserId ends in "Id". The DEVICE_ fields
    ''' further down spell these "FirstName", "LastName" and "UserID", so the two groups never match
    ''' each other.
    ''' </summary>
    Friend Shared ReadOnly kFirstname As String = "Firstname"
    Friend Shared ReadOnly kLastname As String = "Lastname"
    Friend Shared ReadOnly kUserId As String = "UserId"
    ''' <summary>
    ''' This has the same text as DEVICE_EMAIL, so unlike the neighbouring name fields, either one
    ''' matches the same tag.
    ''' </summary>
    Friend Shared ReadOnly kEmail As String = "Email"
    Friend Shared ReadOnly kLorvoniaId As String = "LorvoniaId"
    ''' <summary>
    ''' The value is all capitals, "LMSID", unlike the mixed case of kUserId and kLorvoniaId.
    ''' </summary>
    Friend Shared ReadOnly kLmsId As String = "LMSID"
    Friend Shared ReadOnly kActiveLicense As String = "ActiveLicense"
    Friend Shared ReadOnly kVotingWeight As String = "VotingWeight"
    Friend Shared ReadOnly kInitialPoints As String = "InitialPoints"
    Friend Shared ReadOnly kCustom As String = "Custom"
    ''' <summary>
    ''' The text is the same as kTeam ("Team"). Both fields therefore find the same elements
    ''' whenever the search is by name alone.
    ''' </summary>
    Friend Shared ReadOnly kPLTeam As String = "Team"
    Friend Shared ReadOnly kOptions As String = "Options"
    Friend Shared ReadOnly kOption As String = "Option"
    Friend Shared ReadOnly kCustomID As String = "CustomID"
    Friend Shared ReadOnly kCustomText As String = "CustomText"
    Friend Shared ReadOnly kHidden As String = "Hidden"
    'note that kHidden is also a property of participants :-)

    'Used for the Session DB
    Friend Shared ReadOnly kParticipants As String = "Participants"
    ''' <summary>
    ''' The singular "Participant", the plural "Participants" and kParticipantList
    ''' ("ParticipantList") are three different texts.
    ''' </summary>
    Friend Shared ReadOnly kParticipant As String = "Participant"
    Friend Shared ReadOnly kParticipantId As String = "ParticipantId"
    Friend Shared ReadOnly kAssignedDevice As String = "AssignedDevice"
    Friend Shared ReadOnly kDevices As String = "Devices"
    Friend Shared ReadOnly kDevice As String = "Device"
    Friend Shared ReadOnly kWagering As String = "Wagering"
    Friend Shared ReadOnly kWagers As String = "Wagers"
    Friend Shared ReadOnly kWager As String = "Wager"
    Friend Shared ReadOnly kPercentage As String = "Percentage"
    'note that kPoints is also a property of polling responders :-)
    Friend Shared ReadOnly kPoints As String = "Points"

    Friend Shared ReadOnly kOriginalWager As String = "OriginalWager"

    Friend Shared ReadOnly kResponder As String = "Responder"
    ''' <summary>
    ''' The text is "VoteCode", not the abbreviation in the field name, so data must be searched for
    ''' the full word.
    ''' </summary>
    Friend Shared ReadOnly kVCode As String = "VoteCode"                    'contained by the Device element
    ''' <summary>
    ''' The text is the bare word "Index"; the Device part appears only in the field name.
    ''' </summary>
    Friend Shared ReadOnly kDeviceIndex As String = "Index"                   ' Unique index

    Friend Shared ReadOnly kTestState As String = "TestState"
    Friend Shared ReadOnly kIsManual As String = "IsManual"

    'DraleZa XML hierarchy tags
    Friend Shared ReadOnly kSessionMetaData As String = "SessionMetadata"

    Friend Shared ReadOnly kQuestionListGUID As String = "QuestionListGUID"
    Friend Shared ReadOnly kExcluded As String = "Excluded"

    'Grading
    Friend Shared ReadOnly kSessionType As String = "SessionType"
    Friend Shared ReadOnly kQuestionCount As String = "QuestionCount"
    Friend Shared ReadOnly kAverageScore As String = "AverageScore"
    Friend Shared ReadOnly kGradeEntries As String = "GradeEntries"
    Friend Shared ReadOnly kGradeEntry As String = "GradeEntry"
    Friend Shared ReadOnly kCalculatedScore As String = "CalculatedScore"
    Friend Shared ReadOnly kOverriddenScore As String = "OverriddenScore"
    Friend Shared ReadOnly kUploadedScore As String = "UploadedScore"
    Friend Shared ReadOnly kResponseCount As String = "ResponseCount"

    'Used to populate and change session from ttscore
    Friend Shared ReadOnly DEVICE_FIRST_NAME As String = "FirstName"
    Friend Shared ReadOnly DEVICE_LAST_NAME As String = "LastName"
    Friend Shared ReadOnly DEVICE_USER_ID As String = "UserID"
    Friend Shared ReadOnly DEVICE_EMAIL As String = "Email"
    Friend Shared ReadOnly kParticipationPoints As String = "ParticipationPoints"
    Friend Shared ReadOnly kParticipationThreshold As String = "ParticipationThreshold"
    Friend Shared ReadOnly kCalculatedMaxPoints As String = "CalculatedMaxPoints"
    Friend Shared ReadOnly kUpdatableScores As String = "UpdatableScores"
    Friend Shared ReadOnly kOverriddenMaxPoints As String = "OverriddenMaxPoints"
    ''' <summary>
    ''' "DateCreated" puts the words in the opposite order to kCreationDate's "CreationDate". It is
    ''' a third tag, separate from both that one and kCreated.
    ''' </summary>
    Friend Shared ReadOnly kDateCreated As String = "DateCreated"
    Friend Shared ReadOnly kLMSDescription As String = "LMSDescription"
    Friend Shared ReadOnly kLastUploadTime As String = "LastUploadTime"
    Friend Shared ReadOnly kScoring As String = "Scoring"
    Friend Shared ReadOnly kQuestionGroups As String = "QuestionGroups"
    Friend Shared ReadOnly kQuestionGroup As String = "QuestionGroup"
    ''' <summary>
    ''' This is the same text as kVersionQuestion, so a lookup of "Question" matches elements
    ''' written through either field.
    ''' </summary>
    Friend Shared ReadOnly kQuestion As String = "Question"
    Friend Shared ReadOnly kContentFile As String = "ContentFile"
    Friend Shared ReadOnly kQuestionListTemplate As String = "QuestionListTemplate"
    Friend Shared ReadOnly kNumberOfQuestions As String = "NumberOfQuestions"
    Friend Shared ReadOnly kQuestionType As String = "QuestionType"
    Friend Shared ReadOnly kNumberOfChoices As String = "NumberOfChoices"
    Friend Shared ReadOnly kQuestionFont As String = "QuestionFont"
    Friend Shared ReadOnly kQuestionFontSize As String = "QuestionFontSize"
    Friend Shared ReadOnly kAnswerFont As String = "AnswerFont"
    Friend Shared ReadOnly kAnswerFontSize As String = "AnswerFontSize"
    ''' <summary>
    ''' "CountdownTimer" ends in r, so it does not match kCountdownTime ("CountdownTime").
    ''' </summary>
    Friend Shared ReadOnly kCountdownTimer As String = "CountdownTimer"
    Friend Shared ReadOnly kRationaleFont As String = "RationaleFont"
    Friend Shared ReadOnly kRationaleFontSize As String = "RationaleFontSize"
    Friend Shared ReadOnly kNarrativeFont As String = "NarrativeFont"
    Friend Shared ReadOnly kNarrativeFontSize As String = "NarrativeFontSize"
    Friend Shared ReadOnly kStandardFont As String = "StandardFont"
    Friend Shared ReadOnly kStandardFontSize As String = "StandardFontSize"

    ' Anything else in DefaultSettings goes into Properties

    Friend Shared ReadOnly kRankingData As String = "RankingData"
    Friend Shared ReadOnly kIsPaired As String = "IsPaired"
    Friend Shared ReadOnly kScale As String = "Scale"
    Friend Shared ReadOnly kXCriteria As String = "XCriteria"
    Friend Shared ReadOnly kYCriteria As String = "YCriteria"
    Friend Shared ReadOnly kZCriteria As String = "ZCriteria"
    Friend Shared ReadOnly kItems As String = "Items"
    Friend Shared ReadOnly kItem As String = "Item"
    Friend Shared ReadOnly kQuestionGUID As String = "QuestionGUID"

    'Used for paired responses
    Friend Shared ReadOnly kCriteria As String = "Criteria"
    Friend Shared ReadOnly kFirstItem As String = "FirstItem"
    Friend Shared ReadOnly kSecondItem As String = "SecondItem"

    ' QuestionListSource
    Friend Shared ReadOnly kQuestionListSource As String = "QuestionListSource"
    ''' <summary>
    ''' "SourceName" is separate from kSource ("Source") and kSourceID ("SourceID"). Each of the
    ''' three matches only its own exact text.
    ''' </summary>
    Friend Shared ReadOnly kSourceName As String = "SourceName"

    ' TestId and metadata
    Friend Shared ReadOnly kTestId As String = "TestId"
    Friend Shared ReadOnly kMetadata As String = "Metadata"
    ''' <summary>
    ''' "Key" and "Value" are plain words. kValue is distinct from kValueType and from the other
    ''' names that end in Value, such as kCorrectValue, kManualValue and kMinValue.
    ''' </summary>
    Friend Shared ReadOnly kKey As String = "Key"
    Friend Shared ReadOnly kValue As String = "Value"

    ' Narratives
    Friend Shared ReadOnly kNarrative As String = "Narrative"
    Friend Shared ReadOnly kNarratives As String = "Narratives"
    ''' <summary>
    ''' The text is just "Title". The Narrative part exists only in the field name.
    ''' </summary>
    Friend Shared ReadOnly kNarrativeTitle As String = "Title"
    ''' <summary>
    ''' This has the same text as kText ("Text"), so a lookup by that name matches elements written
    ''' through either field.
    ''' </summary>
    Friend Shared ReadOnly kNarrativeText As String = "Text"
    Friend Shared ReadOnly kNarrativeHtml As String = "Html"
    ''' <summary>
    ''' "Guid" is in mixed case, unlike kGUID ("GUID"). Since XML names are case-sensitive, the two
    ''' never match.
    ''' </summary>
    Friend Shared ReadOnly kNarrativeGuid As String = "Guid"

End Class
