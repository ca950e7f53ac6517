Option Strict Off
Option Explicit On

''' <summary>S-2418 benefit reactivations (ESO_S2418_BENEF_PREVID).</summary>
Friend Class o77EsoS2418BenPrevid
    Inherits o77EsoBenPrevidEvento

    ''' <summary>
    ''' A Date or dd/mm/yyyy text is saved as a date, and anything else as NULL.
    ''' </summary>
    Public dtEfetReativ, dtEfeito As Object

    Public Sub New()
        MyBase.New("ESO_S2418_BENEF_PREVID")
    End Sub

End Class
