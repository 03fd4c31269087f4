' Holds which course, question and answer an editor is working on, and in what update mode. The
' state is kept in ASP.NET session state under fixed keys, so it carries over between requests.
' AnswerEditInfo extends QuestionEditInfo with answer fields. Both classes are marked
' Serializable, so session stores that serialize objects can hold them.
#Region "Question Edit Info"
Public Class testQandAHelper
    'Question information
    <Serializable()> _
    Public Class QuestionEditInfo

        Public ReturnToUserControlKey As String = ""
        Public CourseUpdateMode As utility.CourseUpdateMode
        ''' <summary>
        ''' The -1 defaults are always replaced, because the only way to create either class is
        ''' through its parameterized constructor.
        ''' </summary>
        Public CourseId As Integer = -1
        Public QuestionUpdateMode As utility.QuestionUpdateMode
        Public QuestionId As Integer = -1
        Public Sub New(ByVal returnToUserControlKey As String, _
            ByVal courseUpdateMode As utility.CourseUpdateMode, _
             ByVal courseId As Integer, _
             ByVal questionUpdateMode As utility.QuestionUpdateMode, _
             ByVal questionId As Integer)

            Me.ReturnToUserControlKey = returnToUserControlKey
            Me.CourseUpdateMode = courseUpdateMode
            Me.CourseId = courseId

            Me.QuestionUpdateMode = questionUpdateMode
            Me.QuestionId = questionId

        End Sub

    End Class

    <Serializable()> _
    Public Class AnswerEditInfo
        Inherits QuestionEditInfo

        'answer information
        Public AnswerUpdateMode As utility.AnswerUpdateMode
        Public AnswerId As Integer = -1

        Public Sub New(ByVal returnToUserControlKey As String, _
            ByVal courseUpdateMode As utility.CourseUpdateMode, _
             ByVal courseId As Integer, _
             ByVal questionUpdateMode As utility.QuestionUpdateMode, _
             ByVal questionId As Integer, _
             ByVal answerUpdateMode As utility.AnswerUpdateMode, _
             ByVal answerId As Integer)

            ' VB requires the base constructor call to come first, so the question fields are set
            ' before the answer fields.
            MyBase.New(returnToUserControlKey, _
                courseUpdateMode, _
                courseId, _
                questionUpdateMode, _
                questionId)


            Me.AnswerUpdateMode = answerUpdateMode
            Me.AnswerId = answerId

        End Sub

    End Class

    'Question Info Changes
    Public Shared Property CurrQuestionEditInfo(ByVal page As System.Web.UI.Page) As QuestionEditInfo
        Get
            ' Returns Nothing if nothing was stored; the implicit conversion from Object throws
            ' InvalidCastException if the key holds a different type.
            Return page.Session("QuestEditInfo")
        End Get
        Set(value As QuestionEditInfo)
            page.Session("QuestEditInfo") = value
        End Set
    End Property

    'Answer Info Changes
    Public Shared Property CurrAnswerEditInfo(ByVal page As System.Web.UI.Page) As AnswerEditInfo
        Get
            ' Uses a separate key, so storing answer state leaves the question state untouched.
            Return page.Session("AnswerEditInfo")
        End Get
        Set(value As AnswerEditInfo)
            page.Session("AnswerEditInfo") = value
        End Set
    End Property

End Class
#End Region
