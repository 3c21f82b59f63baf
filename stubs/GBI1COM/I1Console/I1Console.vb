' Stand-in for Global Blue's I1Console. /ri lists the cheques kept in the install folder (this
' program's folder); /register records the install in the registry, as Global Blue's installer
' would, under the key through which the plug-in finds that folder.
Module I1Console
    Sub Main(ByVal args() As String)
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Select Case args.FirstOrDefault()
            Case "/register"
                Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Classes\CLSID\{5FA4F560-1379-3961-B8E9-A497134EBFC3}\InprocServer32")
                    key.SetValue("CodeBase", "file:///" & IO.Path.Combine(folder, "GBI1COM.dll"))
                End Using
            Case "/ri"
                Environment.CurrentDirectory = folder
                For Each c As XElement In GBI1COM.I1COM.LoadCheques().Root.Elements()
                    Console.WriteLine("{0}  {1}  {2}", c.@DocID, c.@GrossAmount, c.@State)
                Next
            Case Else
                Console.WriteLine("I1Console /ri | /register")
        End Select
    End Sub
End Module
