' Stand-in for the till program's own libraries (slBase, slTools, slCaisse, slConnect), which load
' the plug-in and cannot be had here: only the members that extDetaxe uses.

Namespace slBase
    ''' <summary>
    ''' Base of the till's dialogs.
    ''' </summary>
    Public Class frmBaseDlg
        Inherits Form
    End Class
End Namespace

Namespace slBase.extDefs
    ''' <summary>
    ''' A button that a module asks the till for; subName is the module's Shared Sub it calls.
    ''' </summary>
    Public Class cMenuDest
        Public tab, group, label, subName, tooltip As String
        Public image As Image

        Public Sub New(ByVal tab As String, ByVal group As String, ByVal label As String, ByVal subName As String, ByVal image As Image, ByVal tooltip As String)
            Me.tab = tab
            Me.group = group
            Me.label = label
            Me.subName = subName
            Me.image = image
            Me.tooltip = tooltip
        End Sub
    End Class

    ''' <summary>
    ''' A file that the till's module update copies from sourceFile to destFile.
    ''' </summary>
    Public Class cExtModuleAssociatedFile
        Public sourceFile As String
        Public destFile As String
    End Class
End Namespace

Namespace slTools
    Public Class cXMLConfig
        ''' <summary>
        ''' Reads file as the type of defaults; defaults itself when the file is absent.
        ''' </summary>
        Public Shared Function LoadConfig(ByVal file As String, ByVal defaults As Object) As Object
            If Not IO.File.Exists(file) Then Return defaults
            Using s As IO.Stream = IO.File.OpenRead(file)
                Return New Xml.Serialization.XmlSerializer(defaults.GetType()).Deserialize(s)
            End Using
        End Function

        Public Shared Sub SaveConfig(ByVal file As String, ByVal config As Object)
            Using s As IO.Stream = IO.File.Create(file)
                Call New Xml.Serialization.XmlSerializer(config.GetType()).Serialize(s, config)
            End Using
        End Sub
    End Class

    Public Class SyvozaMessage
        ''' <summary>
        ''' The till shows a message box; here the lines go to the console, the title (last) last.
        ''' </summary>
        Public Shared Sub Show(ByVal ParamArray lines() As String)
            Console.WriteLine(String.Join(Environment.NewLine, lines))
        End Sub
    End Class
End Namespace

Namespace slCaisse
    ''' <summary>
    ''' The refund manager that the till calls for a ticket marked for refund.
    ''' </summary>
    Public Interface IDetaxeMgr
        Function ProcessDetaxe(ByVal idTicket As Integer) As Boolean
        Function CancelDetaxe(ByVal idTicket As Integer) As Boolean
        Function CheckConfig() As Boolean
        Sub RemoveResolveHandler()
    End Interface

    Public Module Defs
        Public gDetaxeMgr As IDetaxeMgr
    End Module
End Namespace

Namespace slConnect
    Public Class cDBConfigMgr
        Public cxString As String
    End Class

    Public Module defs
        Public gDBConfigMgr As New cDBConfigMgr
    End Module
End Namespace
