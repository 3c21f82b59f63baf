Imports Syvoza.slBase.extDefs

''' <summary>
''' Loading the module, its buttons, its options and its update files, as the till calls them.
''' </summary>
Public Class ModuleTests
    <Fact>
    Public Sub InitModule_MakesTheConfiguredOperatorsManager()
        ' New cDetaxeConfig leaves operateur at its zero value.
        ' Options_Cancel_KeepsTheConfigAndTheManager shows that this value is EuroFreeShopping.
        Assert.Equal("", Start(New cDetaxeConfig))
        Assert.IsType(Of cEuroFreeShoppingDetaxeMgr)(Syvoza.slCaisse.Defs.gDetaxeMgr)
    End Sub

    <Fact>
    Public Sub InitModule_WithoutTheBridgeDll_AsksForAnUpdate()
        Start(New cDetaxeConfig)
        ' With the current folder moved to the temp folder, the next InitModule no longer finds
        ' the Euro Free Shopping files. The lookup therefore depends on the current folder.
        Environment.CurrentDirectory = IO.Path.GetTempPath()
        Assert.Contains("Les éléments Euro Free Shopping sont introuvables.", Shown(AddressOf frmCaisse2.InitModule))
    End Sub

    <Fact>
    Public Sub AddMenuItems_AddsTheThreeDetaxeButtons()
        Dim buttons As New ArrayList
        frmCaisse2.AddMenuItems(buttons)
        ' Assert.Equal compares the two sequences in order, so the order of the buttons is part of
        ' the check.
        Assert.Equal({"Options", "SearchDetaxe", "UpdateExtModule"}, buttons.Cast(Of cMenuDest).Select(Function(b) b.subName))
        Assert.All(buttons.Cast(Of cMenuDest), Sub(b) Assert.Equal("rbTabCaisse Détaxe", b.tab & " " & b.group))
        Assert.Equal(32, buttons.Cast(Of cMenuDest).Last().image.Width)
    End Sub

    ''' <summary>
    ''' Opens the options dialog from the till, lets answer fill it in, and returns the dialog.
    ''' </summary>
    Private Function Options(ByVal answer As Action(Of Form)) As Form
        Dim dialog As Form = Nothing
        ' A Windows Forms timer ticks through the thread's message loop, so it keeps running while
        ' frmCaisse2.Options waits on its dialog. Every 100 ms it looks for the open form named
        ' frmOptions.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = "frmOptions")
                                       ' The timer stops before answer runs, so answer runs only
                                       ' once, even if another tick arrives while answer is still
                                       ' handling the form.
                                       If dialog IsNot Nothing AndAlso timer.Enabled Then
                                           timer.Stop()
                                           answer(dialog)
                                       End If
                                   End Sub
            timer.Start()
            frmCaisse2.Options()
        End Using
        ' This is the form found by the last tick. It is Nothing if Options returned before any
        ' tick found frmOptions.
        Return dialog
    End Function

    <Fact>
    Public Sub Options_OK_SavesTheOperatorAndSwitchesTheManager()
        Start(New cDetaxeConfig With {.user = "boutique"})
        Options(Sub(f)
                    Assert.Equal("boutique", f.Controls.Find("tbUser", True)(0).Text)
                    CType(f.Controls.Find("cbDetaxeOperator", True)(0), ComboBox).SelectedValue = detaxeOperator.GlobalBlue
                    ' Choosing Global Blue hides the Euro Free Shopping account fields in gbEFS.
                    Assert.False(f.Controls.Find("gbEFS", True)(0).Visible)
                    CType(f.Controls.Find("btOK", True)(0), Button).PerformClick()
                End Sub)
        ' XmlSerializer writes the enum by its name, so OK has saved the chosen operator to the
        ' startup folder's config file.
        Assert.Contains("<operateur>GlobalBlue</operateur>", IO.File.ReadAllText(Application.StartupPath + "\detaxe.config.xml"))
        Assert.IsType(Of cGlobalBlueDetaxeMgr)(Syvoza.slCaisse.Defs.gDetaxeMgr)
    End Sub

    <Fact>
    Public Sub Options_Cancel_KeepsTheConfigAndTheManager()
        Start(New cDetaxeConfig)
        Dim manager As Object = Syvoza.slCaisse.Defs.gDetaxeMgr
        Options(Sub(f)
                    CType(f.Controls.Find("cbDetaxeOperator", True)(0), ComboBox).SelectedValue = detaxeOperator.GlobalBlue
                    CType(f.Controls.Find("btCancel", True)(0), Button).PerformClick()
                End Sub)
        ' Although the combo was changed, Cancel leaves both the file and cfgDetaxe at
        ' EuroFreeShopping.
        Assert.Contains("<operateur>EuroFreeShopping</operateur>", IO.File.ReadAllText(Application.StartupPath + "\detaxe.config.xml"))
        Assert.Equal(detaxeOperator.EuroFreeShopping, cfgDetaxe.operateur)
        ' Assert.Same checks that it is the very same manager instance, not only a manager of the
        ' same type.
        Assert.Same(manager, Syvoza.slCaisse.Defs.gDetaxeMgr)
    End Sub

    <Fact>
    Public Sub AddModuleAssociatedFiles_ListsTheBridgeOnlyForEuroFreeShopping()
        Dim files As New List(Of cExtModuleAssociatedFile)
        Start(New cDetaxeConfig)
        frmCaisse2.AddModuleAssociatedFiles(files)
        ' Single throws unless exactly one file was listed for Euro Free Shopping.
        Assert.Equal("KeenDev.AppNgine.Client.Bridge.dll", files.Single().sourceFile)
        Start(New cDetaxeConfig With {.operateur = detaxeOperator.GlobalBlue})
        ' AddModuleAssociatedFiles adds to the list it is given, so the list is cleared before the
        ' second call.
        files.Clear()
        frmCaisse2.AddModuleAssociatedFiles(files)
        Assert.Empty(files)
    End Sub
End Class
