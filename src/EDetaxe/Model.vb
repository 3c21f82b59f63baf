Option Strict Off
Option Explicit On

Namespace EDetaxe
''' <summary>
''' LINQ to SQL entity for table dbo.SousCategorie. It belongs to one Categorie through idCat and
''' owns the Model rows whose idSCat equals its id.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.SousCategorie")>  _
Public Class SousCategorie
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' One shared instance is reused for every change notice because PropertyChanging is always
    ''' raised with an empty property name.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    Private _id As Integer
    
    Private _nom As String
    
    Private _idCat As Integer
    
    Private _Model As System.Data.Linq.EntitySet(Of Model)
    
    Private _Categorie As System.Data.Linq.EntityRef(Of Categorie)
    
    Public Sub New()
        MyBase.New
        Me._Model = New System.Data.Linq.EntitySet(Of Model)(AddressOf Me.attach_Model, AddressOf Me.detach_Model)
        Me._Categorie = CType(Nothing,System.Data.Linq.EntityRef(Of Categorie))
    End Sub
    
    ''' <summary>
    ''' The database fills this value on insert, and AutoSync copies it back after SubmitChanges.
    ''' Before that it is 0.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set
            If ((Me._id = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._id = value
                Me.SendPropertyChanged("id")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The column holds at most 50 characters and rejects NULL. The setter checks neither.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nom", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
    Public Property nom() As String
        Get
            Return Me._nom
        End Get
        Set
            If (String.Equals(Me._nom, value) = false) Then
                Me.SendPropertyChanging
                Me._nom = value
                Me.SendPropertyChanged("nom")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idCat", DbType:="Int NOT NULL")>  _
    Public Property idCat() As Integer
        Get
            Return Me._idCat
        End Get
        Set
            ' Once Categorie is loaded or assigned, the key cannot be set directly; changing it
            ' throws. Assign Categorie instead, which also updates this field.
            If ((Me._idCat = value)  _
                        = false) Then
                If Me._Categorie.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idCat = value
                Me.SendPropertyChanged("idCat")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="SousCategorie_Model", Storage:="_Model", ThisKey:="id", OtherKey:="idSCat")>  _
    Public Property Model() As System.Data.Linq.EntitySet(Of Model)
        Get
            Return Me._Model
        End Get
        Set
            ' Assign replaces the set's contents. The attach and detach callbacks keep each
            ' Model's SousCategorie reference in step.
            Me._Model.Assign(value)
        End Set
    End Property
    
    ''' <summary>
    ''' With DeleteOnNull, setting Categorie to Nothing marks this row for deletion on the next
    ''' SubmitChanges, not just unlinks it.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Categorie_SousCategorie", Storage:="_Categorie", ThisKey:="idCat", OtherKey:="id", IsForeignKey:=true, DeleteOnNull:=true, DeleteRule:="CASCADE")>  _
    Public Property Categorie() As Categorie
        Get
            Return Me._Categorie.Entity
        End Get
        Set
            Dim previousValue As Categorie = Me._Categorie.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Categorie.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                ' Leave the old category's collection first, so the row is never listed under two
                ' categories.
                If ((previousValue Is Nothing)  _
                            = false) Then
                    Me._Categorie.Entity = Nothing
                    previousValue.SousCategorie.Remove(Me)
                End If
                Me._Categorie.Entity = value
                If (value Is Nothing) Then
                    ' No category leaves idCat at 0.
                    Me._idCat = CType(Nothing,Integer)
                Else
                    value.SousCategorie.Add(Me)
                    ' The key is copied from value.id. For a category not yet inserted, that is
                    ' still 0.
                    Me._idCat = value.id
                End If
                Me.SendPropertyChanged("Categorie")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
    
    Private Sub attach_Model(ByVal entity As Model)
        ' Raised before the link changes, so the context records this entity as modified.
        Me.SendPropertyChanging
        entity.SousCategorie = Me
    End Sub
    
    Private Sub detach_Model(ByVal entity As Model)
        Me.SendPropertyChanging
        entity.SousCategorie = Nothing
    End Sub
End Class

''' <summary>
''' LINQ to SQL entity for table dbo.couleur. Its Article set holds the articles whose idCoul equals
''' its id.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.couleur")>  _
Public Class couleur
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    Private _id As Integer
    
    Private _nom As String
    
    Private _Article As System.Data.Linq.EntitySet(Of Article)
    
    Public Sub New()
        MyBase.New
        Me._Article = New System.Data.Linq.EntitySet(Of Article)(AddressOf Me.attach_Article, AddressOf Me.detach_Article)
    End Sub
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set
            If ((Me._id = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._id = value
                Me.SendPropertyChanged("id")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The column holds at most 25 characters and rejects NULL. The setter checks neither.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nom", DbType:="VarChar(25) NOT NULL", CanBeNull:=false)>  _
    Public Property nom() As String
        Get
            Return Me._nom
        End Get
        Set
            If (String.Equals(Me._nom, value) = false) Then
                Me.SendPropertyChanging
                Me._nom = value
                Me.SendPropertyChanged("nom")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="couleur_Article", Storage:="_Article", ThisKey:="id", OtherKey:="idCoul")>  _
    Public Property Article() As System.Data.Linq.EntitySet(Of Article)
        Get
            Return Me._Article
        End Get
        Set
            ' Replaces the set's contents. The callbacks below set or clear each Article's
            ' couleur.
            Me._Article.Assign(value)
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
    
    Private Sub attach_Article(ByVal entity As Article)
        Me.SendPropertyChanging
        entity.couleur = Me
    End Sub
    
    ''' <summary>
    ''' Clears only the Article's reference to this colour. The Article itself stays.
    ''' </summary>
    Private Sub detach_Article(ByVal entity As Article)
        Me.SendPropertyChanging
        entity.couleur = Nothing
    End Sub
End Class
End Namespace
