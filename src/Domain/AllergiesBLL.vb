Namespace Cylaza.Mediware.CAS.Domain
    Public Class AllergiesBLL

        ''' <summary>At most MaxRows of the patient's allergies: Kind D drug allergies, X other allergies.</summary>
        Public Function RetrieveAsDt(ByVal PtNo As String, ByVal MaxRows As Integer, ByVal Kind As String) As DataTable
            If Kind = "D" Then
                Return GetTable("SELECT genericname, medicineitem FROM patient_drug_allergy WHERE pt_no = @p0 ORDER BY id LIMIT @p1", PtNo, MaxRows)
            End If
            Return GetTable("SELECT algytype, otherallergy FROM patient_other_allergy WHERE pt_no = @p0 ORDER BY id LIMIT @p1", PtNo, MaxRows)
        End Function

    End Class
End Namespace
