''' <summary>
''' Writes the catalogue feed that Lengow reads: the articles in stock in the shop's store.
''' </summary>
Public Class cCatalog
    ''' <summary>
    ''' Only stock rows of this store are read, so the feed lists what this one store holds.
    ''' </summary>
    Private Const ID_MAG As Integer = 48

    Public Shared Function Generate(ByRef err As String) As Boolean
        Try
            Dim opt As defs.cOptions = defs.gOpt
            Dim margin As Integer = CInt(opt.GetOption("SecuriteStock"))
            ' AndAlso stops at the first False, so the two dates are read and converted only when
            ' Soldes is true. Today has no time part, so both end days count: with dates from 1 to
            ' 10, a run on day 10 still gives promo.
            Dim promo As Boolean = CBool(opt.GetOption("Soldes")) AndAlso
                                   Today >= CDate(opt.GetOption("DateDebutPromo")) AndAlso
                                   Today <= CDate(opt.GetOption("DateFinPromo"))

            Dim catalogue As New XElement("catalogue", New XAttribute("date", Now.ToString("s")))
            Using dc As New dcLengowDataContext(defs.cxString)
                ' The lookups are loaded once into dictionaries so that no query is made per
                ' article. They are keyed on primary keys, so ToDictionary meets no duplicate.
                Dim categories = dc.Categories.ToDictionary(Function(c) c.id, Function(c) c.nom)
                Dim fourns = dc.FournMags.ToDictionary(Function(f) f.id, Function(f) f.raison_sociale)
                Dim matieres = dc.MS_Matieres.ToDictionary(Function(m) m.id, Function(m) m.matiere)
                Dim models = dc.MS_Models.ToDictionary(Function(m) m.idMod)

                ' A row with zero or negative quantity is left out. Sorting by article id keeps
                ' the products in the same order from one run to the next.
                For Each s In dc.StockMags.Where(Function(st) st.idMag = ID_MAG AndAlso st.quantite > 0).OrderBy(Function(st) st.idArt)
                    Dim a As Article = s.Article
                    If a Is Nothing Then Continue For
                    Dim msModel As MS_Model = Nothing
                    ' When an article's model has no MS_Model row, msModel stays Nothing. The
                    ' material lookup is then skipped and the description is written empty.
                    models.TryGetValue(a.idModel, msModel)
                    Dim matiere As String = ""
                    If msModel IsNot Nothing Then matieres.TryGetValue(msModel.idMatiere, matiere)

                    ' An article whose Model, couleur or Taille row is missing makes this line
                    ' throw, which ends the whole run in the Catch. The quantity keeps the safety
                    ' margin back and never goes below 0: stock 5 with margin 2 gives 3, and stock
                    ' 1 with margin 2 gives 0, with the product still written.
                    Dim produit As New XElement("produit",
                        New XElement("id", a.id),
                        New XElement("modele", a.Model.nom),
                        New XElement("couleur", a.couleur.nom),
                        New XElement("taille", a.Taille.nom),
                        New XElement("categorie", If(categories.ContainsKey(a.Model.idCateg), categories(a.Model.idCateg), "")),
                        New XElement("fournisseur", If(fourns.ContainsKey(a.Model.idFourn), fourns(a.Model.idFourn), "")),
                        New XElement("prix", a.prixVente),
                        New XElement("quantite", Math.Max(0, s.quantite - margin)),
                        New XElement("poids", opt.GetOption("Poids")),
                        New XElement("delai", opt.GetOption("Delais")),
                        New XElement("infos_magasin", opt.GetOption("ShopInfo")),
                        New XElement("matiere", matiere),
                        New XElement("description", If(msModel Is Nothing, "", msModel.description)))
                    ' Writes the elements desc1 to desc5 from the options Desc1 to Desc5.
                    For i As Integer = 1 To 5
                        produit.Add(New XElement("desc" & i, opt.GetOption("Desc" & i)))
                    Next
                    If promo Then
                        produit.Add(New XElement("promo_texte", opt.GetOption("PromoTexte")),
                                    New XElement("promo_desc_code", opt.GetOption("DescCodePromo")),
                                    New XElement("promo_code", opt.GetOption("CodePromo")))
                    End If
                    catalogue.Add(produit)
                Next
            End Using

            ' The file is written only once every product has been built. A missing Lengow folder
            ' makes Save throw, which is caught below.
            catalogue.Save(Application.StartupPath & "\Lengow\Catalogue.xml")
            Return True
        Catch ex As Exception
            ' err is set only on failure. The function's result tells the caller whether to read
            ' it.
            err = "Erreur de génération du catalogue: " & ex.Message
            Return False
        End Try
    End Function
End Class
