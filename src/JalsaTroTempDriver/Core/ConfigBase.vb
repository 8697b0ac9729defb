' Base for driver settings classes. LoadConfig turns an XML file into an object of the given type,
' and SaveConfig writes the current instance back through the same helpers.
Namespace Core
Public Class ConfigBase

    Public Shared Function LoadConfig(ByVal T As System.Type, ByVal xmlFile As String)
        ' SerializableAttributeがあり、引数を持たないコンストラクタを持つことが条件
        ' シリアライズ対象はpublicなフィールドまたはプロパティであること
        Dim configObject As Object = BaseUtil.XmlText.ReadXmlFie(T, xmlFile)
        ' It returns Object, so each caller casts the result to its own Config type.
        Return configObject
    End Function
    Public Sub SaveConfig(xmlFile As String)
        BaseUtil.XmlText.WriteXmlFile(Me, xmlFile)
    End Sub

End Class
End Namespace
