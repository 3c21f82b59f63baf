#If CONFIG = "CH" Or CONFIG = "NL" Then
Option Strict On
#End If

Option Explicit On


<System.Data.Linq.Mapping.DatabaseAttribute(Name:="Detail")>  _
Partial Public Class dcTicketDataContext
    Inherits System.Data.Linq.DataContext
    
    Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New System.Data.Linq.Mapping.AttributeMappingSource()

    Public Sub New()
        MyBase.New(My.MySettings.Default.DetailConnectionString, mappingSource)
        OnCreated
    End Sub
    
    Public Sub New(ByVal connection As String)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub
    
    Public Sub New(ByVal connection As System.Data.IDbConnection)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub
    
    Public Sub New(ByVal connection As String, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub
    
    Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub
    
    Partial Private Sub OnCreated()
    End Sub
    
    Public ReadOnly Property TicketLigne() As System.Data.Linq.Table(Of EDetaxe.TicketLigne)
        Get
            Return Me.GetTable(Of EDetaxe.TicketLigne)
        End Get
    End Property
    
    Public ReadOnly Property Article() As System.Data.Linq.Table(Of EDetaxe.Article)
        Get
            Return Me.GetTable(Of EDetaxe.Article)
        End Get
    End Property
    
    Public ReadOnly Property Model() As System.Data.Linq.Table(Of EDetaxe.Model)
        Get
            Return Me.GetTable(Of EDetaxe.Model)
        End Get
    End Property
    
    Public ReadOnly Property Ticket() As System.Data.Linq.Table(Of EDetaxe.Ticket)
        Get
            Return Me.GetTable(Of EDetaxe.Ticket)
        End Get
    End Property
    
    Public ReadOnly Property Categorie() As System.Data.Linq.Table(Of EDetaxe.Categorie)
        Get
            Return Me.GetTable(Of EDetaxe.Categorie)
        End Get
    End Property
    
    Public ReadOnly Property SousCategorie() As System.Data.Linq.Table(Of EDetaxe.SousCategorie)
        Get
            Return Me.GetTable(Of EDetaxe.SousCategorie)
        End Get
    End Property
    
    Public ReadOnly Property couleur() As System.Data.Linq.Table(Of EDetaxe.couleur)
        Get
            Return Me.GetTable(Of EDetaxe.couleur)
        End Get
    End Property
End Class
