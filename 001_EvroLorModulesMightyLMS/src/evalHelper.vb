' Reports whether an evaluation question has student answers and whether an evaluation has
' questions. Each check loads the matching rows through a data controller and tests whether the
' list count is above zero.
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

''' <summary>
''' Basic logic code for Evaluation
''' </summary>
''' <remarks></remarks>
Public Class evalHelper

    Public Shared Function EvaluationHasStudentEvals(ByVal evaluationQuestionId As Integer) As Boolean

        Return (GetStudentCourseEvalAnswerCount(evaluationQuestionId) > 0)

    End Function

    Public Shared Function GetStudentCourseEvalAnswerCount(ByVal evaluationQuestionId As Integer) As Integer

        ' Loads all student answers for the question just to count them.
        Return StudentCourseEvalAnswersController.StudentCourseEvalAnswers_SelectBy_EvaluationQuestionID(evaluationQuestionId).Count

    End Function

    Public Shared Function EvalHasQuestions(ByVal evaluationId As Integer) As Boolean

        Return (GetEvalQuestionCount(evaluationId) > 0)

    End Function

    Public Shared Function GetEvalQuestionCount(ByVal evaluationId As Integer) As Integer

        Return EvalQuestionsController.EvalQuestions_SelectBy_EvaluationID(evaluationId).Count

    End Function

End Class
