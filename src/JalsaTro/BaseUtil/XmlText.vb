Imports System
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text


Namespace BaseUtil
''' <summary>
'''  Xml 序列化反序列化工具
''' </summary>
''' <remarks></remarks>
Public Class XmlText

    ''' <summary>
    ''' 将对象保存为 xml 格式
    ''' </summary>
    ''' <param name="obj"> 要保存的对象 </param>
    ''' <returns> xml 字符串 </returns>
    ''' <remarks></remarks>
    Public Shared Function XmlConvert(ByVal obj As Object) As String
        Using Stream As New MemoryStream
            Dim xs As New XmlSerializer(obj.GetType)
            xs.Serialize(Stream, obj)
            Stream.Position = 0
            Stream.Seek(0, SeekOrigin.Begin)
            ' XmlDeconvert turns the string back into bytes with UTF-8, so both directions must
            ' keep the same encoding.
            Dim AllLine As String = Encoding.GetEncoding("UTF-8").GetString(Stream.ToArray)
            Return AllLine
        End Using
    End Function

    ''' <summary>
    ''' 将 xml 转化为对象
    ''' </summary>
    ''' <param name="strXml"> xml 数据 </param>
    ''' <param name="T"> 要返回的类型 </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function XmlDeconvert(ByVal strXml As String, ByVal T As System.Type) As Object
        Using Stream As New MemoryStream
            Dim buff() As Byte = Encoding.GetEncoding("UTF-8").GetBytes(strXml)
            Stream.Write(buff, 0, buff.Length)
            Stream.Position = 0
            Stream.Seek(0, SeekOrigin.Begin)
            ' T must be the type that was serialized; callers cast the returned Object.
            Dim xs As New XmlSerializer(T)
            Dim obj As Object
            Dim settings As New XmlReaderSettings
            ' A document carrying a DOCTYPE throws instead of being parsed, and no external
            ' resource is resolved.
            settings.DtdProcessing = DtdProcessing.Prohibit
            settings.XmlResolver = Nothing
            Using reader As XmlReader = XmlReader.Create(Stream, settings)
                obj = xs.Deserialize(reader)
            End Using
            Return obj
        End Using
    End Function


    ''' <summary>
    ''' 写入文件
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <param name="file"></param>
    ''' <remarks></remarks>
    Public Shared Sub WriteXmlFile(ByVal obj As Object, ByVal file As String)
        Dim allline As String = XmlConvert(obj)
        ' Overwrites any existing file; StreamWriter writes UTF-8, which ReadXmlFie reads back.
        Using strem As New StreamWriter(file)
            strem.Write(allline)
        End Using
    End Sub

    ''' <summary>
    ''' 读取 xml 文件到对象
    ''' </summary>
    ''' <param name="t"></param>
    ''' <param name="file"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ReadXmlFie(ByVal T As System.Type, ByVal file As String) As Object
        Dim allline As String = ""
        ' A missing file throws here rather than returning Nothing.
        Using strem As New StreamReader(file)
            allline = strem.ReadToEnd
        End Using
        Return XmlDeconvert(allline, T)
    End Function

End Class
End Namespace
