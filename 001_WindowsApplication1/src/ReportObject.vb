Public Class ReportObject
    ''' <summary>
    ''' Only the setter writes this field, so it holds a String or Nothing.
    ''' </summary>
    Private _message As Object

    Public Property Message As String
        Get
            Return CStr(_message)
        End Get
        Set(ByVal value As String)
            _message = value
        End Set
    End Property

End Class
