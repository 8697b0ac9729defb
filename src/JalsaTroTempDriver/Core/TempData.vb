' Holds one reading, temperature and humidity, both 0 until a driver sets them.
Namespace Core
Public Class TempData
    Public Temp As Double
    Public Hum As Double

End Class
End Namespace
