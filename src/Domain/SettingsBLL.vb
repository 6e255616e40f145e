Namespace Cylaza.Mediware.CAS.Domain
    Public Class SettingsBLL

        Public Function GetHospitalSettings() As Core.HospitalSettingsDto
            Dim Settings As New Core.HospitalSettingsDto
            ' LIMIT 1 reads only one settings row. With an empty table GetRows gives Nothing, and
            ' the defaults stay: 0 hours and a "" path.
            Dim Dt As DataTable = GetRows("SELECT nursesbackdateeditinhours, webimagepath FROM hospital_settings LIMIT 1")
            If Dt IsNot Nothing Then
                Settings.NursesBackDateEditInHours = Dt.Rows(0).Item("nursesbackdateeditinhours")
                Settings.WebImagePath = Dt.Rows(0).Item("webimagepath")
            End If
            ' Returned whether or not a row was found, so callers always get an object.
            Return Settings
        End Function

    End Class
End Namespace
