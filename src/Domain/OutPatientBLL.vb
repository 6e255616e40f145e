Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' Takes no state; each call reads the scheme table afresh through GetRows.
    ''' </summary>
    Public Class OutPatientBLL

        ''' <summary>The scheme's description, or "" for an unknown scheme.</summary>
        Public Function GetPtInsuranceSchemeDesc(ByVal ScCode As String) As String
            ' GetRows gives Nothing when no scheme matches, so the check below turns both an
            ' unknown code and a null sc_desc into "".
            Dim Dt As DataTable = GetRows("SELECT sc_desc FROM scheme WHERE sc_code = @p0", ScCode)
            If Dt Is Nothing OrElse IsDBNull(Dt.Rows(0).Item("sc_desc")) Then Return ""
            Return Dt.Rows(0).Item("sc_desc")
        End Function

    End Class
End Namespace
