Imports System.IO
Imports System.Net.Http

''' <summary>
''' Save: a new entry, a correction, the validations and the values stored. The entries saved here
''' are for R001, which the sample leaves without entries; each test removes them again.
''' </summary>
Public Class SaveTests
    Implements IDisposable

    ''' <summary>
    ''' Used both to open the form and to save it, so the two steps go through the same client.
    ''' </summary>
    Private ReadOnly client As HttpClient = NewClient()

    ''' <summary>An entry that passes every check: packed red cells from BG1002, of R001's group B+.</summary>
    Private Shared Function ValidEntry() As Dictionary(Of String, String)
        ' DRPsalineMinor may stay at --Select because only the major results are required, and B+
        ' matches the patient, so no approver is asked.
        Return New Dictionary(Of String, String) From {
            {"txtComponent", "Packed Red Cells"}, {"hidComponent", "C01"}, {"hidTypeCode", "IRR"}, {"hidCurrentPintNo", "1"},
            {"txtBagNo", "BG1002"}, {"hidBagNo", "BG1002"}, {"txtMatchedBloodGroup", "B+"}, {"hidMatchedBloodGroup", "B+"},
            {"DRPsalineMajor", "C"}, {"DRPsalineMinor", "--Select"}, {"DRPbovineMajor", "I"}, {"DRPbovineMinor", "W"},
            {"DRPcombsMajor", "C"}, {"DRPcombsMinor", "I"}, {"drpIgGAntibodies", "Positive"}, {"txtCrossMatchEntryRemarks", "Checked twice"}}
    End Function

    ''' <summary>
    ''' Overwrites each name and value pair in place and returns the same dictionary; a trailing odd
    ''' element is ignored.
    ''' </summary>
    Private Shared Function Changed(ByVal entry As Dictionary(Of String, String), ByVal ParamArray changes() As String) As Dictionary(Of String, String)
        For i As Integer = 0 To changes.Length - 2 Step 2
            entry(changes(i)) = changes(i + 1)
        Next
        Return entry
    End Function

    ''' <summary>
    ''' Opens the form with the same client and editVal before saving, and returns the save's
    ''' answer.
    ''' </summary>
    Private Function SaveR001(ByVal entry As Dictionary(Of String, String), Optional ByVal editVal As String = "") As String
        Dim url As String = FormUrl("R001", editVal)
        Return Save(client, url, OpenForm(client, "R001", editVal), entry)
    End Function

    ''' <summary>
    ''' PostgreSQL's concat_ws skips NULLs, so an empty segment means an empty string was stored,
    ''' and with no row the scalar is Nothing, which Assert.Null accepts.
    ''' </summary>
    Private Shared Function StoredRow(ByVal columns As String) As String
        Return CStr(Scalar("SELECT concat_ws('|', " & columns & ") FROM cross_match_entries WHERE request_code = 'R001'"))
    End Function

    ''' <summary>
    ''' Counts the entries of every request, so a rejected save cannot slip a row in anywhere.
    ''' </summary>
    Private Shared Function EntryCount() As Long
        Return CLng(Scalar("SELECT count(*) FROM cross_match_entries"))
    End Function

    ''' <summary>
    ''' Removes R001's entries after each test, so each test starts from an R001 without entries and
    ''' its next pint stays 1.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Execute("DELETE FROM cross_match_entries WHERE request_code = 'R001'")
    End Sub

    <Fact>
    Public Sub NewEntryIsStoredWithItsValuesAndNamedOnReopening()
        Dim delta As String = SaveR001(ValidEntry())
        Assert.Contains("ShowSuccess();", delta)
        Assert.Contains("$('#btnRegClose').click();", delta)
        ' Positive is stored as Y, the processed date defaults to today, the processed-by
        ' technician is the user's default, and the approvers stay blank for a same-group bag.
        Assert.Equal("1|C01|IRR|1|BG1002|C||I|W|C|I|Y|" & Today.ToString("yyyy-MM-dd") & "|101|||Checked twice|U001",
                     StoredRow("ho_code, comp_code, comp_type, pint_no, bag_no, saline_major, saline_minor, bovine_major, bovine_minor, " &
                               "combs_major, combs_minor, igg_antibodies, processed_date, processed_by, pathologist, doctor, remarks, created_by"))
        Assert.Contains("already added for Patient : <font color='Maroon'>Packed Red Cells</font>", OpenForm(client, "R001"))
    End Sub

    <Fact>
    Public Sub CorrectionUpdatesTheSameEntry()
        SaveR001(ValidEntry())
        Dim code As String = StoredRow("cross_match_code")
        Dim delta As String = SaveR001(Changed(ValidEntry(), "DRPsalineMajor", "W", "drpIgGAntibodies", "Negetive", "txtCrossMatchEntryRemarks", "Corrected"), code)
        Assert.Contains("ShowSuccess();", delta)
        ' The code is unchanged, so the correction updated the same row rather than adding a
        ' second one.
        Assert.Equal(code & "|W|N|Corrected|U001", StoredRow("cross_match_code, saline_major, igg_antibodies, remarks, updated_by"))
    End Sub

    <Fact>
    Public Sub CorrectionOfAnUnknownEntryIsNotSaved()
        ' No row has this code, so the update writes nothing, the save returns False and the
        ' button is enabled again.
        Dim delta As String = SaveR001(ValidEntry(), "999999")
        Assert.Contains("ShowError('Warning','Sorry, Unable to save...Something went wrong ');", delta)
        Assert.Contains("$('#btnRegistration').removeAttr('disabled');", delta)
        Assert.Null(StoredRow("cross_match_code"))
    End Sub

    <Fact>
    Public Sub EachMissingFieldGetsItsWarningAndNothingIsSaved()
        ' A group different from B+ demands the pathologist first, and once one is given, the
        ' doctor.
        Dim otherGroup() As String = {"txtMatchedBloodGroup", "O+ [BG1003]", "txtBagNo", "BG1003", "hidBagNo", "BG1003"}
        Dim cases As New Dictionary(Of String, String()) From {
            {"Component name Cannot Be Blank", {"txtComponent", ""}},
            {"Component Bag Number Cannot Be Blank", {"txtBagNo", ""}},
            {"Pathologist Name Cannot Be Blank", otherGroup},
            {"Doctor Name Cannot Be Blank", otherGroup.Concat({"txtApprovedPathologist", "Dr. Joseph Mathew", "hidApprovedPathologist", "DR03"}).ToArray()},
            {"Saline Major Value Is Not Selected", {"DRPsalineMajor", "--Select"}},
            {"Bovine Major Value Is Not Selected", {"DRPbovineMajor", "--Select"}},
            {"Combs Major Value Is Not Selected", {"DRPcombsMajor", "--Select"}},
            {"Process Date Cannot Be Blank", {"txtProcessedDate", ""}},
            {"Processed By Cannot Be Blank", {"txtProcessedBy", ""}}}
        Dim before As Long = EntryCount()
        For Each check In cases
            Assert.Contains("ShowError('Warning','" & check.Key & "');", SaveR001(Changed(ValidEntry(), check.Value)))
        Next
        ' None of the rejected saves added an entry.
        Assert.Equal(before, EntryCount())
    End Sub

    <Fact>
    Public Sub ApproversAreAskedOnlyWithTheRightAndTheDoctorOnlyWhenMandatory()
        ' Saline left at --Select stops each save after the approver checks.
        Dim otherGroupWithoutApprovers() As String = {"txtMatchedBloodGroup", "O+", "DRPsalineMajor", "--Select"}
        ' Without the other-group right no approver is asked, so the save goes on to the saline
        ' check.
        WithoutRights({"CROSS MATCH OTHER GROUP"},
            Sub() Assert.Contains("Saline Major Value Is Not Selected", SaveR001(Changed(ValidEntry(), otherGroupWithoutApprovers))))
        ' With the doctor no longer mandatory, a given pathologist is enough to reach the saline
        ' check.
        Execute("DELETE FROM mandatory_fields WHERE mdc_field = 'BBCM_Doctor'")
        Try
            Dim delta As String = SaveR001(Changed(ValidEntry(), otherGroupWithoutApprovers.Concat({"hidApprovedPathologist", "DR03", "txtApprovedPathologist", "Dr. Joseph Mathew"}).ToArray()))
            Assert.Contains("Saline Major Value Is Not Selected", delta)
        Finally
            ' Restored in Finally so the other tests still see the doctor as mandatory.
            Execute("INSERT INTO mandatory_fields VALUES ('BB', 'CROSS MATCH ENTRY FORM', 'BBCM_Doctor')")
        End Try
    End Sub

    <Fact>
    Public Sub WithoutCrossMatchTheSelectsApproversAndTypeNaAreSavedBlank()
        ' Cross match not required skips the result and approver checks, even for an O+ bag
        ' without approvers.
        Dim entry = Changed(ValidEntry(), "chkCrossMatchNotRequired", "on", "txtMatchedBloodGroup", "O+", "hidTypeCode", "na",
                            "DRPsalineMajor", "--Select", "DRPbovineMajor", "--Select", "DRPcombsMajor", "--Select", "drpIgGAntibodies", "--Select")
        Assert.Contains("ShowSuccess();", SaveR001(entry))
        ' The unselected results and the lowercase na type are stored blank, and an unselected IgG
        ' is stored as N.
        Assert.Equal("||||N||", StoredRow("comp_type, saline_major, bovine_major, combs_major, igg_antibodies, pathologist, doctor"))
    End Sub

    <Fact>
    Public Sub BadDateOrPintNumberEndsInTheErrorDialogAndTheLog()
        Dim log As String = Path.Combine(WebRoot, "App_Data", "CrossMatch.log")
        ' AddToLogFile strips CR and turns LF into spaces, so each failure adds exactly one line.
        Dim lines = Function() If(File.Exists(log), File.ReadAllLines(log).Length, 0)
        Dim before As Integer = lines()
        ' A date that is not in dd/MM/yyyy fails to parse.
        Assert.Contains("ShowError('Error','Invalid Process Date');", SaveR001(Changed(ValidEntry(), "txtProcessedDate", "2026-12-15")))
        For Each pint In {"", "two"}
            ' A blank or non-numeric pint fails its conversion to Integer, and the page shows the
            ' conversion message.
            Assert.Contains("ShowError('Error','Conversion from string", SaveR001(Changed(ValidEntry(), "hidCurrentPintNo", pint)))
        Next
        ' One date failure plus two pint failures gives three new lines.
        Assert.Equal(before + 3, lines())
        Assert.Null(StoredRow("cross_match_code"))
    End Sub
End Class
