''' <summary>
''' Holds one tweet's fields as strings, with a nested user record that starts non-Nothing, and
''' parses created_at into a DateTime each time created_at_dt is read.
''' </summary>
Public Class TweetDefine
    Public id As String
    Public created_at As String
    Public ReadOnly Property created_at_dt As DateTime
        Get
            ' Text like "Wed Aug 27 13:08:45 +0000 2008" parses under invariant culture; any other
            ' layout throws FormatException.
            Return DateTime.ParseExact(created_at, "ddd MMM dd HH':'mm':'ss zzz yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo, Globalization.DateTimeStyles.None)
        End Get
    End Property
    Public source As String
    Public Class UserDefine
        Public name As String
        Public screen_name As String
        Public id As String
    End Class
    Public user As New UserDefine
    Public text As String
End Class
