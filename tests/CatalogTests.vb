''' <summary>
''' Checks the catalogue feed from end to end. After a material and a model are added, SecuriteStock
''' is set to 2, the weight to 0.5 and a promotion to run from yesterday to today, the catalogue
''' action must answer with one message starting with Lengow. It must also write Catalogue.xml under
''' the program's Lengow folder, which Feed reads back: articles 1001 to 1004 with quantities 3, 0,
''' 0 and 1, and the fields of the first article. Ending the promotion yesterday drops promo_code,
''' and an empty SecuriteStock makes cCatalog.Generate return False with an error text.
''' </summary>
Public Class CatalogTests
    Inherits TestShop

    Private Shared Function Feed() As List(Of XElement)
        Return XDocument.Load(IO.Path.Combine(Application.StartupPath, "Lengow", "Catalogue.xml")).Descendants("produit").ToList()
    End Function

    <Fact>
    Public Sub Envoi_catalogue_writes_the_articles_in_stock_with_the_options()
        Using dc = NewContext()
            Dim coton As New MS_Matiere With {.matiere = "Coton"}
            dc.MS_Matieres.InsertOnSubmit(coton)
            dc.SubmitChanges()
            dc.MS_Models.InsertOnSubmit(New MS_Model With {.idMod = 1, .idMatiere = coton.id, .description = "Robe fluide"})
            dc.SubmitChanges()
        End Using
        defs.gOpt.SetOption("SecuriteStock", "2")
        defs.gOpt.SetOption("Poids", "0.5")
        defs.gOpt.SetOption("Soldes", "True")
        defs.gOpt.SetOption("DateDebutPromo", Today.AddDays(-1).ToShortDateString)
        defs.gOpt.SetOption("DateFinPromo", Today.ToShortDateString)
        defs.gOpt.SetOption("CodePromo", "HIVER10")

        Assert.StartsWith("Lengow", Answering(AddressOf frmDetail.Catalogue).Single())
        Dim produits = Feed()
        Assert.Equal({"1001", "1002", "1003", "1004"}, produits.Select(Function(p) p.Element("id").Value))
        Assert.Equal({"3", "0", "0", "1"}, produits.Select(Function(p) p.Element("quantite").Value))
        Dim lina = produits.First()
        Assert.Equal({"Robe Lina", "Rouge", "S", "Robes", "Tissages du Nord", "Coton", "Robe fluide", "0.5", "HIVER10"},
                     {"modele", "couleur", "taille", "categorie", "fournisseur", "matiere", "description", "poids", "promo_code"}.Select(Function(n) lina.Element(n).Value))

        defs.gOpt.SetOption("DateFinPromo", Today.AddDays(-1).ToShortDateString)
        Dim err As String = ""
        Assert.True(cCatalog.Generate(err))
        Assert.Null(Feed().First().Element("promo_code"))

        defs.gOpt.SetOption("SecuriteStock", "")
        Assert.False(cCatalog.Generate(err))
        Assert.StartsWith("Erreur de génération du catalogue", err)
    End Sub
End Class
