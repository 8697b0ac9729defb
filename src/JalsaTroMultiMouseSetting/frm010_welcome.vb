''' <summary>
''' A welcome form class that declares no members of its own.
''' </summary>
Public Class frm010_welcome

End Class
