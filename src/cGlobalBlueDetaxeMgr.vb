' Issues and voids tax-refund cheques through the Global Blue client library, which is located
' from its COM registration in the registry. CheckConfig must succeed first, because it fills
' I1Folder and hooks assembly resolution so the client's assemblies load from that folder.
' RemoveResolveHandler unhooks it. ProcessDetaxe turns a ticket's lines into a ChequeRequest and
' keeps the returned DocID. CancelDetaxe sends a VoidRequest. Both read a ResponseCode where 0
' means success and run the client with I1Folder as the working directory.
Imports System.Linq
Imports System.Xml.Linq
Imports System.IO
Imports Syvoza.slTools.SyvozaMessage
Imports Microsoft.Win32

Public Class cGlobalBlueDetaxeMgr
    Inherits cDetaxeMgr

    ''' <summary>
    ''' Stays Nothing until CheckConfig finds the install folder, and every other member builds
    ''' paths or sets the working directory from it.
    ''' </summary>
    Private I1Folder As String = Nothing

    Public Overrides Function ProcessDetaxe(idTicket As Integer) As Boolean
        Dim path As String = Environment.CurrentDirectory
        ' The provider client runs with the provider install folder as the working directory.
        ' The previous directory is put back once IssueCheque returns or throws.
        Environment.CurrentDirectory = I1Folder
        Dim docCheque As XDocument
        Try
            ' This is a fixed skeleton, so the ChequeDetails lookup below always finds its
            ' element.
            Dim doc As XDocument = XDocument.Parse("<?xml version='1.0' encoding='utf-8' ?><Message><ChequeRequest><ChequeDetails></ChequeDetails></ChequeRequest></Message>")

            Dim details As XElement = doc.Elements("Message").Elements("ChequeRequest").Elements("ChequeDetails").ElementAtOrDefault(0)
            Using DC As New dcTicketDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
                ' Emits one DetailedAmount per ticket line. The unit amount is pVente divided by
                ' quantite, so pVente 30 with quantite 3 gives 10. CInt rounds the quantity. Left
                ' caps the description at 50 characters.
                details.Add(<Amounts>
                                    <%= From lt In DC.TicketLigne Where lt.idTicket = idTicket Select <DetailedAmount>
                                                                                                          <%= <ProductCode><%= lt.idArticle %></ProductCode> %>
                                                                                                          <%= <GrossAmount><%= FormatAmount(lt.pVente) %></GrossAmount> %>
                                                                                                          <%= <UnitGrossAmount><%= FormatAmount(lt.pVente / lt.quantite) %></UnitGrossAmount> %>
                                                                                                          <%= <VATRate><%= FormatAmount(lt.TVA) %></VATRate> %>
                                                                                                          <%= <Quantity><%= CInt(lt.quantite) %></Quantity> %>
                                                                                                          <%= <GoodDescription><%= Left(String.Concat(lt.Article.Model.nom, " ", lt.Article.Model.SousCategorie.Categorie.nom, " ", lt.Article.couleur.nom), 50) %></GoodDescription> %>
                                                                                                      </DetailedAmount> %>
                                </Amounts>)
            End Using

            'cheque
            docCheque = XDocument.Parse(New GBI1COM.I1COM().IssueCheque(doc.ToString()))
        Finally
            Environment.CurrentDirectory = path
        End Try

        ' The explicit XElement-to-Integer conversion parses the element's text.
        Dim response As Integer = CInt(docCheque.Descendants("ChequeResponse").Elements("ResponseCode").ElementAtOrDefault(0))
        If response <> 0 Then
            ' The status is cancelled on every failure, whatever the response code.
            CancelDetaxeStatus(idTicket)
            ' Code -1000 skips the error box but still returns False.
            If response <> -1000 Then
                Dim msg As String = CStr(docCheque.Descendants("ChequeResponse").Elements("ResponseMessage").ElementAtOrDefault(0))

                Show("Une erreur s'est produite lors de l'enregistrement de la détaxe", "Code de l'erreur: " & response, "Message: " & msg, "Détaxe Global Blue")
            End If

            ' Return Nothing in a Boolean function yields False.
            Return Nothing
        Else
            Dim DocID As String = CStr(docCheque.Descendants("ChequeResponse").Elements("DocID").ElementAtOrDefault(0))

            ' The provider's DocID is attached to the ticket only when the response code is 0.
            SetTicketDetaxeInfo(idTicket, DocID)
            Return True
        End If
    End Function

    Public Overrides Function CancelDetaxe(idTicket As Integer) As Boolean

        Dim path As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = I1Folder
        Dim xmlDoc As XDocument
        Try
            Dim doc As String
            ' The request is built as raw text. The gross amount comes from GetVtAmount and the
            ' document id from GetDetaxeInfo, both for the same ticket.
            doc = String.Format("<?xml version='1.0' encoding='utf-8' ?><Message><VoidRequest><GrossAmount>{0}</GrossAmount><DocID>{1}</DocID></VoidRequest></Message>", FormatAmount(GetVtAmount(idTicket)), GetDetaxeInfo(idTicket))
            xmlDoc = XDocument.Parse(New GBI1COM.I1COM().VoidCheque(doc))
        Finally
            Environment.CurrentDirectory = path
        End Try
        Dim response As Integer = CInt(xmlDoc.Descendants("VoidResponse").Elements("ResponseCode").ElementAtOrDefault(0))

        ' Unlike ProcessDetaxe, a failed void leaves the status unchanged and always shows the
        ' provider's message.
        If response <> 0 Then
            Dim msg As String = CStr(xmlDoc.Descendants("VoidResponse").Elements("ResponseMessage").ElementAtOrDefault(0))
            Show("Une erreur s'est produite lors de l'annulation de la détaxe", "Code de l'erreur: " & response, "Message: " & msg, "Détaxe Global Blue")

            Return Nothing
        Else
            ' The detaxe status is cleared only after the provider accepts the void.
            CancelDetaxeStatus(idTicket)
            Return True
        End If

    End Function

    Friend Overrides Sub Search()
        ' Starts I1Console with /ri and returns at once, because Wait is False.
        Shell(I1Folder & "\I1Console /ri", AppWinStyle.NormalFocus, False, -1)
    End Sub

    Public Overrides Function CheckConfig() As Boolean
        I1Folder = GetI1Folder()
        If I1Folder Is Nothing Then
            Show("Le logiciel Global Blue est introuvable", "Détaxe")
            Return Nothing
        End If

        ' Each successful call adds another subscription, and RemoveResolveHandler removes one.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler

        Return True
    End Function

    Public Overrides Sub RemoveResolveHandler()
        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
    End Sub

    Private Function GetI1Folder() As String
        ' Reads the CLSID's InprocServer32 key. If it is missing, the Wow6432Node view is tried,
        ' and Nothing means the client is not registered.
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\CLSID\{5FA4F560-1379-3961-B8E9-A497134EBFC3}\InprocServer32")

        If key Is Nothing Then  'Version 64 bit
            key = Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\Classes\CLSID\{5FA4F560-1379-3961-B8E9-A497134EBFC3}\InprocServer32")
            If key Is Nothing Then
                Return Nothing
            End If
        End If

        Dim binPath As String = CStr(key.GetValue("CodeBase")).Replace("file:///", "")
        key.Close()
        Dim fi As New FileInfo(binPath)

        Return fi.Directory.ToString()
    End Function

    ''' <summary>
    ''' Serves assembly loads the runtime cannot satisfy itself. Names containing "resource" are
    ''' declined, GBI1COM assemblies load from the install root, and every other name loads from its
    ''' I1Integration subfolder.
    ''' </summary>
    Private Function MyResolveEventHandler(sender As Object, e As System.ResolveEventArgs) As System.Reflection.Assembly
        Dim asmName As String = New System.Reflection.AssemblyName(e.Name).Name
        If asmName.Contains("resource") Then
            Return Nothing
        End If

        If asmName.Contains("GBI1COM") Then
            Return System.Reflection.Assembly.LoadFrom(String.Format("{0}\{1}.dll", I1Folder, asmName))
        Else
            Return System.Reflection.Assembly.LoadFrom(String.Format("{0}\I1Integration\{1}.dll", I1Folder, asmName))
        End If

    End Function

End Class
