''' <summary>
''' Settings of the refund plug-in, kept in detaxe.config.xml by cXMLConfig.
''' </summary>
Public Class cDetaxeConfig
    Public operateur As detaxeOperator
    ''' <summary>
    ''' Euro Free Shopping account.
    ''' </summary>
    Public user As String
    Public password As String
End Class
