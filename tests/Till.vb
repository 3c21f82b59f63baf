Imports Microsoft.Win32
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Does the till's part, as stubs/Caisse does, on a fresh copy of the sample database.
''' </summary>
Module Till
    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' The Global Blue stand-in's install folder: I1Console's output, beside this one.
    ''' </summary>
    Public ReadOnly I1Folder As String = Folder.Replace(IO.Path.Combine("tests", "bin"), IO.Path.Combine("stubs", "GBI1COM", "I1Console", "bin"))
    Const I1Key As String = "SOFTWARE\Classes\CLSID\{5FA4F560-1379-3961-B8E9-A497134EBFC3}"

    ''' <summary>
    ''' Saves config as detaxe.config.xml, then loads the module; returns the messages shown.
    ''' </summary>
    Function Start(ByVal config As cDetaxeConfig) As String
        Environment.CurrentDirectory = Folder
        IO.File.Delete("EFSForms.xml")
        IO.File.Delete(IO.Path.Combine(I1Folder, "I1Cheques.xml"))
        IO.File.Delete("Detail.sdf")
        Query(IO.File.ReadAllText("Detail.sql"))
        Syvoza.slConnect.defs.gDBConfigMgr.cxString = "Data Source=Detail.sdf"
        Syvoza.slTools.cXMLConfig.SaveConfig(Application.StartupPath + "\detaxe.config.xml", config)
        Return Shown(AddressOf frmCaisse2.InitModule)
    End Function

    ''' <summary>
    ''' Calls the manager, which must answer False, and returns the messages it showed.
    ''' </summary>
    Function Refused(ByVal managerCall As Func(Of Boolean)) As String
        Dim result As Boolean = True
        Dim messages As String = Shown(Sub() result = managerCall())
        Assert.False(result)
        Return messages
    End Function

    Function Shown(ByVal action As Action) As String
        Dim out As New IO.StringWriter, console As IO.TextWriter = System.Console.Out
        System.Console.SetOut(out)
        Try
            action()
        Finally
            System.Console.SetOut(console)
        End Try
        Return out.ToString()
    End Function

    Function Query(ByVal sql As String, Optional ByVal id As Integer = 0) As Object
        Using con As New SqliteConnection("Data Source=" & IO.Path.Combine(Folder, "Detail.sdf")), command As New SqliteCommand(sql, con)
            command.Parameters.AddWithValue("@id", id)
            con.Open()
            Return If(sql.StartsWith("SELECT"), command.ExecuteScalar(), command.ExecuteNonQuery())
        End Using
    End Function

    ''' <summary>
    ''' The ticket's refund status and reference, as "status|reference".
    ''' </summary>
    Function Ticket(ByVal id As Integer) As String
        Return CStr(Query("SELECT detaxe || '|' || ifnull(refDetaxe, '') FROM Ticket WHERE id = @id", id))
    End Function

    ''' <summary>
    ''' The sample ticket 1's lines as a refund request holds them: code, gross, unit gross, VAT,
    ''' quantity and the description cut to 50 characters.
    ''' </summary>
    Public ReadOnly TicketLines() As String = {"1 100.00 33.33 20.00 3 Sac cabas en cuir grainé grand format Maroquinerie", "2 250.00 250.00 20.00 1 Veste croisée Prêt-à-porter Bleu marine"}

    ''' <summary>
    ''' The lines of the requests that an operator's stand-in kept in file.
    ''' </summary>
    Function Requested(ByVal file As String) As String()
        Return XDocument.Load(file)...<DetailedAmount>.Select(Function(a) String.Join(" ", a.Elements().Select(Function(e) e.Value))).ToArray()
    End Function

    ''' <summary>
    ''' Records the Global Blue stand-in's install as its installer would, or removes it.
    ''' </summary>
    Sub RegisterGlobalBlue(ByVal installed As Boolean)
        Registry.LocalMachine.DeleteSubKeyTree(I1Key, False)
        If installed Then Registry.LocalMachine.CreateSubKey(I1Key & "\InprocServer32").SetValue("CodeBase", "file:///" & IO.Path.Combine(I1Folder, "GBI1COM.dll"))
    End Sub
End Module
