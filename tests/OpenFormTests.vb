''' <summary>
''' Opening the form for a request: the details, the lists, the rights and the warnings.
''' </summary>
Public Class OpenFormTests

    <Fact>
    Public Sub ShowsTheRequestWithItsPatientDoctorAndDefaults()
        Dim html As String = OpenForm(NewClient(), "R001")
        Dim birth As New Date(1980, 3, 12)
        ' Whole years, one less before this year's birthday, as date_part on age gives them.
        Dim age As Integer = Today.Year - birth.Year - If(Today < birth.AddYears(Today.Year - birth.Year), 1, 0)
        ' The SQL's -nbsp- separator shows as " - " in txtComponents, the doctor is joined to the
        ' department by a comma, and an empty hidEditval marks a new entry.
        Dim expected As New Dictionary(Of String, String) From {
            {"txtPatientID", "P1001"}, {"txtPatientName", "Ravi Shankar"}, {"txtAge", age.ToString()}, {"txtGender", "Male"},
            {"txtBloodGroup", "B+"}, {"hidBloodGroup", "B+"}, {"txtIPno", "IP5001"}, {"txtWardRoom", "Ward 2 / Bed 12"},
            {"txtIndication", "Severe anaemia"}, {"txtComponents", "Fresh Frozen Plasma - 1, Packed Red Cells - 2"},
            {"txtDoctor", "Dr. Anil Kumar,General Medicine"}, {"txtRequestedAT", "14/12/2026 08:15 AM"},
            {"txtRequiredAT", "15/12/2026 02:00 PM"}, {"txtProcessedDate", Today.ToString("dd/MM/yyyy")},
            {"txtProcessedBy", "Suresh Babu"}, {"hidProcessedBy", "101"}, {"hidRequestCode", "R001"}, {"hidEditval", ""}}
        ' The key is put on both sides, so a failure names the field that differs.
        For Each field In expected
            Assert.Equal(field.Key & "=" & field.Value, field.Key & "=" & Value(html, field.Key))
        Next
        Assert.Contains("$('#btnRegistration').removeAttr('disabled')", html)
        ' R001 has no entries, so the components notice stays empty.
        Assert.Matches("<span id=""LBLComponentsInfo""></span>", html)
    End Sub

    <Fact>
    Public Sub ListsTheTestResultsAfterSelectAndIgGAsPositiveOrNegetive()
        ' Each option reads text=value: the placeholder comes first, then the one-character
        ' results in name order.
        Dim results() As String = {"--Select=--Select", "C=Compatible", "I=Incompatible", "W=Weakly Reactive"}
        ' A new entry is also opened without EditVal in the address.
        For Each html In {OpenForm(NewClient(), "R001"), NewClient().GetStringAsync(BaseUrl & "/BloodBank/EnterCrossMatches.aspx?RequestCode=R001").Result}
            For Each list In {"DRPsalineMajor", "DRPsalineMinor", "DRPbovineMajor", "DRPbovineMinor", "DRPcombsMajor", "DRPcombsMinor"}
                Assert.Equal(results, Options(html, list))
            Next
            Assert.Equal({"--Select=--Select", "Positive=Positive", "Negetive=Negetive"}, Options(html, "drpIgGAntibodies"))
        Next
    End Sub

    <Fact>
    Public Sub NotAdmittedPatientHasNoIpNumberOrBed()
        ' R002's patient has no open admission, so the admission check gives N and both IP number
        ' and bed stay blank.
        Dim html As String = OpenForm(NewClient(), "R002")
        Assert.Equal("P1002", Value(html, "txtPatientID"))
        Assert.Equal("", Value(html, "txtIPno"))
        Assert.Equal("", Value(html, "txtWardRoom"))
    End Sub

    <Fact>
    Public Sub PatientWithoutGenderGetsTheErrorAndSaveIsDisabled()
        ' Without a gender the error is shown and save stays disabled, with gender and age left
        ' blank.
        Dim html As String = OpenForm(NewClient(), "R003")
        Assert.Contains("ShowError('Error','Please Update Patient Gender in patient information'); $('#btnRegistration').attr('disabled','disabled')", html)
        Assert.DoesNotContain("$('#btnRegistration').removeAttr('disabled')", html)
        Assert.Equal("", Value(html, "txtGender"))
        Assert.Equal("", Value(html, "txtAge"))
    End Sub

    <Fact>
    Public Sub NamesTheComponentsAlreadyCrossMatched()
        Dim html As String = OpenForm(NewClient(), "R002")
        ' The already cross-matched names come from GetCrossMatchedComponents.
        Assert.Contains("Cross Matched Component(s) already added for Patient : <font color='Maroon'>Packed Red Cells</font>", html)
    End Sub

    <Fact>
    Public Sub WithTheRightsTheApprovalRowAllComponentsAndNotRequiredShow()
        Dim html As String = OpenForm(NewClient(), "R001")
        Assert.Contains("id=""trCrossMatchApproval""", html)
        Assert.Contains("id=""chkAllComponent""", html)
        Assert.Contains("$('.HideNotCrossMatchChk').css('display','');", html)
        ' The bag lookup passes this value as right, and CROSSMATCHOTHERGROUP is the value that
        ' offers every group.
        Assert.Equal("CROSSMATCHOTHERGROUP", Value(html, "hidUserRight"))
        Assert.Equal("ISSUEALTERNATECOMPONENT", Value(html, "hidAnyCrossComponent"))
        ' BBCM_Doctor is a mandatory field of the screen.
        Assert.Contains("$('#txtApprovedDoctor').addClass('Mandatory');", html)
    End Sub

    <Fact>
    Public Sub WithoutRightsTheApprovalRowIsAbsentAndOnlyTheSameGroupIsAllowed()
        ' With all three rights withheld, the approval row goes and the bag lookup falls back to
        ' the patient's group.
        WithoutRights({"CROSS MATCH OTHER GROUP", "ISSUE ALTERNATE COMPONENT", "ISSUEWITHOUTCROSSMATCH"},
            Sub()
                Dim html As String = OpenForm(NewClient(), "R001")
                Assert.DoesNotContain("id=""trCrossMatchApproval""", html)
                Assert.Equal("CROSSMATCHSAMEGROUP", Value(html, "hidUserRight"))
                Assert.DoesNotContain("$(document).ready(function() {   $('.HideNotCrossMatchChk')", html)
            End Sub)
    End Sub

    <Fact>
    Public Sub EachRightSwitchesItsOwnPart()
        ' Each right is checked on its own: the not-required checkbox is hidden while the approval
        ' row stays.
        WithoutRights({"ISSUEWITHOUTCROSSMATCH"},
            Sub()
                Dim html As String = OpenForm(NewClient(), "R001")
                Assert.Contains("$('.HideNotCrossMatchChk').css('display','none');", html)
                Assert.Contains("id=""trCrossMatchApproval""", html)
            End Sub)
        WithoutRights({"ISSUE ALTERNATE COMPONENT"},
            Sub() Assert.DoesNotContain("id=""chkAllComponent""", OpenForm(NewClient(), "R001")))
        ' Withholding only the other-group right leaves hidUserRight blank, whereas withholding
        ' all three gives CROSSMATCHSAMEGROUP; the lookup treats both as same-group.
        WithoutRights({"CROSS MATCH OTHER GROUP"},
            Sub() Assert.Equal("", Value(OpenForm(NewClient(), "R001"), "hidUserRight")))
    End Sub
End Class
