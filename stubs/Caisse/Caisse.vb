' Example till: a short stand-in for the till program that loads extDetaxe. It does the host's part
' for the one command on its command line:
'   (none)                  lists the module's menu buttons
'   Options, SearchDetaxe   calls that button's Shared Sub of frmCaisse2
'   UpdateExtModule FOLDER  the till's module update: copies the module's files from FOLDER here
'   process N, cancel N     issues or cancels the refund of ticket N
Imports extDetaxe
Imports Syvoza.slBase.extDefs

Module Caisse
    Sub Main(ByVal args() As String)
        Syvoza.slConnect.defs.gDBConfigMgr.cxString = Configuration.ConfigurationManager.ConnectionStrings("Detail").ConnectionString
        frmCaisse2.InitModule()

        Dim buttons As New ArrayList
        frmCaisse2.AddMenuItems(buttons)
        Select Case args.FirstOrDefault()
            Case Nothing
                For Each b As cMenuDest In buttons
                    Console.WriteLine("{0} / {1} : {2} ({3})", b.tab, b.group, b.label, b.subName)
                Next
            Case "UpdateExtModule"
                Dim files As New List(Of cExtModuleAssociatedFile)
                frmCaisse2.AddModuleAssociatedFiles(files)
                For Each f As cExtModuleAssociatedFile In files
                    IO.File.Copy(IO.Path.Combine(args(1), f.sourceFile), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f.destFile), True)
                    Console.WriteLine("Copié : " & f.destFile)
                Next
            Case "process"
                Console.WriteLine(Syvoza.slCaisse.Defs.gDetaxeMgr.ProcessDetaxe(CInt(args(1))))
            Case "cancel"
                Console.WriteLine(Syvoza.slCaisse.Defs.gDetaxeMgr.CancelDetaxe(CInt(args(1))))
            Case Else
                If buttons.Cast(Of cMenuDest)().Any(Function(b) b.subName = args(0)) Then GetType(frmCaisse2).GetMethod(args(0)).Invoke(Nothing, Nothing)
        End Select
    End Sub
End Module
