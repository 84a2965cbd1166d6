''' <summary>
''' Date-range dialog whose StartDateN and EndDateN properties read from and write to the ucDatesN
''' control. The getters return only the date part, dropping any time of day.
''' </summary>
Public Class frmDates
    Private m_StartDateHitParade As Date

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

    Public Property StartDateN() As Date
        Get
            Return ucDatesN.StartDate.Date
        End Get
        Set(ByVal value As Date)
            ucDatesN.StartDate(value)
        End Set
    End Property
    Public Property EndDateN() As Date
        Get
            Return ucDatesN.EndDate().Date
        End Get
        Set(ByVal value As Date)
            ucDatesN.EndDate(value)
        End Set
    End Property

End Class
