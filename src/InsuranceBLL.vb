Namespace Cylaza.Mediware.CAS.Domain
    Public Class InsuranceBLL
        Public Function GetHospitalDetails() As DataTable
            ' Returns every hospital row, with only the name, address and phone columns.
            Return GetTable("SELECT hoc_name, Address, hoc_phone FROM hospital")
        End Function
    End Class
End Namespace
