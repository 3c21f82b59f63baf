''' <summary>
''' Refunds through Global Blue, as the till asks gDetaxeMgr for them, with the stand-in installed.
''' </summary>
Public Class GlobalBlueTests
    Implements IDisposable
    Private ReadOnly manager As Syvoza.slCaisse.IDetaxeMgr

    Public Sub New()
        ' Registration comes before Start. CheckConfig_WithoutTheInstall_ShowsTheMessage shows
        ' that InitModule reports Global Blue missing once the registration is removed.
        RegisterGlobalBlue(True)
        Start(New cDetaxeConfig With {.operateur = detaxeOperator.GlobalBlue})
        manager = Syvoza.slCaisse.Defs.gDetaxeMgr
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes the instance after each Fact, so the registration does not outlive the
        ' test.
        RegisterGlobalBlue(False)
    End Sub

    <Fact>
    Public Sub ProcessDetaxe_IssuesAChequeForTheTicketsLinesAndStoresTheDocID()
        Assert.True(manager.ProcessDetaxe(1))
        Assert.Equal(TicketLines, Requested(IO.Path.Combine(I1Folder, "I1Cheques.xml")))
        Assert.Equal("1|GB000001", Ticket(1))
        Assert.Equal(Folder, Environment.CurrentDirectory)
    End Sub

    <Fact>
    Public Sub ProcessDetaxe_Refused_ResetsTheRefundStatusAndShowsTheMessage()
        Assert.Contains("Message: La demande ne contient aucun article", Refused(Function() manager.ProcessDetaxe(2)))
        Assert.Equal("0|", Ticket(2))
    End Sub

    <Fact>
    Public Sub CancelDetaxe_VoidsTheChequeForTheTicketsAmountAndResetsTheRefundStatus()
        manager.ProcessDetaxe(1)
        Assert.True(manager.CancelDetaxe(1))
        Assert.Equal("0|", Ticket(1))
        ' .<Cheque>.@State reads the State of the first Cheque, which is the only one here.
        Assert.Equal("Void", XDocument.Load(IO.Path.Combine(I1Folder, "I1Cheques.xml")).Root.<Cheque>.@State)
    End Sub

    <Fact>
    Public Sub CancelDetaxe_WrongDocID_ShowsTheMessageAndKeepsTheDocID()
        manager.ProcessDetaxe(1)
        Query("UPDATE Ticket SET refDetaxe = 'GB999999'")
        Assert.Contains("Message: Chèque inconnu : GB999999", Refused(Function() manager.CancelDetaxe(1)))
        Assert.Equal("1|GB999999", Ticket(1))
    End Sub

    <Fact>
    Public Sub CheckConfig_WithoutTheInstall_ShowsTheMessage()
        RegisterGlobalBlue(False)
        Assert.Contains("Le logiciel Global Blue est introuvable", Shown(AddressOf frmCaisse2.InitModule))
    End Sub
End Class
