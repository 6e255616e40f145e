Namespace Cylaza.Mediware.CAS.Domain
    Public Class IPConsultBLL

        ''' <summary>Donor flag, scheme and insurance of the admission, or Nothing for an unknown admission.</summary>
        Public Function Get_IPAdmissDetails(ByVal IpNo As String) As DataTable
            Return GetRows("SELECT isdonor, sc_code, ins_slno FROM ip_admission WHERE ip_no = @p0", IpNo)
        End Function

    End Class
End Namespace
