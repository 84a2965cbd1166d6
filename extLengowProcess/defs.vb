''' <summary>
''' The module's shared data: its connection string, its options and the marketplaces it knows.
''' </summary>
Public Module defs
    Public cxString As String
    Public gOpt As cOptions
    Public Markets As New Dictionary(Of MarketEnum, cMarketInfo)

    ''' <summary>
    ''' Base address of the Lengow service, from the setting LengowUrl of the program's .config.
    ''' </summary>
    Public ReadOnly Property LengowUrl As String
        Get
            Return If(ConfigurationManager.AppSettings("LengowUrl"), "https://api.lengow.com")
        End Get
    End Property

    Public Enum MarketEnum
        Amazon = 1
        PriceMinister = 2
        Cdiscount = 3
        Fnac = 4
        Rakuten = 5
        eBay = 6
    End Enum

    Public Enum StatusEnum
        InvalidMarketId = -2
        InvalidMarketStatus = -1
        ChangeStatusOnly = 0
        WaitingShipping = 1
        CmdLivrEnAttente = 2
        LivraisonProgramme = 3
        Delivery = 4
        InFutureDelivery = 5
        LivraisonPreparee = 6
        ExpeditionConfirmee = 7
        Canceled = 8
        Rejetée = 9
        DeliveryCanceled = 10
        RemboursementDemande = 11
    End Enum

    Public Class cMarketInfo
        Public marketId As MarketEnum
        Public marketName As String
    End Class

    Public Sub InitLengowData(ByVal connectionString As String)
        cxString = connectionString
        gOpt = New cOptions()
        Markets.Clear()
        For Each m As MarketEnum In [Enum].GetValues(GetType(MarketEnum))
            Markets.Add(m, New cMarketInfo With {.marketId = m, .marketName = m.ToString.ToLower})
        Next
    End Sub

    ''' <summary>
    ''' The marketplace named name (as Lengow writes it), or Nothing when it is unknown.
    ''' </summary>
    Public Function GetMarketInfo(ByVal name As String) As cMarketInfo
        Return Markets.Values.FirstOrDefault(Function(m) String.Equals(m.marketName, name, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' Reads a decimal written with a point or a comma.
    ''' </summary>
    Public Function GetDec(ByVal text As String) As Decimal
        Return Decimal.Parse(text.Replace(",", "."), NumberStyles.Number, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The options of the module, read from MS_Option and written back by SaveData.
    ''' </summary>
    Public Class cOptions
        Private values As New Dictionary(Of String, String)

        Public Sub New()
            Using dc As New dcLengowDataContext(cxString)
                values = dc.MS_Options.ToDictionary(Function(o) o.nom, Function(o) o.valeur)
            End Using
        End Sub

        Public Function GetOption(ByVal name As String) As String
            Dim value As String = Nothing
            values.TryGetValue(name, value)
            Return value
        End Function

        Public Sub SetOption(ByVal name As String, ByVal value As String)
            values(name) = value
        End Sub

        Public Sub SaveData()
            Using dc As New dcLengowDataContext(cxString)
                Dim stored = dc.MS_Options.ToDictionary(Function(o) o.nom)
                For Each kv In values
                    If stored.ContainsKey(kv.Key) Then
                        stored(kv.Key).valeur = kv.Value
                    Else
                        dc.MS_Options.InsertOnSubmit(New MS_Option With {.nom = kv.Key, .valeur = kv.Value})
                    End If
                Next
                dc.SubmitChanges()
            End Using
        End Sub
    End Class
End Module
