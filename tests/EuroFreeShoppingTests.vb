''' <summary>
''' Refunds through Euro Free Shopping, as the till asks gDetaxeMgr for them.
''' </summary>
Public Class EuroFreeShoppingTests
    Private ReadOnly manager As Syvoza.slCaisse.IDetaxeMgr

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from Start's fresh database
    ''' and deleted EFSForms.xml; the manager is read only after Start has loaded the module.
    ''' </summary>
    Public Sub New()
        Start(New cDetaxeConfig With {.user = "boutique", .password = "secret"})
        manager = Syvoza.slCaisse.Defs.gDetaxeMgr
    End Sub

    <Fact>
    Public Sub ProcessDetaxe_SendsTheTicketsLinesAndStoresTheReference()
        Assert.True(manager.ProcessDetaxe(1))
        Assert.Equal(TicketLines, Requested("EFSForms.xml"))
        ' The form count restarts at zero, so the first reference is EFS000001.
        Assert.Equal("1|EFS000001", Ticket(1))
    End Sub

    <Fact>
    Public Sub ProcessDetaxe_Refused_ResetsTheRefundStatusAndShowsTheMessage()
        cfgDetaxe.password = ""
        Assert.Contains("Message: Identifiant ou mot de passe manquant", Refused(Function() manager.ProcessDetaxe(1)))
        Assert.Equal("0|", Ticket(1))
    End Sub

    <Fact>
    Public Sub CancelDetaxe_CancelsTheFormAndResetsTheRefundStatus()
        manager.ProcessDetaxe(1)
        Assert.True(manager.CancelDetaxe(1))
        Assert.Equal("0|", Ticket(1))
        ' 350.00 is the two lines' gross: 100.00 plus 250.00.
        Assert.Contains("EFS000001  350.00  Cancelled", Shown(AddressOf frmCaisse2.SearchDetaxe))
    End Sub

    <Fact>
    Public Sub CancelDetaxe_AlreadyCancelled_ShowsNothingAndKeepsTheTicket()
        manager.ProcessDetaxe(1)
        manager.CancelDetaxe(1)
        Query("UPDATE Ticket SET detaxe = 1, refDetaxe = 'EFS000001'")
        Assert.Equal("", Refused(Function() manager.CancelDetaxe(1)))
        Assert.Equal("1|EFS000001", Ticket(1))
    End Sub

    <Fact>
    Public Sub CancelDetaxe_UnknownReference_ShowsTheMessageAndKeepsTheTicket()
        Query("UPDATE Ticket SET refDetaxe = 'EFS999999'")
        Assert.Contains("Message: Formulaire inconnu : EFS999999", Refused(Function() manager.CancelDetaxe(1)))
        Assert.Equal("1|EFS999999", Ticket(1))
    End Sub
End Class
