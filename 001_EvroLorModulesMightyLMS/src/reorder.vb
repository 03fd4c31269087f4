''' <summary>
''' Moves one item up or down by one place in an ordered list of test answers, test questions,
''' evaluation questions, course files, supplementary files or links, then renumbers the whole list
''' from 1. Each of the six methods runs the same three passes. First it scales every position
''' number by 10 and shifts the chosen item by 11, so the item lands between its new neighbours.
''' Next it breaks ties while filling a sorted list. Last it writes the numbers back as 1..n and
''' stores the items in the caller's list in that order, changing the list in place. Moving the
''' first item up sends it to the end, and moving the last item down sends it to the front.
''' </summary>
Public Class reorder

	''' <summary>
	''' Which way the chosen item moves; up means toward a smaller position number.
	''' </summary>
	Public Enum direction
		up
		down
	End Enum

	''' <summary>
	''' Expects the list to be ordered by TestAnswerNumber with numbers starting at 1, because the
	''' last item's number is read as the highest. If no answer matches testAnswerId, the passes
	''' only renumber the list 1..n in its current number order.
	''' </summary>
	Public Shared Sub ReorderTestAnswers(ByVal testAnswers As List(Of SqlDataProvider.TestAnswersInfo), ByVal testAnswerId As Integer, ByVal dir As direction)

		Dim NumberOfAnswers As Object
		' Upper bound for an item moved down, after scaling: with 4 answers numbered 1..4 it is
		' 41. An empty list throws here because index -1 is read.
		NumberOfAnswers = testAnswers.Item(testAnswers.Count - 1).TestAnswerNumber * 10 + 1

		For Each testAnswer As SqlDataProvider.TestAnswersInfo In testAnswers
			testAnswer.TestAnswerNumber = testAnswer.TestAnswerNumber * 10
			If testAnswer.TestAnswerID = testAnswerId Then
				If dir = direction.up Then
					' Example: the third of four answers goes from 30 to 19, which sorts just
					' ahead of the second (20), so the two swap places.
					testAnswer.TestAnswerNumber = testAnswer.TestAnswerNumber - 11
					If testAnswer.TestAnswerNumber < 0 Then
						' Only the first item gets here (10 - 11 = -1); 99999 sorts after every
						' other scaled number, so the item wraps to the end.
						testAnswer.TestAnswerNumber = 99999
					End If
				Else
					' Example: the third answer goes from 30 to 41, which sorts just after the
					' fourth (40).
					testAnswer.TestAnswerNumber = testAnswer.TestAnswerNumber + 11
					' Only the last item exceeds the bound (4 answers: 40 + 11 = 51 > 41); 0 sorts
					' first, so the item wraps to the front.
					If testAnswer.TestAnswerNumber > NumberOfAnswers Then
						testAnswer.TestAnswerNumber = 0
					End If
				End If
			End If
		Next
		' SortedList keeps its values ordered by key, and that ordering produces the new sequence.
		Dim SortedList As New SortedList(testAnswers.Count)
		For Each testAnswer As SqlDataProvider.TestAnswersInfo In testAnswers
			' SortedList rejects duplicate keys, so an item whose number is already taken is
			' pushed up to the next free number; an item met later in the list therefore lands
			' after the earlier one.
			Do While SortedList.ContainsKey(testAnswer.TestAnswerNumber) = True
				testAnswer.TestAnswerNumber = testAnswer.TestAnswerNumber + 1
			Loop
			SortedList.Add(testAnswer.TestAnswerNumber, testAnswer)
		Next
		Dim i As Integer = 0
		' Values come out in ascending key order; each item gets its 1-based rank and is stored at
		' that index, so the caller's list is both renumbered and re-sorted.
		For Each testAnswer As SqlDataProvider.TestAnswersInfo In SortedList.Values
			testAnswer.TestAnswerNumber = i + 1
			testAnswers.Item(i) = testAnswer
			i = i + 1
		Next
	End Sub

	''' <summary>
	''' Same three passes as ReorderTestAnswers, keyed on TestQuestionNumber and matched by
	''' TestQuestionID.
	''' </summary>
	Public Shared Sub ReorderTestQuestions(ByVal testQuestions As List(Of SqlDataProvider.TestQuestionsInfo), ByVal testQuestionId As Integer, ByVal dir As direction)

		Dim NumberOfQuestions As Object
		NumberOfQuestions = testQuestions.Item(testQuestions.Count - 1).TestQuestionNumber * 10 + 1

		For Each testQuestion As SqlDataProvider.TestQuestionsInfo In testQuestions
			testQuestion.TestQuestionNumber = testQuestion.TestQuestionNumber * 10
			If testQuestion.TestQuestionID = testQuestionId Then
				If dir = direction.up Then
					testQuestion.TestQuestionNumber = testQuestion.TestQuestionNumber - 11
					If testQuestion.TestQuestionNumber < 0 Then
						' The first question wraps to the end when moved up.
						testQuestion.TestQuestionNumber = 99999
					End If
				Else
					testQuestion.TestQuestionNumber = testQuestion.TestQuestionNumber + 11
					If testQuestion.TestQuestionNumber > NumberOfQuestions Then
						testQuestion.TestQuestionNumber = 0
					End If
				End If
			End If
		Next
		Dim SortedList As New SortedList(testQuestions.Count)
		For Each testQuestion As SqlDataProvider.TestQuestionsInfo In testQuestions
			Do While SortedList.ContainsKey(testQuestion.TestQuestionNumber) = True
				testQuestion.TestQuestionNumber = testQuestion.TestQuestionNumber + 1
			Loop
			SortedList.Add(testQuestion.TestQuestionNumber, testQuestion)
		Next
		Dim i As Integer = 0
		For Each testQuestion As SqlDataProvider.TestQuestionsInfo In SortedList.Values
			testQuestion.TestQuestionNumber = i + 1
			testQuestions.Item(i) = testQuestion
			i = i + 1
		Next
	End Sub

	''' <summary>
	''' Same three passes, keyed on EvalQuestionNumber and matched by EvaluationQuestionID.
	''' </summary>
	Public Shared Sub ReorderEvalQuestions(ByVal evalQuestions As List(Of SqlDataProvider.EvalQuestionsInfo), ByVal evaluationQuestionId As Integer, ByVal dir As direction)

		Dim NumberOfEvalQuestions As Object
		NumberOfEvalQuestions = evalQuestions.Item(evalQuestions.Count - 1).EvalQuestionNumber * 10 + 1

		For Each eQuestion As SqlDataProvider.EvalQuestionsInfo In evalQuestions
			eQuestion.EvalQuestionNumber = eQuestion.EvalQuestionNumber * 10
			If eQuestion.EvaluationQuestionID = evaluationQuestionId Then
				If dir = direction.up Then
					eQuestion.EvalQuestionNumber = eQuestion.EvalQuestionNumber - 11
					If eQuestion.EvalQuestionNumber < 0 Then
						eQuestion.EvalQuestionNumber = 99999
					End If
				Else
					eQuestion.EvalQuestionNumber = eQuestion.EvalQuestionNumber + 11
					If eQuestion.EvalQuestionNumber > NumberOfEvalQuestions Then
						eQuestion.EvalQuestionNumber = 0
					End If
				End If
			End If
		Next
		Dim SortedList As New SortedList(evalQuestions.Count)
		For Each eQuestion As SqlDataProvider.EvalQuestionsInfo In evalQuestions
			Do While SortedList.ContainsKey(eQuestion.EvalQuestionNumber) = True
				eQuestion.EvalQuestionNumber = eQuestion.EvalQuestionNumber + 1
			Loop
			SortedList.Add(eQuestion.EvalQuestionNumber, eQuestion)
		Next
		Dim i As Integer = 0
		For Each eQuestion As SqlDataProvider.EvalQuestionsInfo In SortedList.Values
			eQuestion.EvalQuestionNumber = i + 1
			evalQuestions.Item(i) = eQuestion
			i = i + 1
		Next
	End Sub

	''' <summary>
	''' Same three passes, keyed on FileNumber and matched by CourseFileID.
	''' </summary>
	Public Shared Sub ReorderCourseFiles(ByVal courseFiles As List(Of SqlDataProvider.CourseFilesInfo), ByVal courseFileId As Integer, ByVal dir As direction)

		Dim NumberOfCourseFiles As Object
		NumberOfCourseFiles = courseFiles.Item(courseFiles.Count - 1).FileNumber * 10 + 1

		For Each courseFile As SqlDataProvider.CourseFilesInfo In courseFiles
			courseFile.FileNumber = courseFile.FileNumber * 10
			If courseFile.CourseFileID = courseFileId Then
				If dir = direction.up Then
					courseFile.FileNumber = courseFile.FileNumber - 11
					If courseFile.FileNumber < 0 Then
						courseFile.FileNumber = 99999
					End If
				Else
					courseFile.FileNumber = courseFile.FileNumber + 11
					If courseFile.FileNumber > NumberOfCourseFiles Then
						courseFile.FileNumber = 0
					End If
				End If
			End If
		Next
		Dim SortedList As New SortedList(courseFiles.Count)
		For Each courseFile As SqlDataProvider.CourseFilesInfo In courseFiles
			Do While SortedList.ContainsKey(courseFile.FileNumber) = True
				courseFile.FileNumber = courseFile.FileNumber + 1
			Loop
			SortedList.Add(courseFile.FileNumber, courseFile)
		Next
		Dim i As Integer = 0
		For Each courseFile As SqlDataProvider.CourseFilesInfo In SortedList.Values
			courseFile.FileNumber = i + 1
			courseFiles.Item(i) = courseFile
			i = i + 1
		Next
	End Sub

	''' <summary>
	''' Same three passes, keyed on FileNumber and matched by CourseSuppFileID.
	''' </summary>
	Public Shared Sub ReorderCourseSuppFiles(ByVal courseSuppFiles As List(Of SqlDataProvider.CourseSuppFilesInfo), ByVal courseSuppFileId As Integer, ByVal dir As direction)

		Dim NumberOfCourseSuppFiles As Object
		NumberOfCourseSuppFiles = courseSuppFiles.Item(courseSuppFiles.Count - 1).FileNumber * 10 + 1

		For Each courseSuppFile As SqlDataProvider.CourseSuppFilesInfo In courseSuppFiles
			courseSuppFile.FileNumber = courseSuppFile.FileNumber * 10
			If courseSuppFile.CourseSuppFileID = courseSuppFileId Then
				If dir = direction.up Then
					courseSuppFile.FileNumber = courseSuppFile.FileNumber - 11
					If courseSuppFile.FileNumber < 0 Then
						courseSuppFile.FileNumber = 99999
					End If
				Else
					courseSuppFile.FileNumber = courseSuppFile.FileNumber + 11
					If courseSuppFile.FileNumber > NumberOfCourseSuppFiles Then
						courseSuppFile.FileNumber = 0
					End If
				End If
			End If
		Next
		Dim SortedList As New SortedList(courseSuppFiles.Count)
		For Each courseSuppFile As SqlDataProvider.CourseSuppFilesInfo In courseSuppFiles
			Do While SortedList.ContainsKey(courseSuppFile.FileNumber) = True
				courseSuppFile.FileNumber = courseSuppFile.FileNumber + 1
			Loop
			SortedList.Add(courseSuppFile.FileNumber, courseSuppFile)
		Next
		Dim i As Integer = 0
		For Each courseSuppFile As SqlDataProvider.CourseSuppFilesInfo In SortedList.Values
			courseSuppFile.FileNumber = i + 1
			courseSuppFiles.Item(i) = courseSuppFile
			i = i + 1
		Next
	End Sub

	''' <summary>
	''' Same three passes, keyed on LinkNumber and matched by CourseLinkID.
	''' </summary>
	Public Shared Sub ReorderCourseLinks(ByVal courseLinks As List(Of SqlDataProvider.CourseLinksInfo), ByVal courseLinkId As Integer, ByVal dir As direction)

		Dim NumberOfCourseLinks As Object
		NumberOfCourseLinks = courseLinks.Item(courseLinks.Count - 1).LinkNumber * 10 + 1

		For Each courseLink As SqlDataProvider.CourseLinksInfo In courseLinks
			courseLink.LinkNumber = courseLink.LinkNumber * 10
			If courseLink.CourseLinkID = courseLinkId Then
				If dir = direction.up Then
					courseLink.LinkNumber = courseLink.LinkNumber - 11
					If courseLink.LinkNumber < 0 Then
						courseLink.LinkNumber = 99999
					End If
				Else
					courseLink.LinkNumber = courseLink.LinkNumber + 11
					If courseLink.LinkNumber > NumberOfCourseLinks Then
						' The last link wraps to the front when moved down.
						courseLink.LinkNumber = 0
					End If
				End If
			End If
		Next
		Dim SortedList As New SortedList(courseLinks.Count)
		For Each courseLink As SqlDataProvider.CourseLinksInfo In courseLinks
			Do While SortedList.ContainsKey(courseLink.LinkNumber) = True
				courseLink.LinkNumber = courseLink.LinkNumber + 1
			Loop
			SortedList.Add(courseLink.LinkNumber, courseLink)
		Next
		Dim i As Integer = 0
		For Each courseLink As SqlDataProvider.CourseLinksInfo In SortedList.Values
			courseLink.LinkNumber = i + 1
			courseLinks.Item(i) = courseLink
			i = i + 1
		Next
	End Sub

End Class
