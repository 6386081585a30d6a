''' <summary>
''' Stores one text message in a private field, readable and writable through a property that
''' applies no checks.
''' </summary>
Public Class ReportObject
    ''' <summary>
    ''' Stays Nothing until Message is first assigned, so readers may get Nothing back.
    ''' </summary>
    Private _message As String

    Public Property Message As String
        Get
            Return _message
        End Get
        Set(ByVal value As String)
            _message = value
        End Set
    End Property

End Class
