Imports System
Imports System.Collections.Generic
Imports System.Data
Imports DotNetNuke.Services.Search
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Data
Imports DotNetNuke.Services.Log.EventLog
Imports DotNetNuke.Entities.Modules

''' <summary>
''' Course CRUD plus filtered lists. Insert and Update bind values by position, so adding,
''' removing or reordering a property there must match the procedure signature exactly.
''' </summary>
Public Class CoursesController

    ''' <summary>
    ''' Sends 25 values in parameter order, without CourseID. The scalar the procedure returns
    ''' becomes CourseID on the passed object, replacing whatever it held.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Insert)> _
    Public Shared Sub Courses_Insert(CoursesInfo As CoursesInfo)
        ' Property reads follow the field declaration order of CoursesInfo, not alphabetical
        ' order, and each value passes through dataUtility.GetNull before it is bound.
        ' ExecuteScalar(Of Integer) turns the procedure's single result into an Integer. If the
        ' procedure returns a new key of 42, the caller's object holds CourseID = 42 afterwards
        ' and can go straight to Courses_Update or Courses_Delete.
        CoursesInfo.CourseID = DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_Courses_Insert", _
                                                                        dataUtility.GetNull(CoursesInfo._ModuleID), _
                                                                        dataUtility.GetNull(CoursesInfo._CourseTypeID), _
                                                                        dataUtility.GetNull(CoursesInfo._EvaluationID), _
                                                                        dataUtility.GetNull(CoursesInfo._CourseAdminID), _
                                                                        dataUtility.GetNull(CoursesInfo._LocationID), _
                                                                        dataUtility.GetNull(CoursesInfo.CEUs), _
                                                                        dataUtility.GetNull(CoursesInfo.CourseName), _
                                                                        dataUtility.GetNull(CoursesInfo.CourseIDNumber), _
                                                                        dataUtility.GetNull(CoursesInfo.CourseDesc), _
                                                                        dataUtility.GetNull(CoursesInfo.MaxAttendees), _
                                                                        dataUtility.GetNull(CoursesInfo.MinNumberQuestions), _
                                                                        dataUtility.GetNull(CoursesInfo.MaxNumberQuestions), _
                                                                        dataUtility.GetNull(CoursesInfo.NumQuestionsToAsk), _
                                                                        dataUtility.GetNull(CoursesInfo.IsMultiSection), _
                                                                        dataUtility.GetNull(CoursesInfo.IsTestRequired), _
                                                                        dataUtility.GetNull(CoursesInfo.IsEvaluationRequired), _
                                                                        dataUtility.GetNull(CoursesInfo._PassCriteriaTypeID), _
                                                                        dataUtility.GetNull(CoursesInfo.PassCriteriaValue), _
                                                                        dataUtility.GetNull(CoursesInfo.RetirementDate), _
                                                                        dataUtility.GetNull(CoursesInfo.IsRetired), _
                                                                        dataUtility.GetNull(CoursesInfo.IsActive), _
                                                                        dataUtility.GetNull(CoursesInfo.CourseStartDate), _
                                                                        dataUtility.GetNull(CoursesInfo.CourseEndDate), _
                                                                        dataUtility.GetNull(CoursesInfo.CreatedByUser), _
                                                                        dataUtility.GetNull(CoursesInfo.CreatedDate))
    End Sub

    ''' <summary>
    ''' Sends CourseID first, then the same 25 values as Insert (26 in all). Every property is
    ''' sent, so a CoursesInfo built by hand instead of read first sends defaults (0, False,
    ''' Nothing) for anything unset, including CreatedByUser and CreatedDate.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Update)> _
    Public Shared Sub Courses_Update(CoursesInfo As CoursesInfo)
        ' CourseID is the only value here that tells the procedure which row to change, and it
        ' passes through GetNull like every other value. The remaining 25 arguments must keep
        ' exactly the order used by Courses_Insert. Nothing is returned, so this method gives the
        ' caller no sign of whether any row matched.
        DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_Courses_Update", _
                                                dataUtility.GetNull(CoursesInfo.CourseID), _
                                                dataUtility.GetNull(CoursesInfo._ModuleID), _
                                                dataUtility.GetNull(CoursesInfo._CourseTypeID), _
                                                dataUtility.GetNull(CoursesInfo._EvaluationID), _
                                                dataUtility.GetNull(CoursesInfo._CourseAdminID), _
                                                dataUtility.GetNull(CoursesInfo._LocationID), _
                                                dataUtility.GetNull(CoursesInfo.CEUs), _
                                                dataUtility.GetNull(CoursesInfo.CourseName), _
                                                dataUtility.GetNull(CoursesInfo.CourseIDNumber), _
                                                dataUtility.GetNull(CoursesInfo.CourseDesc), _
                                                dataUtility.GetNull(CoursesInfo.MaxAttendees), _
                                                dataUtility.GetNull(CoursesInfo.MinNumberQuestions), _
                                                dataUtility.GetNull(CoursesInfo.MaxNumberQuestions), _
                                                dataUtility.GetNull(CoursesInfo.NumQuestionsToAsk), _
                                                dataUtility.GetNull(CoursesInfo.IsMultiSection), _
                                                dataUtility.GetNull(CoursesInfo.IsTestRequired), _
                                                dataUtility.GetNull(CoursesInfo.IsEvaluationRequired), _
                                                dataUtility.GetNull(CoursesInfo._PassCriteriaTypeID), _
                                                dataUtility.GetNull(CoursesInfo.PassCriteriaValue), _
                                                dataUtility.GetNull(CoursesInfo.RetirementDate), _
                                                dataUtility.GetNull(CoursesInfo.IsRetired), _
                                                dataUtility.GetNull(CoursesInfo.IsActive), _
                                                dataUtility.GetNull(CoursesInfo.CourseStartDate), _
                                                dataUtility.GetNull(CoursesInfo.CourseEndDate), _
                                                dataUtility.GetNull(CoursesInfo.CreatedByUser), _
                                                dataUtility.GetNull(CoursesInfo.CreatedDate))
    End Sub

    ''' <summary>
    ''' Only CourseID is read from the object; nothing else is sent.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Delete)> _
    Public Shared Sub Courses_Delete(CoursesInfo As CoursesInfo)
        ' Unlike Insert and Update, CourseID goes to the procedure raw, without
        ' dataUtility.GetNull. Whatever integer the object holds is sent unchanged, including 0
        ' for an object that was never inserted. A CoursesInfo with only CourseID set is enough.
        DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_Courses_Delete", CoursesInfo.CourseID)
    End Sub

    ''' <summary>
    ''' FillObject takes the first row and gives Nothing when there is none. A course with no
    ''' row from the procedure yields Nothing, not an object of zero counts.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function Courses_GetCourseStudentCounts(CourseID As Integer) As CourseAttendees
        ' The reader from ExecuteReader goes straight into CBO, which copies its columns onto
        ' CourseAttendees properties by name. CourseID is passed raw, as in Delete.
        Return CBO.FillObject(Of CourseAttendees)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_Courses_GetCourseStudentCounts", CourseID))
    End Function

    ''' <summary>
    ''' Not scoped by ModuleID, unlike the list queries. Gives Nothing when no row matches.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function Courses_SelectByID(CourseID As Integer) As CoursesInfo
        ' The result carries every returned column whose name matches a CoursesInfo property,
        ' including the underscore-prefixed IDs. An object read here can therefore be edited and
        ' handed to Courses_Update without losing the values of its matched columns.
        Return CBO.FillObject(Of CoursesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_Courses_SelectByID", CourseID))
    End Function

    ''' <summary>
    ''' The list queries take ModuleID as their last argument. An empty result is an empty list,
    ''' never Nothing.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function Courses_SelectAll(ModuleID As Integer) As List(Of CoursesInfo)
        ' ModuleID is the only argument and is passed raw. Rows come back in whatever order the
        ' procedure returns them, and nothing is sorted here. A caller that needs an order must
        ' apply it to the returned List.
        Return CBO.FillCollection(Of CoursesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_Courses_SelectALL", ModuleID))
    End Function

    ''' <summary>
    ''' Filter value first, ModuleID second. Both are Integer, so swapping them still compiles
    ''' and a mistake shows only as wrong rows.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function Courses_SelectBy_CourseTypeID(_CourseTypeID As Integer, ModuleID As Integer) As List(Of CoursesInfo)
        Return CBO.FillCollection(Of CoursesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_Courses_SelectBy_CourseTypeID", _CourseTypeID, ModuleID))
    End Function

    ''' <summary>
    ''' This has the same shape as the CourseTypeID filter, with the evaluation key first and
    ''' ModuleID second, both sent raw.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function Courses_SelectBy_EvaluationID(_EvaluationID As Integer, ModuleID As Integer) As List(Of CoursesInfo)
        Return CBO.FillCollection(Of CoursesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_Courses_SelectBy_EvaluationID", _EvaluationID, ModuleID))
    End Function

    ''' <summary>
    ''' This is the location filter, scoped to one module by its second argument. Its argument
    ''' layout matches the other SelectBy methods that take an Integer key.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function Courses_SelectBy_LocationID(_LocationID As Integer, ModuleID As Integer) As List(Of CoursesInfo)
        Return CBO.FillCollection(Of CoursesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_Courses_SelectBy_LocationID", _LocationID, ModuleID))
    End Function

    ''' <summary>
    ''' This is the admin filter. Like its neighbours, it sends only the two positional arguments,
    ''' so any further criterion such as IsActive must be applied by the caller to the returned
    ''' list.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function Courses_SelectBy_CourseAdminID(_CourseAdminID As Integer, ModuleID As Integer) As List(Of CoursesInfo)
        Return CBO.FillCollection(Of CoursesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_Courses_SelectBy_CourseAdminID", _CourseAdminID, ModuleID))
    End Function

    ''' <summary>
    ''' Only the pass-criteria type key and ModuleID are sent, and PassCriteriaValue plays no part
    ''' in the call. Courses that share a type but differ in value cannot be told apart by this
    ''' query.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function Courses_SelectBy_PassCriteriaTypeID(_PassCriteriaTypeID As Integer, ModuleID As Integer) As List(Of CoursesInfo)
        Return CBO.FillCollection(Of CoursesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_Courses_SelectBy_PassCriteriaTypeID", _PassCriteriaTypeID, ModuleID))
    End Function

    ''' <summary>
    ''' Returns a list, so callers must handle zero or several courses matching one
    ''' CourseIDNumber.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function Courses_SelectBy_CourseIDNumber(CourseIDNumber As String, ModuleID As Integer) As List(Of CoursesInfo)
        ' The string is forwarded as given, with no trimming or case change. Any normalisation of
        ' course numbers must happen before this call.
        Return CBO.FillCollection(Of CoursesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_Courses_SelectBy_CourseIDNumber", CourseIDNumber, ModuleID))
    End Function

    ''' <summary>
    ''' Boolean first, ModuleID second, matching the procedure's parameter order.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function Courses_SelectBy_IsRetired(IsRetired As Boolean, ModuleID As Integer) As List(Of CoursesInfo)
        ' IsRetired is sent raw rather than through GetNull, so both True and False reach the
        ' procedure unchanged.
        Return CBO.FillCollection(Of CoursesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_Courses_SelectBy_IsRetired", IsRetired, ModuleID))
    End Function


End Class

''' <summary>
''' Filled by CBO by column name. A property with no matching column keeps 0, False or Nothing,
''' and Update then sends that default back.
''' </summary>
Public Class CoursesInfo
    ''' <summary>
    ''' This is the backing store for CourseID. It stays 0 until CBO fills it from a row or
    ''' Courses_Insert writes the returned key into it.
    ''' </summary>
    Private _courseID As Integer
    ''' <summary>
    ''' The double underscore is needed because VB names are case-insensitive, so a field called
    ''' _moduleID would clash with the property _ModuleID. The same holds for the four prefixed IDs
    ''' below and for __PassCriteriaTypeID.
    ''' </summary>
    Private __ModuleID As Integer
    Private __CourseTypeID As Integer
    Private __EvaluationID As Integer
    Private __CourseAdminID As Integer
    Private __LocationID As Integer
    ''' <summary>
    ''' Single keeps about seven significant digits, so fractional CEUs are held approximately.
    ''' </summary>
    Private _cEUs As Single
    ''' <summary>
    ''' The three text fields start as Nothing on a new object. If the caller never assigns them,
    ''' Insert or Update sends them through GetNull in that state.
    ''' </summary>
    Private _courseName As String
    Private _courseIDNumber As String
    Private _courseDesc As String
    ''' <summary>
    ''' No relation among MaxAttendees, MinNumberQuestions, MaxNumberQuestions and
    ''' NumQuestionsToAsk is enforced in this class. Any such check must happen before Insert or
    ''' Update.
    ''' </summary>
    Private _maxAttendees As Integer
    ''' <summary>
    ''' The question counts are separate Integers. Both write procedures receive them after
    ''' MaxAttendees, in the order Min, Max, then NumQuestionsToAsk.
    ''' </summary>
    Private _minNumberQuestions As Integer
    Private _maxNumberQuestions As Integer
    Private _numQuestionsToAsk As Integer
    ''' <summary>
    ''' The three requirement flags default to False. A hand-built object sends False for each one
    ''' to Update unless the caller sets it.
    ''' </summary>
    Private _isMultiSection As Boolean
    Private _isTestRequired As Boolean
    Private _isEvaluationRequired As Boolean
    ''' <summary>
    ''' Its place between the requirement flags and _passCriteriaValue matches its position in the
    ''' Insert and Update argument lists.
    ''' </summary>
    Private __PassCriteriaTypeID As Integer
    Private _passCriteriaValue As Integer
    ''' <summary>
    ''' RetirementDate, CourseStartDate, CourseEndDate and CreatedDate are plain strings.
    ''' Nothing here parses or checks them.
    ''' </summary>
    Private _retirementDate As String
    ''' <summary>
    ''' IsRetired and RetirementDate are independent fields; setting one does not change the
    ''' other.
    ''' </summary>
    Private _isRetired As Boolean
    ''' <summary>
    ''' IsActive is a third independent flag, and neither IsRetired nor RetirementDate changes it.
    ''' </summary>
    Private _isActive As Boolean
    ''' <summary>
    ''' Start and end dates are strings, and nothing checks that the start comes before the end.
    ''' </summary>
    Private _courseStartDate As String
    Private _courseEndDate As String
    ''' <summary>
    ''' Update sends this as well as Insert, so the value read from the row should be kept when
    ''' updating.
    ''' </summary>
    Private _createdByUser As Integer
    ''' <summary>
    ''' This is the last argument of both Insert and Update.
    ''' </summary>
    Private _createdDate As String

    ''' <summary>
    ''' This leaves every field at its type default. CBO creates CoursesInfo through a public
    ''' parameterless constructor before copying columns into properties, so this constructor must
    ''' stay public and parameterless.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Update reads this as its first argument and Delete as its only argument, and Courses_Insert
    ''' writes it.
    ''' </summary>
    Public Property CourseID() As Integer
        Get
            Return _courseID
        End Get
        Set(ByVal value As Integer)
            ' No check is made on the value, so 0 or a negative key is stored as given.
            _courseID = value
        End Set
    End Property

    ''' <summary>
    ''' The leading underscore means CBO fills this only from a reader column of the same
    ''' spelling. Insert and Update read it under this name too.
    ''' </summary>
    Public Property _ModuleID() As Integer
        Get
            ' The list queries take ModuleID as their own argument rather than reading it from
            ' this property.
            Return __ModuleID
        End Get
        Set(ByVal value As Integer)
            __ModuleID = value
        End Set
    End Property

    ''' <summary>
    ''' Insert and Update store this value, while Courses_SelectBy_CourseTypeID takes the matching
    ''' key as a separate argument instead of reading this property.
    ''' </summary>
    Public Property _CourseTypeID() As Integer
        Get
            Return __CourseTypeID
        End Get
        Set(ByVal value As Integer)
            __CourseTypeID = value
        End Set
    End Property

    ''' <summary>
    ''' This is the third positional argument of Insert and the fourth of Update, because CourseID
    ''' comes first there.
    ''' </summary>
    Public Property _EvaluationID() As Integer
        Get
            Return __EvaluationID
        End Get
        Set(ByVal value As Integer)
            __EvaluationID = value
        End Set
    End Property

    ''' <summary>
    ''' Courses_SelectBy_CourseAdminID is the list query for this key, and it takes the value as its
    ''' own argument.
    ''' </summary>
    Public Property _CourseAdminID() As Integer
        Get
            Return __CourseAdminID
        End Get
        Set(ByVal value As Integer)
            __CourseAdminID = value
        End Set
    End Property

    ''' <summary>
    ''' This is the fifth positional Insert argument and the sixth for Update, and the last of the
    ''' underscore-prefixed IDs before CEUs.
    ''' </summary>
    Public Property _LocationID() As Integer
        Get
            Return __LocationID
        End Get
        Set(ByVal value As Integer)
            __LocationID = value
        End Set
    End Property

    ''' <summary>
    ''' A value of 1.5 is exact in Single, but 0.1 is stored as the nearest binary fraction. Compare
    ''' CEUs with a tolerance rather than with equals.
    ''' </summary>
    Public Property CEUs() As Single
        Get
            Return _cEUs
        End Get
        Set(ByVal value As Single)
            _cEUs = value
        End Set
    End Property

    ''' <summary>
    ''' CourseName and CourseDesc have no length check in this class.
    ''' </summary>
    Public Property CourseName() As String
        Get
            Return _courseName
        End Get
        Set(ByVal value As String)
            _courseName = value
        End Set
    End Property

    ''' <summary>
    ''' This class does not keep this identifier unique. Courses_SelectBy_CourseIDNumber looks
    ''' courses up by it.
    ''' </summary>
    Public Property CourseIDNumber() As String
        Get
            Return _courseIDNumber
        End Get
        Set(ByVal value As String)
            _courseIDNumber = value
        End Set
    End Property

    Public Property CourseDesc() As String
        Get
            Return _courseDesc
        End Get
        Set(ByVal value As String)
            _courseDesc = value
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is stored here, including 0 or negatives.
    ''' </summary>
    Public Property MaxAttendees() As Integer
        Get
            Return _maxAttendees
        End Get
        Set(ByVal value As Integer)
            _maxAttendees = value
        End Set
    End Property

    Public Property MinNumberQuestions() As Integer
        Get
            Return _minNumberQuestions
        End Get
        Set(ByVal value As Integer)
            _minNumberQuestions = value
        End Set
    End Property

    Public Property MaxNumberQuestions() As Integer
        Get
            Return _maxNumberQuestions
        End Get
        Set(ByVal value As Integer)
            _maxNumberQuestions = value
        End Set
    End Property

    ''' <summary>
    ''' For example, Min 5, Max 10 and Ask 20 are stored and sent unchanged.
    ''' </summary>
    Public Property NumQuestionsToAsk() As Integer
        Get
            Return _numQuestionsToAsk
        End Get
        Set(ByVal value As Integer)
            _numQuestionsToAsk = value
        End Set
    End Property

    Public Property IsMultiSection() As Boolean
        Get
            Return _isMultiSection
        End Get
        Set(ByVal value As Boolean)
            _isMultiSection = value
        End Set
    End Property

    ''' <summary>
    ''' This is independent of IsEvaluationRequired, so setting one leaves the other unchanged.
    ''' </summary>
    Public Property IsTestRequired() As Boolean
        Get
            Return _isTestRequired
        End Get
        Set(ByVal value As Boolean)
            _isTestRequired = value
        End Set
    End Property

    Public Property IsEvaluationRequired() As Boolean
        Get
            Return _isEvaluationRequired
        End Get
        Set(ByVal value As Boolean)
            _isEvaluationRequired = value
        End Set
    End Property

    ''' <summary>
    ''' Both write procedures send this immediately before PassCriteriaValue, so the pair stays
    ''' adjacent in the argument lists.
    ''' </summary>
    Public Property _PassCriteriaTypeID() As Integer
        Get
            Return __PassCriteriaTypeID
        End Get
        Set(ByVal value As Integer)
            __PassCriteriaTypeID = value
        End Set
    End Property

    ''' <summary>
    ''' This is a plain Integer with no range check.
    ''' </summary>
    Public Property PassCriteriaValue() As Integer
        Get
            Return _passCriteriaValue
        End Get
        Set(ByVal value As Integer)
            _passCriteriaValue = value
        End Set
    End Property

    Public Property RetirementDate() As String
        Get
            Return _retirementDate
        End Get
        Set(ByVal value As String)
            _retirementDate = value
        End Set
    End Property

    ''' <summary>
    ''' Courses_SelectBy_IsRetired takes its filter flag as an argument rather than reading this
    ''' property.
    ''' </summary>
    Public Property IsRetired() As Boolean
        Get
            Return _isRetired
        End Get
        Set(ByVal value As Boolean)
            _isRetired = value
        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            Return _isActive
        End Get
        Set(ByVal value As Boolean)
            _isActive = value
        End Set
    End Property

    ''' <summary>
    ''' This is sent after IsActive and before CourseEndDate in both write procedures.
    ''' </summary>
    Public Property CourseStartDate() As String
        Get
            Return _courseStartDate
        End Get
        Set(ByVal value As String)
            _courseStartDate = value
        End Set
    End Property

    Public Property CourseEndDate() As String
        Get
            Return _courseEndDate
        End Get
        Set(ByVal value As String)
            _courseEndDate = value
        End Set
    End Property

    ''' <summary>
    ''' Courses_Update sends this too, so a value read with Courses_SelectByID should be kept when
    ''' editing.
    ''' </summary>
    Public Property CreatedByUser() As Integer
        Get
            Return _createdByUser
        End Get
        Set(ByVal value As Integer)
            _createdByUser = value
        End Set
    End Property

    ''' <summary>
    ''' This is stored as text, so whatever format the caller writes here is what Insert and Update
    ''' send.
    ''' </summary>
    Public Property CreatedDate() As String
        Get
            Return _createdDate
        End Get
        Set(ByVal value As String)
            _createdDate = value
        End Set
    End Property


End Class
