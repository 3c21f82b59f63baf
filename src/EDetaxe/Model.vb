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
    
    ''' <summary>
    ''' Backing field named by the id column's Storage setting. LINQ to SQL writes it directly when
    ''' it reads a row or copies back the generated key, so those writes skip the setter and raise
    ''' no events.
    ''' </summary>
    Private _id As Integer
    
    ''' <summary>
    ''' Holds the name exactly as assigned. No trimming or length limit is applied here, so the
    ''' column's limits are enforced only by the database.
    ''' </summary>
    Private _nom As String
    
    ''' <summary>
    ''' Foreign key to Categorie.id. The Categorie setter writes this field directly, so the key
    ''' follows the assigned category without passing through the idCat setter and its guard.
    ''' </summary>
    Private _idCat As Integer
    
    ''' <summary>
    ''' Child rows of this sub-category. The constructor creates the set once and nothing replaces
    ''' it afterwards; the Model setter only swaps its contents.
    ''' </summary>
    Private _Model As System.Data.Linq.EntitySet(Of Model)
    
    ''' <summary>
    ''' Parent reference. As a structure, its default state has no loaded or assigned value, and
    ''' both the idCat guard and the Categorie setter test that state.
    ''' </summary>
    Private _Categorie As System.Data.Linq.EntityRef(Of Categorie)
    
    Public Sub New()
        MyBase.New
        ' The two callbacks keep children consistent. Adding a Model to this set runs
        ' attach_Model, and removing one runs detach_Model. Each callback rewrites that Model's
        ' own SousCategorie reference and its idSCat key.
        Me._Model = New System.Data.Linq.EntitySet(Of Model)(AddressOf Me.attach_Model, AddressOf Me.detach_Model)
        ' A default EntityRef reports HasLoadedOrAssignedValue as False. Until a Categorie is
        ' assigned or loaded, idCat can therefore be set directly.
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
            ' Setting the current value does nothing. For example, assigning 7 when the id is
            ' already 7 raises neither event, so the change tracker records no change.
            If ((Me._id = value)  _
                        = false) Then
                ' PropertyChanging must come before the write. LINQ to SQL takes its copy of the
                ' original values on this notice, so a write made before it would be taken as the
                ' original state.
                Me.SendPropertyChanging
                Me._id = value
                ' PropertyChanged carries the member name, unlike PropertyChanging, so a listener
                ' can tell which property changed.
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
            ' The shared String.Equals accepts Nothing on either side. Nothing against Nothing
            ' counts as equal and raises nothing, while Nothing against an empty string counts as
            ' a change.
            If (String.Equals(Me._nom, value) = false) Then
                Me.SendPropertyChanging
                Me._nom = value
                Me.SendPropertyChanged("nom")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' This column is the ThisKey of the Categorie association below, so it and the Categorie
    ''' reference describe the same link.
    ''' </summary>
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
                ' The guard runs only when the value really differs, so writing back the current
                ' key never throws. Any assignment to Categorie counts as an assigned value and
                ' turns the guard on, even an assignment of Nothing.
                If Me._Categorie.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idCat = value
                Me.SendPropertyChanged("idCat")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' ThisKey is this row's id and OtherKey is Model.idSCat, so the set holds the Model rows that
    ''' point here. This side lacks IsForeignKey, which makes Model the dependent end.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="SousCategorie_Model", Storage:="_Model", ThisKey:="id", OtherKey:="idSCat")>  _
    Public Property Model() As System.Data.Linq.EntitySet(Of Model)
        Get
            ' Returns the same set instance every time. Callers add and remove through it, and
            ' each Add or Remove fires the attach or detach callback.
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
            ' For a row supplied by a DataContext with deferred loading, the first read of Entity
            ' can load the parent from the database. Otherwise it returns whatever was assigned,
            ' or Nothing.
            Return Me._Categorie.Entity
        End Get
        Set
            Dim previousValue As Categorie = Me._Categorie.Entity
            ' The second test lets a first assignment through even when the value matches. On a
            ' new object, assigning Nothing finds previousValue Nothing and equal, but
            ' HasLoadedOrAssignedValue is False. The branch therefore runs and marks the reference
            ' as assigned.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Categorie.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                ' Leave the old category's collection first, so the row is never listed under two
                ' categories.
                If ((previousValue Is Nothing)  _
                            = false) Then
                    ' Entity must be cleared before Remove. Remove calls the old category's detach
                    ' callback, which sets this Categorie to Nothing again. Because Entity is
                    ' already Nothing and the reference counts as assigned, that nested call sees
                    ' no change and returns at once instead of recursing.
                    Me._Categorie.Entity = Nothing
                    previousValue.SousCategorie.Remove(Me)
                End If
                ' From here on the reference counts as assigned, so any later direct change to
                ' idCat throws.
                Me._Categorie.Entity = value
                If (value Is Nothing) Then
                    ' No category leaves idCat at 0.
                    Me._idCat = CType(Nothing,Integer)
                Else
                    ' Add runs the new category's attach callback, which assigns Categorie = value
                    ' once more. Entity already holds value, so that nested call finds an equal,
                    ' assigned value and returns without doing anything.
                    value.SousCategorie.Add(Me)
                    ' The key is copied from value.id. For a category not yet inserted, that is
                    ' still 0.
                    Me._idCat = value.id
                End If
                ' Only Categorie is announced. The idCat change made alongside it writes the field
                ' directly and raises no event of its own.
                Me.SendPropertyChanged("Categorie")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Raised after a setter stores a new value, carrying the member's name.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Raised before each change with an empty name, so a listener learns that the object is about
    ''' to change but not which member will change.
    ''' </summary>
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the hidden field that VB declares for the event. It stays
        ' Nothing until a handler subscribes, and while it is Nothing this method raises nothing.
        If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    ''' <summary>
    ''' A new argument object is built on each call because the name varies. Callers pass the
    ''' property name exactly as it is declared.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
    
    ''' <summary>
    ''' Called by the set's Add. Setting entity.SousCategorie runs Model's setter, which removes the
    ''' Model from any previous sub-category's set and copies this id into its idSCat.
    ''' </summary>
    Private Sub attach_Model(ByVal entity As Model)
        ' Raised before the link changes, so the context records this entity as modified.
        Me.SendPropertyChanging
        entity.SousCategorie = Me
    End Sub
    
    ''' <summary>
    ''' Called by the set's Remove. Setting entity.SousCategorie to Nothing makes Model's setter
    ''' reset idSCat to 0. That association has no DeleteOnNull, so this does not mark the Model for
    ''' deletion.
    ''' </summary>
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
    
    ''' <summary>
    ''' One instance for the whole class, shared by every couleur object and used for each
    ''' PropertyChanging notice.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    ''' <summary>
    ''' Identity key. Article.idCoul holds this value for each article linked to this colour.
    ''' </summary>
    Private _id As Integer
    
    Private _nom As String
    
    ''' <summary>
    ''' Articles of this colour. Article.idCoul is nullable, so an Article can also belong to no
    ''' colour's set.
    ''' </summary>
    Private _Article As System.Data.Linq.EntitySet(Of Article)
    
    Public Sub New()
        MyBase.New
        ' Wires the set's Add and Remove to the two callbacks below, which rewrite each Article's
        ' colour link.
        Me._Article = New System.Data.Linq.EntitySet(Of Article)(AddressOf Me.attach_Article, AddressOf Me.detach_Article)
    End Sub
    
    ''' <summary>
    ''' The database generates this value on insert, so it reads 0 until SubmitChanges. An Article
    ''' linked before then copies 0 into idCoul.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set
            ' Uses the same change test as every id setter here: an unchanged value raises no
            ' events.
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
            ' Nothing and an empty string are treated as different values, so replacing one with
            ' the other raises both events.
            If (String.Equals(Me._nom, value) = false) Then
                Me.SendPropertyChanging
                Me._nom = value
                Me.SendPropertyChanged("nom")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The OtherKey, Article.idCoul, is a nullable Integer matched against this non-null id. Rows
    ''' whose idCoul is NULL belong to no colour's set.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="couleur_Article", Storage:="_Article", ThisKey:="id", OtherKey:="idCoul")>  _
    Public Property Article() As System.Data.Linq.EntitySet(Of Article)
        Get
            ' Returns the live set. Adding an Article here changes that Article's idCoul through
            ' attach_Article.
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
        ' Uses the same test as in the other entities: no handler, no event.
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
        ' Article's couleur setter then removes the article from its old colour's set and stores
        ' this id into idCoul.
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

''' <summary>
''' LINQ to SQL entity for table dbo.Ticket: the refund status flag and the operator's reference of the refund.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Ticket")>  _
Public Class Ticket
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Shared by every Ticket object. Each PropertyChanging notice reuses it.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    Private _id As Integer
    
    ''' <summary>
    ''' A Boolean starts as False, so a new Ticket is stored with detaxe 0 unless it is set.
    ''' </summary>
    Private _detaxe As Boolean
    
    ''' <summary>
    ''' The column allows NULL, so Nothing here is stored as NULL rather than as an empty string.
    ''' </summary>
    Private _refDetaxe As String
    
    ''' <summary>
    ''' No association in this namespace points at Ticket.id. TicketLigne holds idTicket only as a
    ''' plain column.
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_detaxe", DbType:="Bit NOT NULL")>  _
    Public Property detaxe() As Boolean
        Get
            Return Me._detaxe
        End Get
        Set
            ' Setting True twice raises events only the first time.
            If ((Me._detaxe = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._detaxe = value
                Me.SendPropertyChanged("detaxe")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_refDetaxe", DbType:="VarChar(50)")>  _
    Public Property refDetaxe() As String
        Get
            Return Me._refDetaxe
        End Get
        Set
            ' A Nothing-to-empty-string change counts as a change here as well, and the column
            ' stores the two differently.
            If (String.Equals(Me._refDetaxe, value) = false) Then
                Me.SendPropertyChanging
                Me._refDetaxe = value
                Me.SendPropertyChanged("refDetaxe")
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
End Class

''' <summary>
''' LINQ to SQL entity for table dbo.TicketLigne, read only: one line of a ticket.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TicketLigne")>  _
Public Class TicketLigne
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Shared by every TicketLigne object.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    Private _id As Integer
    
    ''' <summary>
    ''' A plain integer with no EntityRef behind it, so its setter has no guard and changing it
    ''' never throws.
    ''' </summary>
    Private _idTicket As Integer
    
    ''' <summary>
    ''' Foreign key to Article.id, guarded by the Article reference below.
    ''' </summary>
    Private _idArticle As Integer
    
    ''' <summary>
    ''' Maps the SQL Server money type, which keeps four decimal places, to Decimal.
    ''' </summary>
    Private _pVente As Decimal
    
    ''' <summary>
    ''' The column keeps two decimal places. The setter does not round, so a value such as 1.255 is
    ''' passed on unchanged and the database decides how it is stored.
    ''' </summary>
    Private _quantite As Decimal
    
    Private _TVA As Decimal
    
    ''' <summary>
    ''' One-way reference. Article has no TicketLigne collection, so this class keeps no set in
    ''' step.
    ''' </summary>
    Private _Article As System.Data.Linq.EntityRef(Of Article)
    
    Public Sub New()
        MyBase.New
        ' Starts unassigned, so idArticle can be set directly on a new line.
        Me._Article = CType(Nothing,System.Data.Linq.EntityRef(Of Article))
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idTicket", DbType:="Int NOT NULL")>  _
    Public Property idTicket() As Integer
        Get
            Return Me._idTicket
        End Get
        Set
            ' Unlike idArticle, this key has no reference to check, so it can be changed at any
            ' time.
            If ((Me._idTicket = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idTicket = value
                Me.SendPropertyChanged("idTicket")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idArticle", DbType:="Int NOT NULL")>  _
    Public Property idArticle() As Integer
        Get
            Return Me._idArticle
        End Get
        Set
            If ((Me._idArticle = value)  _
                        = false) Then
                ' Once the Article reference is loaded or assigned, the key must change through
                ' the Article property, which keeps the two in step.
                If Me._Article.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idArticle = value
                Me.SendPropertyChanged("idArticle")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_pVente", DbType:="Money NOT NULL")>  _
    Public Property pVente() As Decimal
        Get
            Return Me._pVente
        End Get
        Set
            ' Decimal equality ignores scale. 2.5 and 2.50 compare equal, so changing one to the
            ' other raises no events and records nothing.
            If ((Me._pVente = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._pVente = value
                Me.SendPropertyChanged("pVente")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_quantite", DbType:="Decimal(18,2) NOT NULL")>  _
    Public Property quantite() As Decimal
        Get
            Return Me._quantite
        End Get
        Set
            If ((Me._quantite = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._quantite = value
                Me.SendPropertyChanged("quantite")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TVA", DbType:="Decimal(18,2) NOT NULL")>  _
    Public Property TVA() As Decimal
        Get
            Return Me._TVA
        End Get
        Set
            If ((Me._TVA = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._TVA = value
                Me.SendPropertyChanged("TVA")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' IsForeignKey makes this row the dependent side. Article declares no matching set, so the
    ''' link can be followed only from here.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Article_TicketLigne", Storage:="_Article", ThisKey:="idArticle", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property Article() As Article
        Get
            Return Me._Article.Entity
        End Get
        Set
            ' There is no previous set to leave and no Add to call, so this setter only replaces
            ' the reference and copies the key.
            Dim previousValue As Article = Me._Article.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Article.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                Me._Article.Entity = value
                If (value Is Nothing) Then
                    ' The column cannot hold NULL, so clearing the Article sets the key to 0.
                    Me._idArticle = CType(Nothing,Integer)
                Else
                    ' Copies the Article's current id. For example, an Article with id 12 gives
                    ' idArticle 12.
                    Me._idArticle = value.id
                End If
                Me.SendPropertyChanged("Article")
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
End Class

''' <summary>
''' LINQ to SQL entity for table dbo.Article. couleur and Model are reached through idCoul and idModel.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Article")>  _
Public Class Article
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Shared by every Article object.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    Private _id As Integer
    
    ''' <summary>
    ''' Foreign key to Model.id. The column is NOT NULL, so it has no empty state other than 0.
    ''' </summary>
    Private _idModel As Integer
    
    ''' <summary>
    ''' Nullable because the idCoul column allows NULL; Nothing means the article has no colour.
    ''' </summary>
    Private _idCoul As System.Nullable(Of Integer)
    
    Private _couleur As System.Data.Linq.EntityRef(Of couleur)
    
    Private _Model As System.Data.Linq.EntityRef(Of Model)
    
    Public Sub New()
        MyBase.New
        ' Both references start unassigned, so idCoul and idModel can be set directly on a new
        ' Article until a couleur or Model is assigned.
        Me._couleur = CType(Nothing,System.Data.Linq.EntityRef(Of couleur))
        Me._Model = CType(Nothing,System.Data.Linq.EntityRef(Of Model))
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idModel", DbType:="Int NOT NULL")>  _
    Public Property idModel() As Integer
        Get
            Return Me._idModel
        End Get
        Set
            If ((Me._idModel = value)  _
                        = false) Then
                ' Once Model is loaded or assigned, change the link through the Model property
                ' instead.
                If Me._Model.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idModel = value
                Me.SendPropertyChanged("idModel")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idCoul", DbType:="Int")>  _
    Public Property idCoul() As System.Nullable(Of Integer)
        Get
            Return Me._idCoul
        End Get
        Set
            ' Nullable Equals treats Nothing and Nothing as equal, Nothing and 3 as different, and
            ' 3 and 3 as equal. Clearing an idCoul that is already empty therefore raises nothing.
            If (Me._idCoul.Equals(value) = false) Then
                ' After a colour has been assigned or loaded, even clearing idCoul to Nothing
                ' throws.
                If Me._couleur.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idCoul = value
                Me.SendPropertyChanged("idCoul")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' ThisKey is the nullable idCoul, so this association may be empty in the database as well as
    ''' in memory.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="couleur_Article", Storage:="_couleur", ThisKey:="idCoul", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property couleur() As couleur
        Get
            Return Me._couleur.Entity
        End Get
        Set
            Dim previousValue As couleur = Me._couleur.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._couleur.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If ((previousValue Is Nothing)  _
                            = false) Then
                    ' Clearing Entity first turns the nested detach_Article call, which assigns
                    ' Nothing again, into a no-op.
                    Me._couleur.Entity = Nothing
                    previousValue.Article.Remove(Me)
                End If
                Me._couleur.Entity = value
                If (value Is Nothing) Then
                    ' Clearing the colour gives NULL here, not the 0 used by the non-nullable
                    ' keys.
                    Me._idCoul = CType(Nothing,Nullable(Of Integer))
                Else
                    ' Add runs attach_Article on the new colour, which reassigns couleur to value.
                    ' Entity already holds value, so that nested call returns at once.
                    value.Article.Add(Me)
                    ' The Integer is widened to a Nullable. For example, colour id 4 gives idCoul
                    ' 4 with HasValue True.
                    Me._idCoul = value.id
                End If
                Me.SendPropertyChanged("couleur")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Model declares no Article set, so this side keeps no collection in step.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Model_Article", Storage:="_Model", ThisKey:="idModel", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property Model() As Model
        Get
            Return Me._Model.Entity
        End Get
        Set
            Dim previousValue As Model = Me._Model.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Model.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                Me._Model.Entity = value
                If (value Is Nothing) Then
                    ' The column cannot hold NULL, so removing the Model sets the key to 0.
                    Me._idModel = CType(Nothing,Integer)
                Else
                    Me._idModel = value.id
                End If
                Me.SendPropertyChanged("Model")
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
End Class

''' <summary>
''' LINQ to SQL entity for table dbo.Model. It belongs to one SousCategorie through idSCat.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Model")>  _
Public Class Model
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Shared by every Model object.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    Private _id As Integer
    
    Private _nom As String
    
    ''' <summary>
    ''' Foreign key to SousCategorie.id. SousCategorie.Model lists the rows that carry its id here.
    ''' </summary>
    Private _idSCat As Integer
    
    Private _SousCategorie As System.Data.Linq.EntityRef(Of SousCategorie)
    
    Public Sub New()
        MyBase.New
        ' Starts unassigned, so idSCat can be set directly until a SousCategorie is assigned or
        ' loaded.
        Me._SousCategorie = CType(Nothing,System.Data.Linq.EntityRef(Of SousCategorie))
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idSCat", DbType:="Int NOT NULL")>  _
    Public Property idSCat() As Integer
        Get
            Return Me._idSCat
        End Get
        Set
            If ((Me._idSCat = value)  _
                        = false) Then
                ' Once SousCategorie is loaded or assigned, the key must change through that
                ' property.
                If Me._SousCategorie.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idSCat = value
                Me.SendPropertyChanged("idSCat")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Mirrors SousCategorie.Model. This association has no DeleteOnNull, so setting the reference
    ''' to Nothing only resets the key and does not mark the row for deletion.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="SousCategorie_Model", Storage:="_SousCategorie", ThisKey:="idSCat", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property SousCategorie() As SousCategorie
        Get
            Return Me._SousCategorie.Entity
        End Get
        Set
            Dim previousValue As SousCategorie = Me._SousCategorie.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._SousCategorie.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If ((previousValue Is Nothing)  _
                            = false) Then
                    ' Clearing Entity first makes the nested assignment of Nothing from
                    ' detach_Model see no change and return.
                    Me._SousCategorie.Entity = Nothing
                    previousValue.Model.Remove(Me)
                End If
                Me._SousCategorie.Entity = value
                If (value Is Nothing) Then
                    ' The key cannot hold NULL, so clearing the sub-category sets it to 0.
                    Me._idSCat = CType(Nothing,Integer)
                Else
                    ' Add runs attach_Model, which assigns this same value again. Entity already
                    ' holds it, so the nested call is a no-op.
                    value.Model.Add(Me)
                    Me._idSCat = value.id
                End If
                Me.SendPropertyChanged("SousCategorie")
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
End Class

''' <summary>
''' LINQ to SQL entity for table dbo.Categorie. It owns the SousCategorie rows whose idCat equals its id.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Categorie")>  _
Public Class Categorie
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Shared by every Categorie object.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    ''' <summary>
    ''' Identity key. SousCategorie.idCat copies this value whenever a sub-category is linked here.
    ''' </summary>
    Private _id As Integer
    
    Private _nom As String
    
    ''' <summary>
    ''' Sub-categories of this category. Each Add and Remove goes through the two callbacks at the
    ''' end of the class.
    ''' </summary>
    Private _SousCategorie As System.Data.Linq.EntitySet(Of SousCategorie)
    
    Public Sub New()
        MyBase.New
        ' Wires the callbacks so that adding or removing a SousCategorie rewrites its Categorie
        ' reference and idCat key.
        Me._SousCategorie = New System.Data.Linq.EntitySet(Of SousCategorie)(AddressOf Me.attach_SousCategorie, AddressOf Me.detach_SousCategorie)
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
    
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Categorie_SousCategorie", Storage:="_SousCategorie", ThisKey:="id", OtherKey:="idCat")>  _
    Public Property SousCategorie() As System.Data.Linq.EntitySet(Of SousCategorie)
        Get
            ' Returns the live set. Adding a SousCategorie here moves it out of any other
            ' category's set.
            Return Me._SousCategorie
        End Get
        Set
            ' Assign clears the set through Remove and then adds each new item. Rows not in the
            ' new collection are left with Categorie set to Nothing, which DeleteOnNull turns into
            ' a delete at the next SubmitChanges.
            Me._SousCategorie.Assign(value)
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
    
    Private Sub attach_SousCategorie(ByVal entity As SousCategorie)
        ' Raised on this Categorie so that a change tracker watching it is told before the link is
        ' made.
        Me.SendPropertyChanging
        ' Runs SousCategorie's Categorie setter, which leaves any previous category's set and
        ' copies this id into idCat. That id is 0 while this category is still uninserted.
        entity.Categorie = Me
    End Sub
    
    Private Sub detach_SousCategorie(ByVal entity As SousCategorie)
        ' Runs SousCategorie's Categorie setter with Nothing, which resets idCat to 0. Under the
        ' DeleteOnNull association, a row removed from this set is therefore deleted at the next
        ' SubmitChanges.
        Me.SendPropertyChanging
        entity.Categorie = Nothing
    End Sub
End Class
End Namespace
