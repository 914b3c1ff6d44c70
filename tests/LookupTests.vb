''' <summary>
''' The lookups behind the form's component, bag, approver and processed-by fields, and the entry
''' loaded in correction mode.
''' </summary>
Public Class LookupTests

    ''' <summary>
    ''' Reads one key from each row as text, in row order, so a test also checks the order the
    ''' lookup returns.
    ''' </summary>
    Private Shared Function Column(ByVal rows As List(Of Dictionary(Of String, Object)), ByVal name As String) As String()
        Return rows.Select(Function(row) CStr(row(name))).ToArray()
    End Function

    <Fact>
    Public Sub ComponentsOfTheRequestWithTypeRequestedPintsAndNextPint()
        Dim rows = Lookup("lookup=component&request=R001&term=&all=false")
        ' Rows come in name order, so C02 precedes C01; C02 has no type, so it gets NA; R001 has
        ' no entries yet, so each next_pint is 0 + 1.
        Assert.Equal({"C02|NA|1|1", "C01|IRR|2|1"}, rows.Select(Function(r) String.Join("|", r("comp_code"), r("type_code"), r("pints"), r("next_pint"))))
        ' R002 has one pint of C01 cross-matched already.
        Assert.Equal("2", CStr(Lookup("lookup=component&request=R002&term=pack&all=false").Single()("next_pint")))
    End Sub

    ''' <summary>
    ''' R002 already has one C01 entry, so its next pint is 1 + 1 = 2.
    ''' </summary>
    <Fact>
    Public Sub AllComponentsWhileShowAllIsChecked()
        Dim rows = Lookup("lookup=component&request=R001&term=&all=true")
        Assert.Equal({"C02", "C01", "C03"}, Column(rows, "comp_code"))
        ' C03 is not in the request, so the coalesce defaults give it NA and 0 pints.
        Assert.Equal({"NA", "0"}, {CStr(rows(2)("type_code")), CStr(rows(2)("pints"))})
    End Sub

    <Fact>
    Public Sub BagsOfThePatientsGroupWithTheirDetails()
        ' B%2B encodes B+, because a bare + would arrive as a space; CROSSMATCHSAMEGROUP is not
        ' the other-group right, so only B+ bags are offered.
        Dim rows = Lookup("lookup=bag&component=C01&request=R001&group=B%2B&right=CROSSMATCHSAMEGROUP&assigned=false&term=")
        Assert.Equal({"BG1001", "BG1002"}, Column(rows, "bag_no"))
        Assert.Equal({"R1", Today.AddDays(30).ToString("dd/MM/yyyy"), "B+", "S-1001"},
                     {CStr(rows(0)("rack")), CStr(rows(0)("expiry_date")), CStr(rows(0)("blood_group")), CStr(rows(0)("segment_no"))})
    End Sub

    <Fact>
    Public Sub OtherGroupRightOffersEveryGroupButNotExpiredOrUsedBags()
        Dim rows = Lookup("lookup=bag&component=C01&request=R001&group=B%2B&right=CROSSMATCHOTHERGROUP&assigned=false&term=")
        ' The O+ bags come first because the list is sorted by expiry date before bag number.
        Assert.Equal({"BG1003", "BG1004", "BG1001", "BG1002"}, Column(rows, "bag_no"))
    End Sub

    <Fact>
    Public Sub AssignedOnlyOffersTheBagsAssignedToTheRequest()
        ' With assigned set, only bags whose assigned_request_code is the request remain.
        Assert.Equal({"BG1001"}, Column(Lookup("lookup=bag&component=C01&request=R001&group=B%2B&right=CROSSMATCHOTHERGROUP&assigned=true&term="), "bag_no"))
        Assert.Empty(Lookup("lookup=bag&component=C01&request=R002&group=O%2B&right=CROSSMATCHOTHERGROUP&assigned=true&term="))
    End Sub

    <Fact>
    Public Sub ApproversAndTechniciansAreFoundByNameOrCode()
        ' ILIKE ignores case, so dr matches names containing it and codes starting with it, but
        ' among pathologists only.
        Assert.Equal({"DR03", "DR04"}, Column(Lookup("lookup=pathologist&term=dr"), "code"))
        Assert.Equal({"DR02"}, Column(Lookup("lookup=doctor&term=meera"), "code"))
        ' A code is matched as a prefix, so DR04 finds that doctor by code.
        Assert.Equal({"Dr. Lakshmi Rao"}, Column(Lookup("lookup=doctor&term=DR04"), "name"))
        Assert.Equal({"102"}, Column(Lookup("lookup=technician&term=anitha"), "code"))
        Assert.Equal({"Suresh Babu"}, Column(Lookup("lookup=technician&term=101"), "name"))
        ' The Processed By field lets the technician's name be typed.
        Assert.DoesNotMatch("id=""txtProcessedBy""[^>]*NumbersOnly", OpenForm(NewClient(), "R001"))
    End Sub

    <Fact>
    Public Sub EntryOpenedForCorrectionCarriesItsValuesAndNames()
        ' The code is read as text because the entry lookup compares cross_match_code::text.
        Dim code As String = Scalar("SELECT min(cross_match_code)::text FROM cross_match_entries WHERE request_code = 'R002'").ToString()
        Dim entry = Lookup("lookup=entry&code=" & code).Single()
        ' pints comes from the request's component row, the date comes back as dd/MM/yyyy, and
        ' processed_by_name comes from the technician join.
        Assert.Equal("Packed Red Cells|BG2001|O+|S-2001|1|1|C|N|14/12/2026|101|Suresh Babu",
                     String.Join("|", {"comp_name", "bag_no", "blood_group", "segment_no", "pint_no", "pints", "saline_major",
                                       "igg_antibodies", "processed_date", "processed_by", "processed_by_name"}.Select(Function(k) entry(k))))
    End Sub
End Class
