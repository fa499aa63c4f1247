''' <summary>
''' Question which uses specific answer information from multichoice questions stored in DraleZa presentations. Works for objective and survey-type questions.
''' </summary>
Public Interface ITTMultiChoiceQuestion
    Inherits ITTQuestion

    ReadOnly Property AnswerCount() As Integer
    ''' <summary>
    ''' Answers is looked up by position, but GetBullet takes the answer object itself, so
    ''' callers need not know its index.
    ''' </summary>
    ReadOnly Property Answers(ByVal answerIndex As Integer) As TTAnswer

    ReadOnly Property IsRandomized() As Boolean
    ReadOnly Property IsGraded() As Boolean
    ReadOnly Property HasAdvancedPoints() As Boolean

    ReadOnly Property MultichoiceBase() As MultiChoiceQuestion
    Function GetBullet(ByVal oAnswer As TTAnswer) As String

    Sub MoveAnswer(ByVal oldIndex As Integer, ByVal newIndex As Integer)
End Interface
