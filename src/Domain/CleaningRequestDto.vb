Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>A cleaning request as the page hands it to HouseKeepingBLL.</summary>
    Public Class CleaningRequestDto
        Public Property cReqNo As String
        Public Property sEmpId As String
        Public Property sRemarks As String
        Public Property sbedcode As String
        Public Property sCleanedLocation As String
        Public Property dtCleanedDate As Date
        Public Property cStatus As Char
    End Class
End Namespace
