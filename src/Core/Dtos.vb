Namespace Cylaza.Mediware.CAS.Core
    Public Class HospitalSettingsDto
        Public Property NursesBackDateEditInHours As Integer
        Public Property WebImagePath As String = ""
    End Class

    Public Class NurseStationDto
        ''' <summary>Panels pinned on load: 0 none, 1 the right panel, 2 the patient panel, 3 both.</summary>
        Public Property FixedNSPanel As Integer
    End Class

    Public Class UserRightsDto
    End Class
End Namespace
