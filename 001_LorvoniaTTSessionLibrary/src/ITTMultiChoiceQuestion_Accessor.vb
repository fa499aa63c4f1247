''' <summary>
''' Exposes a multiple-choice question's answers by position, with flags for how it is shown and
''' graded. It also gives the MultiChoiceQuestion behind it, a bullet for each answer, and a way to
''' move an answer between indexes.
''' </summary>
Public Interface ITTMultiChoiceQuestion_Accessor
    ReadOnly Property AnswerCount() As Integer
    Default ReadOnly Property Answers(ByVal answerIndex As Integer) As TTAnswer
    ReadOnly Property IsRandomized() As Boolean
    ReadOnly Property IsGraded() As Boolean
    ReadOnly Property HasAdvancedPoints() As Boolean
    ReadOnly Property MultichoiceBase() As MultiChoiceQuestion
    Function GetBullet(ByVal oAnswer As TTAnswer) As String
    Sub MoveAnswer(ByVal oldIndex As Integer, ByVal newIndex As Integer)
End Interface
