Namespace Cylaza.Mediware.CAS.Domain
    Public Class PatientBLL

        ''' <summary>The patient's row, or Nothing for an unknown patient. The page passes "" for the other arguments.</summary>
        Public Function GetPatientById(ByVal PtNo As String, ByVal ParamArray Unused() As String) As DataTable
            Return GetRows("SELECT * FROM patient WHERE pt_no = @p0", PtNo)
        End Function

        ''' <summary>Stores the patient's alert remarks; True when a patient was updated. The page passes "" for the other arguments.</summary>
        Public Function SavePatientRemarks(ByVal PtNo As String, ByVal Remarks As String, ByVal ParamArray Unused() As String) As Boolean
            Return Execute("UPDATE patient SET ptalertremarks = @p1 WHERE pt_no = @p0", PtNo, Remarks) > 0
        End Function

        ''' <summary>Sets the admission's donor flag (Y or N); True when an admission was updated.</summary>
        Public Function SetPatientAsDonor(ByVal IpNo As String, ByVal IsDonor As String) As Boolean
            Return Execute("UPDATE ip_admission SET isdonor = @p1 WHERE ip_no = @p0", IpNo, IsDonor) > 0
        End Function

    End Class
End Namespace
