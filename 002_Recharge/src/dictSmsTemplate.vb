''' <summary>
''' Pairs the TemplateNamee and TemplateValuee strings; it has no behaviour.
''' </summary>
Public Class DictSmsTemplate
    Public TemplateNamee As String
    Public TemplateValuee As String
End Class
