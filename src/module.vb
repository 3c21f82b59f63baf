' Holds the tax-refund module's shared state: the loaded config, the operator and refund-mode
' enums with their display labels, and a country list. The frmCaisse2 shared methods load the
' config from an XML file beside the executable and put the manager matching the configured
' operator into Syvoza.slCaisse.Defs.gDetaxeMgr. They also register the module's menu entries and
' list the bridge DLL only for EuroFreeShopping. The options dialog saves the config and rebuilds
' the manager. InitModule has to run before SearchDetaxe, which casts whatever gDetaxeMgr holds.
Option Strict On
Option Explicit On 
Imports Syvoza.slBase.extDefs

Public Module defs
    Public cfgDetaxe As New cDetaxeConfig
    Public Enum detaxeOperator
        EuroFreeShopping
        GlobalBlue
    End Enum
    ''' <summary>
    ''' The keys are the enum values and the values are the display names; frmOptions binds its
    ''' combo to this dictionary.
    ''' </summary>
    Public lstOperator As New Dictionary(Of detaxeOperator, String) From {{detaxeOperator.EuroFreeShopping, "Euro Free Shopping"}, {detaxeOperator.GlobalBlue, "Global Blue"}}

    Public Enum modeRemb
        CreditCard
        Transfer
        Cheque
        Especes
        Aeroport
        Avance
    End Enum
    Public lstModeRemb As New Dictionary(Of modeRemb, String) From {{modeRemb.CreditCard, "Carte bancaire"}, {modeRemb.Transfer, "Virement"}, {modeRemb.Cheque, "Chèque"},
       {modeRemb.Especes, "Espèces"}, {modeRemb.Aeroport, "Aéroport"}, {modeRemb.Avance, "Détaxe avancée"}}
    Public lstPays As Dictionary(Of String, String)
End Module

Public Class frmCaisse2
    Shared configFile As String = Application.StartupPath + "\detaxe.config.xml"

    Public Shared Sub InitModule()
        ' chargement de la config detaxe
        cfgDetaxe = CType(Syvoza.slTools.cXMLConfig.LoadConfig(configFile, cfgDetaxe), cDetaxeConfig)

        InitDetaxeMgr()
    End Sub

    Private Shared Sub InitDetaxeMgr()
        ' gestion du detaxe
        If Not Syvoza.slCaisse.Defs.gDetaxeMgr Is Nothing Then
            Syvoza.slCaisse.Defs.gDetaxeMgr.RemoveResolveHandler()
        End If
        ' There is no Case Else, so any other operator value leaves gDetaxeMgr as it was before
        ' CheckConfig runs.
        Select Case cfgDetaxe.operateur
            Case detaxeOperator.EuroFreeShopping
                Syvoza.slCaisse.Defs.gDetaxeMgr = New cEuroFreeShoppingDetaxeMgr()
            Case detaxeOperator.GlobalBlue
                Syvoza.slCaisse.Defs.gDetaxeMgr = New cGlobalBlueDetaxeMgr()
        End Select

        Syvoza.slCaisse.Defs.gDetaxeMgr.CheckConfig()
    End Sub

    Public Shared Sub AddMenuItems(ByRef buttons As ArrayList)
        ' Here the fourth argument matches the shared method names Options and SearchDetaxe.
        buttons.Add(New cMenuDest("rbTabCaisse", "Détaxe", "Options", "Options", Nothing, "Options de détaxe"))
        buttons.Add(New cMenuDest("rbTabCaisse", "Détaxe", "Recherche détaxe", "SearchDetaxe", Nothing, "Liste des ventes détaxées"))
        buttons.Add(New cMenuDest("rbTabCaisse", "Détaxe", "Mise à jour", "UpdateExtModule", My.Resources.update_32, "Mise à jour du module"))
    End Sub

    Public Shared Sub AddModuleAssociatedFiles(ByRef associatedFiles As List(Of cExtModuleAssociatedFile))
        ' uniquement pour Euro Free Shopping
        If cfgDetaxe.operateur = defs.detaxeOperator.EuroFreeShopping Then
            associatedFiles.Add(New cExtModuleAssociatedFile() With {.sourceFile = "KeenDev.AppNgine.Client.Bridge.dll", .destFile = "KeenDev.AppNgine.Client.Bridge.dll"})
        End If
    End Sub

    Public Shared Sub Options()
        Using dlg As New frmOptions(cfgDetaxe)
            ' The config is saved only when the dialog returns OK.
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' sauvegarde de la config detaxe
                Syvoza.slTools.cXMLConfig.SaveConfig(configFile, cfgDetaxe)

                ' Rebuilding the manager makes a changed operator take effect without reloading
                ' the module.
                InitDetaxeMgr()
            End If
        End Using
    End Sub

    Public Shared Sub SearchDetaxe()
        CType(Syvoza.slCaisse.Defs.gDetaxeMgr, cDetaxeMgr).Search()
    End Sub
End Class
