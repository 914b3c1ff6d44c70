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

        ''' <summary>
        ''' The components requested in the request (all components when allComponents is set) whose
        ''' name holds the term, each with its type code (NA when none), the requested pints and the
        ''' next pint number: the count already cross-matched for the request and component plus one.
        ''' </summary>
        Public Function GetCrossMatchComponents(ByVal requestCode As String, ByVal hoCode As String, ByVal term As String, ByVal allComponents As Boolean) As DataTable
            Return Query("SELECT c.comp_code, c.comp_name, coalesce(rc.type_code, 'NA') AS type_code, coalesce(rc.pints, 0) AS pints, " &
                         "(SELECT count(*) FROM cross_match_entries e WHERE e.request_code = @request AND e.ho_code = @ho " &
                         " AND e.comp_code = c.comp_code) + 1 AS next_pint " &
                         "FROM components c LEFT JOIN blood_request_components rc ON rc.comp_code = c.comp_code AND rc.request_code = @request " &
                         "WHERE (@all OR rc.request_code IS NOT NULL) AND c.comp_name ILIKE '%' || @term || '%' ORDER BY c.comp_name",
                         "request", requestCode, "ho", hoCode, "term", term, "all", allComponents)
        End Function

        ''' <summary>
        ''' Unexpired bags of the component, not cross-matched yet, whose number holds the term: of the
        ''' blood group only unless otherGroups, and assigned to the request only when assignedOnly.
        ''' </summary>
        Public Function GetCrossMatchBags(ByVal componentCode As String, ByVal hoCode As String, ByVal requestCode As String, ByVal bloodGroup As String,
                                          ByVal otherGroups As Boolean, ByVal assignedOnly As Boolean, ByVal term As String) As DataTable
            Return Query("SELECT b.bag_no, b.rack, b.expiry_date, b.blood_group, b.segment_no FROM blood_bags b " &
                         "WHERE b.ho_code = @ho AND b.comp_code = @component AND b.expiry_date >= current_date " &
                         "AND NOT EXISTS (SELECT 1 FROM cross_match_entries e WHERE e.bag_no = b.bag_no) " &
                         "AND (@otherGroups OR b.blood_group = @group) AND (NOT @assigned OR b.assigned_request_code = @request) " &
                         "AND b.bag_no ILIKE '%' || @term || '%' ORDER BY b.expiry_date, b.bag_no",
                         "ho", hoCode, "component", componentCode, "otherGroups", otherGroups, "group", bloodGroup,
                         "assigned", assignedOnly, "request", requestCode, "term", term)
        End Function

        ''' <summary>Doctors (pathologists only when pathologistsOnly) found by name or code.</summary>
        Public Function GetDoctors(ByVal term As String, ByVal pathologistsOnly As Boolean) As DataTable
            Return Query("SELECT doc_code AS code, doc_name AS name FROM doctors WHERE (is_pathologist OR NOT @pathologists) " &
                         "AND (doc_name ILIKE '%' || @term || '%' OR doc_code ILIKE @term || '%') ORDER BY doc_name",
                         "pathologists", pathologistsOnly, "term", term)
        End Function

        ''' <summary>Lab technicians found by name or code.</summary>
        Public Function GetLabTechnicians(ByVal term As String) As DataTable
            Return Query("SELECT lt_code AS code, ltc_desc AS name FROM lab_technicians " &
                         "WHERE ltc_desc ILIKE '%' || @term || '%' OR lt_code ILIKE @term || '%' ORDER BY ltc_desc", "term", term)
        End Function

        ''' <summary>
        ''' The entry with that code, with its component's name and requested pints, its bag's details
        ''' and the names of its approvers and of the technician who processed it.
        ''' </summary>
        Public Function GetCrossMatchEntry(ByVal crossMatchCode As String, ByVal hoCode As String) As DataTable
            Return Query("SELECT e.comp_code, c.comp_name, e.comp_type, coalesce(rc.pints, 0) AS pints, e.pint_no, e.bag_no, b.rack, " &
                         "b.expiry_date, b.blood_group, b.segment_no, e.saline_major, e.saline_minor, e.bovine_major, e.bovine_minor, " &
                         "e.combs_major, e.combs_minor, e.igg_antibodies, e.processed_date, e.processed_by, lt.ltc_desc AS processed_by_name, " &
                         "e.pathologist, pa.doc_name AS pathologist_name, e.doctor, dr.doc_name AS doctor_name, e.remarks " &
                         "FROM cross_match_entries e JOIN components c ON c.comp_code = e.comp_code " &
                         "JOIN blood_bags b ON b.bag_no = e.bag_no " &
                         "LEFT JOIN blood_request_components rc ON rc.request_code = e.request_code AND rc.comp_code = e.comp_code " &
                         "LEFT JOIN lab_technicians lt ON lt.lt_code = e.processed_by " &
                         "LEFT JOIN doctors pa ON pa.doc_code = e.pathologist LEFT JOIN doctors dr ON dr.doc_code = e.doctor " &
                         "WHERE e.cross_match_code::text = @code AND e.ho_code = @ho", "code", crossMatchCode, "ho", hoCode)
        End Function
    End Class
End Namespace
