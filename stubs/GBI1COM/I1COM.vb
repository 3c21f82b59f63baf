' Stand-in for Global Blue's I1 client (GBI1COM.dll): instead of sending the cheques to the operator,
' it keeps them, with the request each came from, in I1Cheques.xml in the current folder (the I1
' install folder, where the plug-in runs it).

Public Class I1COM
    Public Const ChequesFile As String = "I1Cheques.xml"

    ''' <summary>
    ''' Issues a cheque for the request xml; answers Message/ChequeResponse.
    ''' </summary>
    Public Function IssueCheque(ByVal xml As String) As String
        Dim request As XElement = XElement.Parse(xml)
        Dim amounts = request.Descendants("DetailedAmount")
        If Not amounts.Any() Then Return Answer("ChequeResponse", 1, "La demande ne contient aucun article")

        Dim cheques As XDocument = LoadCheques()
        Dim docID As String = "GB" & (cheques.Root.Elements().Count() + 1).ToString("000000")
        Dim gross As Decimal = amounts.Sum(Function(a) Decimal.Parse(a.Element("GrossAmount").Value, Globalization.CultureInfo.InvariantCulture))
        cheques.Root.Add(New XElement("Cheque", New XAttribute("DocID", docID), New XAttribute("GrossAmount", gross), New XAttribute("State", "Live"), request))
        cheques.Save(ChequesFile)
        Return New XElement("Message", New XElement("ChequeResponse", New XElement("ResponseCode", 0), New XElement("DocID", docID))).ToString()
    End Function

    ''' <summary>
    ''' Voids the cheque of the request's DocID when its GrossAmount matches; answers Message/VoidResponse.
    ''' </summary>
    Public Function VoidCheque(ByVal xml As String) As String
        Dim request As XElement = XElement.Parse(xml).Element("VoidRequest")
        Dim docID As String = request.Element("DocID").Value
        Dim cheques As XDocument = LoadCheques()
        Dim cheque As XElement = cheques.Root.Elements().FirstOrDefault(Function(c) c.@DocID = docID)
        If cheque Is Nothing Then
            Return Answer("VoidResponse", 2, "Chèque inconnu : " & docID)
        ElseIf cheque.@State = "Void" Then
            Return Answer("VoidResponse", 3, "Chèque déjà annulé")
        ElseIf CDec(cheque.Attribute("GrossAmount")) <> Decimal.Parse(request.Element("GrossAmount").Value, Globalization.CultureInfo.InvariantCulture) Then
            Return Answer("VoidResponse", 4, "Le montant ne correspond pas au chèque")
        End If
        cheque.@State = "Void"
        cheques.Save(ChequesFile)
        Return Answer("VoidResponse", 0, Nothing)
    End Function

    Public Shared Function LoadCheques() As XDocument
        Return If(IO.File.Exists(ChequesFile), XDocument.Load(ChequesFile), New XDocument(New XElement("Cheques")))
    End Function

    Private Shared Function Answer(ByVal response As String, ByVal code As Integer, ByVal message As String) As String
        Return New XElement("Message", New XElement(response, New XElement("ResponseCode", code), If(message Is Nothing, Nothing, New XElement("ResponseMessage", message)))).ToString()
    End Function
End Class
