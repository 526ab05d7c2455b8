' Stand-in for GrapeCity.Win.Input.DateTimeEx: the value of a date control. A class, so an
' empty control holds Nothing; it converts to and from Date without a cast.

Imports System.Globalization

Namespace Global.GrapeCity.Win.Input

    Public Class DateTimeEx
        Implements IComparable

        Private ReadOnly m_datValue As Date

        Public Sub New(ByVal value As Date)
            m_datValue = value
        End Sub

        Public Shared Function FromDateTime(ByVal value As Date) As DateTimeEx
            Return New DateTimeEx(value)
        End Function

        ''' <summary>The date part, time 00:00.</summary>
        Public ReadOnly Property [Date] As Date
            Get
                Return m_datValue.Date
            End Get
        End Property

        Public Function AddMonths(ByVal months As Integer) As DateTimeEx
            Return New DateTimeEx(m_datValue.AddMonths(months))
        End Function

        Public Function AddDays(ByVal days As Double) As DateTimeEx
            Return New DateTimeEx(m_datValue.AddDays(days))
        End Function

        Public Overloads Function ToString(ByVal format As String) As String
            Return m_datValue.ToString(format, CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function ToString() As String
            Return m_datValue.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If TypeOf obj Is DateTimeEx Then Return m_datValue = CType(obj, DateTimeEx).m_datValue
            If TypeOf obj Is Date Then Return m_datValue = CDate(obj)
            Return False
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return m_datValue.GetHashCode()
        End Function

        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            If obj Is Nothing Then Return 1
            If TypeOf obj Is DateTimeEx Then Return m_datValue.CompareTo(CType(obj, DateTimeEx).m_datValue)
            Return m_datValue.CompareTo(CDate(obj))
        End Function

        Public Shared Widening Operator CType(ByVal value As Date) As DateTimeEx
            Return New DateTimeEx(value)
        End Operator

        ''' <summary>Nothing becomes the empty Date, as VB converts Nothing to Date.</summary>
        Public Shared Widening Operator CType(ByVal value As DateTimeEx) As Date
            If value Is Nothing Then Return Nothing
            Return value.m_datValue
        End Operator

        ' Nothing sorts before every date, as an empty field does.
        Private Shared Function Compare(ByVal a As DateTimeEx, ByVal b As DateTimeEx) As Integer
            If a Is Nothing Then Return If(b Is Nothing, 0, -1)
            Return a.CompareTo(b)
        End Function

        Public Shared Operator <(ByVal a As DateTimeEx, ByVal b As DateTimeEx) As Boolean
            Return Compare(a, b) < 0
        End Operator

        Public Shared Operator >(ByVal a As DateTimeEx, ByVal b As DateTimeEx) As Boolean
            Return Compare(a, b) > 0
        End Operator

        Public Shared Operator <=(ByVal a As DateTimeEx, ByVal b As DateTimeEx) As Boolean
            Return Compare(a, b) <= 0
        End Operator

        Public Shared Operator >=(ByVal a As DateTimeEx, ByVal b As DateTimeEx) As Boolean
            Return Compare(a, b) >= 0
        End Operator

        Public Shared Operator =(ByVal a As DateTimeEx, ByVal b As DateTimeEx) As Boolean
            Return Compare(a, b) = 0
        End Operator

        Public Shared Operator <>(ByVal a As DateTimeEx, ByVal b As DateTimeEx) As Boolean
            Return Compare(a, b) <> 0
        End Operator
    End Class

End Namespace
