' Submits and cancels tax-refund cheques for shop tickets through the bridge's
' DetaxManagerWrapper. ProcessDetaxe turns the ticket's lines into an XML cheque request and
' records the returned reference on the ticket when creation succeeds. On a warning or an error,
' it resets the ticket's refund status instead. CancelDetaxe sends the ticket's stored refund
' info, and only a successful cancellation resets that status. The create, cancel and search calls
' each build a new wrapper from the same affiliate code and the configured credentials.
Imports Syvoza.slTools.SyvozaMessage
Imports System.Xml.Linq
Imports KeenDev.AppNgine.Client.Bridge

Public Class cEuroFreeShoppingDetaxeMgr
    Inherits cDetaxeMgr

    Public Overrides Function ProcessDetaxe(ByVal idTicket As Integer) As Boolean
        ' The skeleton is parsed first so that the ChequeDetails node exists for the product
        ' amounts to be attached to below.
        Dim xc As XDocument = XDocument.Parse("<?xml version='1.0' encoding='utf-8' ?>" & _
                                        "<Message>" & _
                                        "<ChequeRequest>" & _
                                        "<ChequeDetails>" & _
                                        "</ChequeDetails>" & _
                                        "</ChequeRequest>" & _
                                        "</Message>")
        Dim xChequeDetails As XElement = xc.Elements("Message").Elements("ChequeRequest").Elements("ChequeDetails").ElementAtOrDefault(0)

        Using tdc As New dcTicketDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
            ' Each ticket line becomes one DetailedAmount; for example, pVente 30 with quantite 3
            ' gives UnitGrossAmount 10. CInt rounds the quantity, and the description is cut to 50
            ' characters. A ticket with no lines still sends an empty Amounts element.
            Dim xProducts As New XElement("Amounts", From lt In tdc.TicketLigne Where lt.idTicket = idTicket Select New XElement("DetailedAmount", New XElement("ProductCode", lt.idArticle), New XElement("GrossAmount", FormatAmount(lt.pVente)), New XElement("UnitGrossAmount", FormatAmount(lt.pVente / lt.quantite)), New XElement("VATRate", FormatAmount(lt.TVA)), New XElement("Quantity", CInt(lt.quantite)), New XElement("GoodDescription", Left(String.Concat(lt.Article.Model.nom, " ", lt.Article.Model.SousCategorie.Categorie.nom, " ", lt.Article.couleur.nom), 50))))
            xChequeDetails.Add(xProducts)
        End Using

        Dim detaxeCreation As KeenDev.AppNgine.Client.Bridge.CreationResult = New DetaxManagerWrapper("AFFILIATE_FRANCE_LIVE", defs.cfgDetaxe.user, defs.cfgDetaxe.password).Create(xc.ToString(), "syvoza 1.0")

        Select Case detaxeCreation.State
            Case KeenDev.AppNgine.Client.Bridge.Result.States.Succeeded
                SetTicketDetaxeInfo(idTicket, detaxeCreation.Reference)

                Return True
            ' A warning counts as a failure, but unlike the error branch it resets the status
            ' without showing any message.
            Case KeenDev.AppNgine.Client.Bridge.Result.States.Warning
                CancelDetaxeStatus(idTicket)
                Return False
            Case Else
                CancelDetaxeStatus(idTicket)
                Show("Une erreur s'est produite lors de l'enregistrement de la détaxe", String.Concat("Code de l'erreur: ", CStr(detaxeCreation.State)), String.Concat("Message: ", detaxeCreation.Comment), "Détaxe Euro Free Shopping")

                Return False
        End Select
    End Function

    Public Overrides Function CancelDetaxe(ByVal idTicket As Integer) As Boolean
        Dim detaxeCancellation As KeenDev.AppNgine.Client.Bridge.CancellationResult = New DetaxManagerWrapper("AFFILIATE_FRANCE_LIVE", defs.cfgDetaxe.user, defs.cfgDetaxe.password).Cancel(GetDetaxeInfo(idTicket))

        ' The ticket's refund status is reset only on success; after a warning or an error the
        ' ticket keeps its refund info.
        Select Case detaxeCancellation.State
            Case KeenDev.AppNgine.Client.Bridge.Result.States.Succeeded
                CancelDetaxeStatus(idTicket)
                Return True
            Case KeenDev.AppNgine.Client.Bridge.Result.States.Warning
                Return False
            Case KeenDev.AppNgine.Client.Bridge.Result.States.NotImplemented
                Show("non implémenté", "Détaxe EFS")
                Return False
            Case Else
                Show("Une erreur s'est produite lors de l'annulation de la détaxe", "Code de l'erreur: " & detaxeCancellation.State, "Message: " & detaxeCancellation.Comment, "Détaxe Euro Free Shopping")
                Return False
        End Select
    End Function

    Friend Overrides Sub Search()
        Call New DetaxManagerWrapper("AFFILIATE_FRANCE_LIVE", defs.cfgDetaxe.user, defs.cfgDetaxe.password).Menu()
    End Sub

    Public Overrides Function CheckConfig() As Boolean
        ' The relative path is resolved against the process's current directory, not necessarily
        ' the application folder.
        If IO.File.Exists("KeenDev.AppNgine.Client.Bridge.dll") Then
            Return True
        Else
            Show("Les éléments Euro Free Shopping sont introuvables.", "Lancez une mise à jour de ce module", "Détaxe")
            Return False
        End If
    End Function

    Public Overrides Sub RemoveResolveHandler()

    End Sub
End Class
