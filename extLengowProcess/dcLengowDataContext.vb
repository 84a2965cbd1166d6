''' <summary>
''' LINQ to SQL view of the shop's database: the host's tables the module reads and writes, and the
''' module's own tables (MS_*).
''' </summary>
Partial Public Class dcLengowDataContext
    Inherits DataContext

    ''' <summary>
    ''' Every caller shown makes its own context from defs.cxString inside a Using block. No context
    ''' lives past one operation.
    ''' </summary>
    Public Sub New(ByVal connection As String)
        MyBase.New(connection)
    End Sub

    Public Sub New(ByVal connection As IDbConnection)
        MyBase.New(connection)
    End Sub

    ''' <summary>
    ''' Each property returns the mapped table. A query on it runs only when it is enumerated, as
    ''' with ToDictionary or FirstOrDefault.
    ''' </summary>
    Public ReadOnly Property Caisse() As Table(Of Caisse)
        Get
            Return GetTable(Of Caisse)()
        End Get
    End Property
    Public ReadOnly Property Tickets() As Table(Of Ticket)
        Get
            Return GetTable(Of Ticket)()
        End Get
    End Property
    Public ReadOnly Property TicketLignes() As Table(Of TicketLigne)
        Get
            Return GetTable(Of TicketLigne)()
        End Get
    End Property
    Public ReadOnly Property TicketReglements() As Table(Of TicketReglement)
        Get
            Return GetTable(Of TicketReglement)()
        End Get
    End Property
    Public ReadOnly Property StockMags() As Table(Of StockMag)
        Get
            Return GetTable(Of StockMag)()
        End Get
    End Property
    Public ReadOnly Property MS_TicketCmdInfos() As Table(Of MS_TicketCmdInfo)
        Get
            Return GetTable(Of MS_TicketCmdInfo)()
        End Get
    End Property
    Public ReadOnly Property MS_Matieres() As Table(Of MS_Matiere)
        Get
            Return GetTable(Of MS_Matiere)()
        End Get
    End Property
    Public ReadOnly Property MS_Models() As Table(Of MS_Model)
        Get
            Return GetTable(Of MS_Model)()
        End Get
    End Property
    Public ReadOnly Property MS_Options() As Table(Of MS_Option)
        Get
            Return GetTable(Of MS_Option)()
        End Get
    End Property
    Public ReadOnly Property Categories() As Table(Of Categorie)
        Get
            Return GetTable(Of Categorie)()
        End Get
    End Property
    Public ReadOnly Property FournMags() As Table(Of FournMag)
        Get
            Return GetTable(Of FournMag)()
        End Get
    End Property
    Public ReadOnly Property Models() As Table(Of Model)
        Get
            Return GetTable(Of Model)()
        End Get
    End Property

    ''' <summary>
    ''' Moves the stock of the ticket's store by the quantity of each of its lines: down for a sale,
    ''' back up when cancel is True. res receives the number of stock rows changed.
    ''' </summary>
    Public Sub UpdateStockFromTicket(ByVal idTicket As Integer, ByVal cancel As Boolean, ByRef res As Integer?)
        ' {0} and {1} are sent as parameters. The store comes from the ticket's till. Only
        ' articles that are on the ticket and already have a stock row in that store change, since
        ' no row is inserted. For example, take ticket 12 from a till of store 3, with lines of 1
        ' and 2 of article 500. A sale takes 3 from row (3, 500), and cancel True adds 3 back. An
        ' unknown ticket finds no store and gives res 0.
        res = ExecuteCommand("UPDATE StockMag SET quantite = quantite + {1} * " &
                             "(SELECT SUM(l.quantite) FROM TicketLigne l WHERE l.idTicket = {0} AND l.idArticle = StockMag.idArt) " &
                             "WHERE idMag = (SELECT c.idMag FROM Ticket t JOIN Caisse c ON c.id = t.idCaisse WHERE t.id = {0}) " &
                             "AND idArt IN (SELECT idArticle FROM TicketLigne WHERE idTicket = {0})",
                             idTicket, If(cancel, 1, -1))
    End Sub
End Class

''' <summary>
''' idMag is the store that the stock update reaches through Ticket.idCaisse.
''' </summary>
<Table(Name:="Caisse")>
Public Class Caisse
    <Column(IsPrimaryKey:=True, IsDbGenerated:=True)> Public Property id As Integer
    <Column()> Public Property idMag As Integer
    <Column()> Public Property [date] As Date
End Class

<Table(Name:="Ticket")>
Public Class Ticket
    ''' <summary>
    ''' Following LINQ to SQL's deferred loading, the till is read from the database on first access
    ''' to Caisse.
    ''' </summary>
    Private _Caisse As EntityRef(Of Caisse)
    ''' <summary>
    ''' Because the set is created here, TicketLignes is never Nothing. Its setter copies the given
    ''' lines into this same set.
    ''' </summary>
    Private _TicketLignes As New EntitySet(Of TicketLigne)

    <Column(IsPrimaryKey:=True, IsDbGenerated:=True)> Public Property id As Integer
    <Column()> Public Property idCaisse As Integer
    <Column()> Public Property heure As Date
    <Column()> Public Property montant As Decimal
    <Column()> Public Property idVendeur As Integer
    <Column()> Public Property optionTicket As Integer
    <Column()> Public Property idFidel As Integer
    <Column()> Public Property nomClient As String

    <Association(Storage:="_Caisse", ThisKey:="idCaisse", IsForeignKey:=True)>
    Public Property Caisse() As Caisse
        Get
            Return _Caisse.Entity
        End Get
        Set(ByVal value As Caisse)
            _Caisse.Entity = value
        End Set
    End Property

    ''' <summary>
    ''' The set holds the lines whose idTicket equals this ticket's id.
    ''' </summary>
    <Association(Storage:="_TicketLignes", OtherKey:="idTicket")>
    Public Property TicketLignes() As EntitySet(Of TicketLigne)
        Get
            Return _TicketLignes
        End Get
        Set(ByVal value As EntitySet(Of TicketLigne))
            _TicketLignes.Assign(value)
        End Set
    End Property
End Class

<Table(Name:="TicketLigne")>
Public Class TicketLigne
    Private _Ticket As EntityRef(Of Ticket)
    Private _Article As EntityRef(Of Article)

    <Column(IsPrimaryKey:=True, IsDbGenerated:=True)> Public Property id As Integer
    <Column()> Public Property idTicket As Integer
    <Column()> Public Property idArticle As Long
    <Column()> Public Property quantite As Integer
    <Column()> Public Property pAchat As Decimal
    <Column()> Public Property pVente As Decimal
    <Column()> Public Property remise As Decimal
    <Column()> Public Property idAncienArticle As Long

    <Association(Storage:="_Ticket", ThisKey:="idTicket", IsForeignKey:=True)>
    Public Property Ticket() As Ticket
        Get
            Return _Ticket.Entity
        End Get
        Set(ByVal value As Ticket)
            _Ticket.Entity = value
        End Set
    End Property

    ''' <summary>
    ''' Gives Nothing when no Article row has this id.
    ''' </summary>
    <Association(Storage:="_Article", ThisKey:="idArticle")>
    Public ReadOnly Property Article() As Article
        Get
            Return _Article.Entity
        End Get
    End Property
End Class

<Table(Name:="TicketReglement")>
Public Class TicketReglement
    Private _Ticket As EntityRef(Of Ticket)

    <Column(IsPrimaryKey:=True, IsDbGenerated:=True)> Public Property id As Integer
    <Column()> Public Property idTicket As Integer
    <Column()> Public Property idTypeRegl As Integer
    <Column()> Public Property libelle As String
    <Column()> Public Property montant As Decimal
    <Column()> Public Property montantDevise As Decimal

    <Association(Storage:="_Ticket", ThisKey:="idTicket", IsForeignKey:=True)>
    Public Property Ticket() As Ticket
        Get
            Return _Ticket.Entity
        End Get
        Set(ByVal value As Ticket)
            _Ticket.Entity = value
        End Set
    End Property
End Class

<Table(Name:="StockMag")>
Public Class StockMag
    Private _Article As EntityRef(Of Article)

    ''' <summary>
    ''' The two keys together mean one stock row per article per store. This is the row that
    ''' UpdateStockFromTicket changes and that the catalogue filters on idMag and quantite.
    ''' </summary>
    <Column(IsPrimaryKey:=True)> Public Property idMag As Integer
    <Column(IsPrimaryKey:=True)> Public Property idArt As Long
    <Column()> Public Property quantite As Integer
    <Column()> Public Property prixAchatMoy As Decimal

    ''' <summary>
    ''' Gives Nothing when the article row is missing, a case the catalogue skips.
    ''' </summary>
    <Association(Storage:="_Article", ThisKey:="idArt")>
    Public ReadOnly Property Article() As Article
        Get
            Return _Article.Entity
        End Get
    End Property
End Class

<Table(Name:="Article")>
Public Class Article
    Private _Model As EntityRef(Of Model)
    Private _couleur As EntityRef(Of Couleur)
    Private _Taille As EntityRef(Of Taille)

    <Column(IsPrimaryKey:=True)> Public Property id As Long
    <Column()> Public Property idModel As Integer
    <Column()> Public Property idCouleur As Integer
    <Column()> Public Property idTaille As Integer
    <Column()> Public Property prixVente As Decimal

    ''' <summary>
    ''' Model, couleur and Taille each give Nothing when the referenced row is missing.
    ''' </summary>
    <Association(Storage:="_Model", ThisKey:="idModel")>
    Public ReadOnly Property Model() As Model
        Get
            Return _Model.Entity
        End Get
    End Property
    <Association(Storage:="_couleur", ThisKey:="idCouleur")>
    Public ReadOnly Property couleur() As Couleur
        Get
            Return _couleur.Entity
        End Get
    End Property
    <Association(Storage:="_Taille", ThisKey:="idTaille")>
    Public ReadOnly Property Taille() As Taille
        Get
            Return _Taille.Entity
        End Get
    End Property
End Class

<Table(Name:="Model")>
Public Class Model
    <Column(IsPrimaryKey:=True)> Public Property id As Integer
    <Column()> Public Property nom As String
    ''' <summary>
    ''' idCateg and idFourn are the keys the catalogue looks up in Categorie and FournMag. An
    ''' unknown key there gives an empty element.
    ''' </summary>
    <Column()> Public Property idCateg As Integer
    <Column()> Public Property idSCateg As Integer
    <Column()> Public Property idFourn As Integer
End Class

<Table(Name:="Couleur")>
Public Class Couleur
    <Column(IsPrimaryKey:=True)> Public Property id As Integer
    <Column()> Public Property nom As String
End Class

<Table(Name:="Taille")>
Public Class Taille
    <Column(IsPrimaryKey:=True)> Public Property id As Integer
    <Column()> Public Property nom As String
End Class

<Table(Name:="Categorie")>
Public Class Categorie
    <Column(IsPrimaryKey:=True)> Public Property id As Integer
    <Column()> Public Property nom As String
End Class

<Table(Name:="FournMag")>
Public Class FournMag
    <Column(IsPrimaryKey:=True)> Public Property id As Integer
    <Column()> Public Property type As Integer
    <Column()> Public Property raison_sociale As String
End Class

<Table(Name:="MS_TicketCmdInfo")>
Public Class MS_TicketCmdInfo
    Private _Ticket As EntityRef(Of Ticket)

    ''' <summary>
    ''' There is one row per marketplace order id. ChangeInternalStatus finds the row by this key.
    ''' </summary>
    <Column(IsPrimaryKey:=True)> Public Property cmdId As String
    <Column()> Public Property idTicket As Integer
    ''' <summary>
    ''' marketplace holds a MarketEnum value and status holds a StatusEnum value. cStatusMgr casts
    ''' both back to pick the market name and the action.
    ''' </summary>
    <Column()> Public Property marketplace As Integer
    <Column()> Public Property status As Integer
    ''' <summary>
    ''' statusStr is the marketplace's own text, which ChangeInternalStatus overwrites only when it
    ''' is given a non-Nothing text.
    ''' </summary>
    <Column()> Public Property statusStr As String
    <Column()> Public Property idFlux As String
    ''' <summary>
    ''' When not empty, tracking is added to the ship request as a query parameter.
    ''' </summary>
    <Column()> Public Property tracking As String

    <Association(Storage:="_Ticket", ThisKey:="idTicket", IsForeignKey:=True)>
    Public Property Ticket() As Ticket
        Get
            Return _Ticket.Entity
        End Get
        Set(ByVal value As Ticket)
            _Ticket.Entity = value
        End Set
    End Property
End Class

<Table(Name:="MS_Matiere")>
Public Class MS_Matiere
    <Column(IsPrimaryKey:=True, IsDbGenerated:=True)> Public Property id As Integer
    <Column()> Public Property matiere As String
End Class

<Table(Name:="MS_Model")>
Public Class MS_Model
    ''' <summary>
    ''' idMod holds the same value as Model.id, since the catalogue looks it up with
    ''' Article.idModel. A model has at most one such row.
    ''' </summary>
    <Column(IsPrimaryKey:=True)> Public Property idMod As Integer
    <Column()> Public Property idMatiere As Integer
    <Column()> Public Property description As String
End Class

<Table(Name:="MS_Option")>
Public Class MS_Option
    ''' <summary>
    ''' The options are keyed by nom. cOptions loads them into a dictionary, and SaveData updates
    ''' rows that exist and inserts the new ones.
    ''' </summary>
    <Column(IsPrimaryKey:=True)> Public Property nom As String
    <Column()> Public Property valeur As String
End Class
