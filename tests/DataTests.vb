''' <summary>
''' Checks two paths by which the module writes to the shop database, reading each result back
''' through a new context or plain SQL. In the first, names are added to frmMatieres' binding source
''' and OK is clicked. In the second, a two-line ticket for shop 48 is taken from stock with
''' UpdateStockFromTicket and then put back by calling it again with True.
''' </summary>
Public Class DataTests
    Inherits TestShop

    <Fact>
    Public Sub Matieres_added_in_the_form_are_saved_by_Valider()
        Using frm As New frmMatieres
            ' Mono's DataGridView fails on rows added to its bound list; the grid is kept out of it.
            frm.MatiereBindingSource.RaiseListChangedEvents = False
            For Each name In {"Coton", "Laine"}
                frm.MatiereBindingSource.Add(New MS_Matiere With {.matiere = name})
            Next
            Click(frm.btOk)
        End Using
        Using dc = NewContext()
            Assert.Equal({"Coton", "Laine"}, dc.MS_Matieres.Select(Function(m) m.matiere).OrderBy(Function(m) m))
        End Using
    End Sub

    <Fact>
    Public Sub A_sale_takes_its_lines_from_the_stock_and_its_cancel_puts_them_back()
        Dim id As Integer
        Using dc = NewContext()
            Dim t As New Ticket With {.Caisse = New Caisse With {.idMag = 48, .date = Today}, .heure = Now, .nomClient = "Test"}
            dc.Tickets.InsertOnSubmit(t)
            dc.TicketLignes.InsertAllOnSubmit({New TicketLigne With {.Ticket = t, .idArticle = 1001, .quantite = 2},
                                               New TicketLigne With {.Ticket = t, .idArticle = 1004, .quantite = 1}})
            dc.SubmitChanges()
            id = t.id
            Dim res As Integer? = 0
            dc.UpdateStockFromTicket(id, False, res)
            Assert.Equal(2, res)
        End Using
        ' The later assertion shows the sample starts at 5 and 3. Taking 2 and 1 leaves 3 and 2,
        ' and shop 12's unchanged 7 shows that only the ticket's shop is touched.
        Assert.Equal({3L, 2L, 7L}, {Stock(48, 1001), Stock(48, 1004), Stock(12, 1001)})

        Using dc = NewContext()
            dc.UpdateStockFromTicket(id, True, 0)
        End Using
        Assert.Equal({5L, 3L, 7L}, {Stock(48, 1001), Stock(48, 1004), Stock(12, 1001)})
    End Sub
End Class
