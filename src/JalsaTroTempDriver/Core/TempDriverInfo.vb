' Finds the driver classes in the running assembly by reflection and describes each by its full
' type name and its DriverNameC and DescriptionC constants. GetTempDriverInfo builds the list of
' drivers. CreateTempDriverInstans or CreateTempDriverInstansByName then makes an instance from a
' full name, and that instance still needs Init before it can give readings.
Namespace Core
Public Class TempDriverInfo
    Public m_driverName As String
    Private m_fullName As String
    Private m_description As String
    Private Sub New(ByVal t As Type, ByVal asm As System.Reflection.Assembly)
        m_fullName = t.FullName
        ' A type without public DriverNameC and DescriptionC fields makes GetField return Nothing,
        ' and this line throws. The constants are static, so the argument passed to GetValue is
        ' ignored.
        m_driverName = t.GetField("DriverNameC").GetValue(asm).ToString
        m_description = t.GetField("DescriptionC").GetValue(asm).ToString
    End Sub

    Public Function CreateTempDriverInstans() As ITempDriver
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        ' CreateInstance calls the parameterless constructor and returns Nothing when no type has
        ' this name.
        Return asm.CreateInstance(Me.FullName)
    End Function
    Public Shared Function CreateTempDriverInstansByName(ByVal _fullName As String) As ITempDriver
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Return asm.CreateInstance(_fullName)
    End Function

    Public Overrides Function ToString() As String
        Return DriverName
    End Function

    Public ReadOnly Property FullName As String
        Get
            Return m_fullName
        End Get
    End Property

    Public ReadOnly Property DriverName As String
        Get
            Return m_driverName
        End Get
    End Property
    Public ReadOnly Property Description As String
        Get
            Return m_description
        End Get
    End Property

    Public Shared Function GetTempDriverInfo() As TempDriverInfo()
        Dim tempDriverInterfaceName As String = GetType(ITempDriver).FullName
        Dim li As List(Of TempDriverInfo) = New List(Of TempDriverInfo)

        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        For Each tp As Type In asm.GetTypes
            ' Only public, non-abstract, top-level classes that implement ITempDriver count.
            ' Nested types such as Config are excluded because IsPublic is false for them.
            If tp.IsClass AndAlso tp.IsPublic AndAlso
                tp.IsAbstract = False AndAlso
                tp.GetInterface(tempDriverInterfaceName) IsNot Nothing Then
                li.Add(New TempDriverInfo(tp, asm))
            End If
        Next

        Return li.ToArray
    End Function
End Class
End Namespace
