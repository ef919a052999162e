Option Explicit On 

Namespace Database
'''<summary>
''' Utility class for database conversion functions
'''</summary>
Public Class dbUtility

#Region "Convert bad or missing database values to acceptable data"
	
	'''<summary>
	''' validate a numeric value, returning zero if the actual value is not numeric
	''' or is DBNull
	'''</summary>
    Public Shared Function NullToZero(ByVal o As Object) As Double

        ' All three checks always run, so a missing value and a non-numeric value both give 0. For
        ' example "12.5" gives 12.5 and "abc" gives 0.
        Dim b As Boolean = False

        If (o Is Nothing) Then b = True
        If (Convert.IsDBNull(o)) Then b = True
        If Not (IsNumeric(o)) Then b = True

        If b Then
            Return 0
        Else
            ' Only reached once IsNumeric has accepted the value, so this conversion does not meet
            ' text it cannot parse.
            Return Convert.ToDouble(o)
        End If

    End Function

    '''<summary>
    ''' validate a string value, returning empty string if the actual value is missing
    ''' or is DBNull
    '''</summary>
    Public Shared Function NullToString(ByVal o As Object) As String

        ' Empty text and a missing value both come back as "", so callers cannot tell them apart.
        Dim b As Boolean = False

        If (o Is Nothing) Then b = True
        If (Convert.IsDBNull(o)) Then b = True

        If b Then
            Return ""
        Else
            ' Non-string values come back as text, for example 5 gives "5".
            Return Convert.ToString(o)
        End If

    End Function

    '''<summary>
    ''' validate a date value, returning the minimum acceptable date if the actual value is not a date
    ''' or is DBNull
    '''</summary>
    Public Shared Function NullToDate(ByVal o As Object) As DateTime

        Dim b As Boolean = False

        If (o Is Nothing) Then b = True
        If (Convert.IsDBNull(o)) Then b = True
        ' Any value IsDate rejects gets the fixed default below, the same as a null.
        If Not (IsDate(o)) Then b = True

        If b Then
            Return New DateTime(1918, 1, 1)
        Else
            Return Convert.ToDateTime(o)
        End If

    End Function

	'''<summary>
    ''' validate a boolean value, returning False if the actual value is missing
	''' or is DBNull
    '''</summary>
    Public Shared Function NullToBool(ByVal o As Object) As Boolean

        ' Only a missing value maps to False. Any other value goes to Convert.ToBoolean.
        Dim b As Boolean = False

        If (o Is Nothing) Then b = True
        If (Convert.IsDBNull(o)) Then b = True

        If b Then
            Return False
        Else
            ' Numbers give True when nonzero. Text must read "True" or "False", otherwise
            ' Convert.ToBoolean throws a FormatException.
            Return Convert.ToBoolean(o)
        End If

    End Function

    '''<summary>
    ''' validate a Guid value, returning a new Guid if the actual value is missing
    ''' or is DBNull
    '''</summary>
    Public Shared Function NullToGuid(ByVal o As Object) As Guid

        Dim b As Boolean = False

        If (o Is Nothing) Then b = True
        If (Convert.IsDBNull(o)) Then b = True

        If b Then
            ' Each call gives a different Guid, so two missing values never compare equal.
            Return Guid.NewGuid()
        Else
            ' This is an unboxing cast. A value that is not a boxed Guid, such as Guid text,
            ' throws an InvalidCastException here.
            Return CType(o, Guid)
        End If

    End Function

#End Region

End Class
End Namespace
