Namespace Cylaza.Mediware.CAS.Domain
    Public Class NurseStationBLL

        ''' <summary>The outlet's nurse-station parameters; FixedNSPanel stays 0 for an unknown outlet.</summary>
        Public Function GetNurseParam(ByVal OutletCode As String) As Core.NurseStationDto
            Dim Param As New Core.NurseStationDto
            Dim Dt As DataTable = GetRows("SELECT fixednspanel FROM outlet WHERE ou_code = @p0", OutletCode)
            If Dt IsNot Nothing Then Param.FixedNSPanel = Dt.Rows(0).Item("fixednspanel")
            Return Param
        End Function

        ''' <summary>OPStat of the admission: PREOP, POSTOP or "".</summary>
        Public Function GetPatientPreOPPostOP(ByVal IpNo As String) As DataTable
            Return GetTable("SELECT opstat FROM ip_admission WHERE ip_no = @p0", IpNo)
        End Function

        ''' <summary>Sets the admission's PREOP/POSTOP state ("" clears it); True when an admission was updated.</summary>
        Public Function SetPatientPreOPPostOP(ByVal IpNo As String, ByVal Stat As String) As Boolean
            Return Execute("UPDATE ip_admission SET opstat = @p1 WHERE ip_no = @p0", IpNo, Stat) > 0
        End Function

    End Class
End Namespace
