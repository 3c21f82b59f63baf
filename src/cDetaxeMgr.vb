''' <summary>
''' Base of the refund managers that the till holds in gDetaxeMgr. The ticket helpers read and write
''' the till's database.
''' </summary>
Public MustInherit Class cDetaxeMgr
    Implements Syvoza.slCaisse.IDetaxeMgr

    Public MustOverride Function ProcessDetaxe(ByVal idTicket As Integer) As Boolean Implements Syvoza.slCaisse.IDetaxeMgr.ProcessDetaxe

    Public MustOverride Function CancelDetaxe(ByVal idTicket As Integer) As Boolean Implements Syvoza.slCaisse.IDetaxeMgr.CancelDetaxe

    Public MustOverride Function CheckConfig() As Boolean Implements Syvoza.slCaisse.IDetaxeMgr.CheckConfig

    Public MustOverride Sub RemoveResolveHandler() Implements Syvoza.slCaisse.IDetaxeMgr.RemoveResolveHandler

    ''' <summary>
    ''' Shows the operator's list of refunds.
    ''' </summary>
    Friend MustOverride Sub Search()

    ''' <summary>
    ''' An amount as the operators' XML expects it: invariant culture, two decimals.
    ''' </summary>
    Protected Function FormatAmount(ByVal amount As Decimal) As String
        Return amount.ToString("0.00", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Stores the operator's reference of the refund on the ticket.
    ''' </summary>
    Protected Sub SetTicketDetaxeInfo(ByVal idTicket As Integer, ByVal reference As String)
        Using tdc As New dcTicketDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
            tdc.Ticket.Single(Function(t) t.id = idTicket).refDetaxe = reference
            tdc.SubmitChanges()
        End Using
    End Sub

    Protected Function GetDetaxeInfo(ByVal idTicket As Integer) As String
        Using tdc As New dcTicketDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
            Return tdc.Ticket.Single(Function(t) t.id = idTicket).refDetaxe
        End Using
    End Function

    ''' <summary>
    ''' Turns the ticket's refund status off and clears its reference.
    ''' </summary>
    Protected Sub CancelDetaxeStatus(ByVal idTicket As Integer)
        Using tdc As New dcTicketDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
            Dim t As EDetaxe.Ticket = tdc.Ticket.Single(Function(x) x.id = idTicket)
            t.detaxe = False
            t.refDetaxe = Nothing
            tdc.SubmitChanges()
        End Using
    End Sub

    ''' <summary>
    ''' The ticket's gross amount: the sum of its lines' pVente.
    ''' </summary>
    Protected Function GetVtAmount(ByVal idTicket As Integer) As Decimal
        Using tdc As New dcTicketDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
            Return tdc.TicketLigne.Where(Function(l) l.idTicket = idTicket).Sum(Function(l) l.pVente)
        End Using
    End Function
End Class
