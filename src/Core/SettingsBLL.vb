Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Screen settings.
    ''' </summary>
    Public Class SettingsBLL
        ''' <summary>MDC_SCREEN and MDC_FIELD of each field that is mandatory in the module.</summary>
        Public Function GetMandatoryFieldsForModule(ByVal moduleCode As String) As DataTable
            Return Query("SELECT mdc_screen, mdc_field FROM mandatory_fields WHERE module_code = @module", "module", moduleCode)
        End Function
    End Class
End Namespace
