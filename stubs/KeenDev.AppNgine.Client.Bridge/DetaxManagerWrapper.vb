' Stand-in for Euro Free Shopping's client library (the bridge DLL): instead of sending the refund
' forms to the operator, it keeps them, with the request each came from, in EFSForms.xml in the
' current folder.

Public Class Result
    Public Enum States
        Succeeded
        Warning
        NotImplemented
        [Error]
    End Enum

    Public State As States
    Public Comment As String
End Class

Public Class CreationResult
    Inherits Result
    Public Reference As String
End Class

Public Class CancellationResult
    Inherits Result
End Class

Public Class DetaxManagerWrapper
    Public Const FormsFile As String = "EFSForms.xml"
    Private ReadOnly user, password As String

    Public Sub New(ByVal environment As String, ByVal user As String, ByVal password As String)
        Me.user = user
        Me.password = password
    End Sub

    ''' <summary>
    ''' Issues a refund form for the cheque request xml.
    ''' </summary>
    Public Function Create(ByVal xml As String, ByVal software As String) As CreationResult
        Dim request As XElement = XElement.Parse(xml)
        Dim amounts = request.Descendants("DetailedAmount")
        If String.IsNullOrEmpty(user) OrElse String.IsNullOrEmpty(password) Then
            Return New CreationResult With {.State = Result.States.Error, .Comment = "Identifiant ou mot de passe manquant"}
        ElseIf Not amounts.Any() Then
            Return New CreationResult With {.State = Result.States.Error, .Comment = "La demande ne contient aucun article"}
        End If

        Dim forms As XDocument = LoadForms()
        Dim reference As String = "EFS" & (forms.Root.Elements().Count() + 1).ToString("000000")
        Dim gross As Decimal = amounts.Sum(Function(a) Decimal.Parse(a.Element("GrossAmount").Value, Globalization.CultureInfo.InvariantCulture))
        forms.Root.Add(New XElement("Form", New XAttribute("Reference", reference), New XAttribute("Gross", gross), New XAttribute("State", "Live"), request))
        forms.Save(FormsFile)
        Return New CreationResult With {.State = Result.States.Succeeded, .Reference = reference}
    End Function

    Public Function Cancel(ByVal reference As String) As CancellationResult
        Dim forms As XDocument = LoadForms()
        Dim form As XElement = forms.Root.Elements().FirstOrDefault(Function(f) f.@Reference = reference)
        If form Is Nothing Then
            Return New CancellationResult With {.State = Result.States.Error, .Comment = "Formulaire inconnu : " & reference}
        ElseIf form.@State = "Cancelled" Then
            Return New CancellationResult With {.State = Result.States.Warning, .Comment = "Formulaire déjà annulé"}
        End If
        form.@State = "Cancelled"
        forms.Save(FormsFile)
        Return New CancellationResult With {.State = Result.States.Succeeded}
    End Function

    ''' <summary>
    ''' The operator's window lists the forms; here they go to the console.
    ''' </summary>
    Public Sub Menu()
        For Each f As XElement In LoadForms().Root.Elements()
            Console.WriteLine("{0}  {1}  {2}", f.@Reference, f.@Gross, f.@State)
        Next
    End Sub

    Private Shared Function LoadForms() As XDocument
        Return If(IO.File.Exists(FormsFile), XDocument.Load(FormsFile), New XDocument(New XElement("Forms")))
    End Function
End Class
