Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Blood bank data for the cross-match entry form.
    ''' </summary>
    Public Class BloodBankBLL

        ''' <summary>LT_CODE and LTC_DESC of the lab technician linked to the user.</summary>
        Public Function GetDefaultLabTechnician(ByVal userCode As String) As DataTable
            Return Query("SELECT lt_code, ltc_desc FROM lab_technicians WHERE user_code = @user", "user", userCode)
        End Function

        ''' <summary>
        ''' The request with its patient, the bed of the patient's current admission, the requested
        ''' components as name-nbsp-pints, and the requesting doctor with the department.
        ''' </summary>
        Public Function GetBloodRequests(ByVal requestCode As String, ByVal hoCode As String) As DataTable
            Return Query("SELECT p.pat_id AS PatientID, p.pat_name AS PatientName, " &
                         "date_part('year', age(p.date_of_birth))::int AS Age, p.gender AS Gender, p.blood_group AS BloodGroup, " &
                         "(SELECT a.bed_no FROM admissions a WHERE a.pat_id = p.pat_id AND a.ho_code = r.ho_code AND a.discharged_at IS NULL " &
                         " ORDER BY a.admitted_at DESC LIMIT 1) AS BedNo, " &
                         "r.indication AS Indication, " &
                         "(SELECT string_agg(c.comp_name || '-nbsp-' || rc.pints, ', ' ORDER BY c.comp_name) " &
                         " FROM blood_request_components rc JOIN components c ON c.comp_code = rc.comp_code " &
                         " WHERE rc.request_code = r.request_code) AS RequstedComponents, " &
                         "d.doc_name AS Doctor, dp.dpc_desc AS DPC_DESC, r.requested_at AS RequestedAT, r.required_at AS RequiredAT " &
                         "FROM blood_requests r JOIN patients p ON p.pat_id = r.pat_id " &
                         "LEFT JOIN doctors d ON d.doc_code = r.doc_code LEFT JOIN departments dp ON dp.dpc_code = d.dpc_code " &
                         "WHERE r.request_code = @request AND r.ho_code = @ho",
                         "request", requestCode, "ho", hoCode)
        End Function

        ''' <summary>One row whose ComponentName joins the components already cross-matched for the request.</summary>
        Public Function GetCrossMatchedComponents(ByVal requestCode As String, ByVal hoCode As String) As DataTable
            Return Query("SELECT coalesce(string_agg(DISTINCT c.comp_name, ', '), '') AS ComponentName " &
                         "FROM cross_match_entries e JOIN components c ON c.comp_code = e.comp_code " &
                         "WHERE e.request_code = @request AND e.ho_code = @ho",
                         "request", requestCode, "ho", hoCode)
        End Function

        ''' <summary>The IP number of the patient's current admission, or "N" when not admitted.</summary>
        Public Function ConfirmWhetherAdmitted(ByVal patientId As String, ByVal hoCode As String) As String
            Dim dt As DataTable = Query("SELECT ip_no FROM admissions WHERE pat_id = @patient AND ho_code = @ho AND discharged_at IS NULL " &
                                        "ORDER BY admitted_at DESC LIMIT 1", "patient", patientId, "ho", hoCode)
            If dt.Rows.Count = 0 Then Return "N"
            Return dt.Rows(0)("ip_no").ToString()
        End Function

        ''' <summary>BCMP_NAME and the one-character BCMP_VALUE of each cross-match test result.</summary>
        Public Function GetBloodCrossMatchParameters() As DataTable
            Return Query("SELECT bcmp_name, bcmp_value FROM cross_match_parameters ORDER BY bcmp_name")
        End Function

        ''' <summary>
        ''' Inserts the entry when editCode is blank, else updates the entry with that code. True when
        ''' a row was written.
        ''' </summary>
        Public Function InsertCrossMatchEntry(ByVal entry As BloodBankCrossMatchEntryDto, ByVal editCode As String, ByVal hoCode As String) As Boolean
            Dim values() As Object = {"ho", hoCode, "code", editCode, "request", entry.RequestCode, "component", entry.ComponentCode,
                                      "type", entry.ComponentType, "pint", entry.PintNo, "bag", entry.BagNo,
                                      "salineMajor", entry.SalineMajor, "salineMinor", entry.SalineMinor,
                                      "bovineMajor", entry.BovineMajor, "bovineMinor", entry.BovineMinor,
                                      "combsMajor", entry.CombsMajor, "combsMinor", entry.CombsMinor, "igg", entry.IgGAntibodies,
                                      "processedDate", entry.ProcessedDate, "processedBy", entry.ProcessedBy,
                                      "pathologist", entry.Pathologist, "doctor", entry.Doctor, "remarks", entry.CrossMatchRemarks,
                                      "user", entry.User}
            If editCode = "" Then
                Return Execute("INSERT INTO cross_match_entries (ho_code, request_code, comp_code, comp_type, pint_no, bag_no, " &
                               "saline_major, saline_minor, bovine_major, bovine_minor, combs_major, combs_minor, igg_antibodies, " &
                               "processed_date, processed_by, pathologist, doctor, remarks, created_by) VALUES (@ho, @request, @component, " &
                               "@type, @pint, @bag, @salineMajor, @salineMinor, @bovineMajor, @bovineMinor, @combsMajor, @combsMinor, @igg, " &
                               "@processedDate, @processedBy, @pathologist, @doctor, @remarks, @user)", values) > 0
            End If
            Return Execute("UPDATE cross_match_entries SET request_code = @request, comp_code = @component, comp_type = @type, " &
                           "pint_no = @pint, bag_no = @bag, saline_major = @salineMajor, saline_minor = @salineMinor, " &
                           "bovine_major = @bovineMajor, bovine_minor = @bovineMinor, combs_major = @combsMajor, combs_minor = @combsMinor, " &
                           "igg_antibodies = @igg, processed_date = @processedDate, processed_by = @processedBy, " &
                           "pathologist = @pathologist, doctor = @doctor, remarks = @remarks, updated_by = @user, updated_at = now() " &
                           "WHERE cross_match_code::text = @code AND ho_code = @ho", values) > 0
        End Function
    End Class
End Namespace
