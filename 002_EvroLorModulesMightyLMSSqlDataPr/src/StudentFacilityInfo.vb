' Holds the facility details returned for one student. It has no key field, and CBO fills it by
' matching result column names to these property names, so the two sets of names must agree.
' OtherFacilityName is a separate text field beside the IsOther flag.
Imports DotNetNuke
Public Class StudentFacilityInfo
	Private _facilityType As String
	Private _isAffiliate As Boolean
	Private _isOther As Boolean
	Private _otherFacilityName As String

	Public Sub New()
	End Sub

	Public Property FacilityType() As String
		Get
			Return _facilityType
		End Get
		Set(ByVal Value As String)
			_facilityType = Value
		End Set
	End Property
	Public Property IsAffiliate() As Boolean
		Get
			Return _isAffiliate
		End Get
		Set(ByVal Value As Boolean)
			_isAffiliate = Value
		End Set
	End Property
	Public Property IsOther() As Boolean
		Get
			Return _isOther
		End Get
		Set(ByVal Value As Boolean)
			_isOther = Value
		End Set
	End Property
	Public Property OtherFacilityName() As String
		Get
			Return _otherFacilityName
		End Get
		Set(ByVal Value As String)
			_otherFacilityName = Value
		End Set
	End Property
End Class
