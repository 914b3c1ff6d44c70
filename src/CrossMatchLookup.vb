Imports System.Collections.Specialized
Imports System.Web.Script.Serialization
Imports System.Web.SessionState
Imports Cylaza.Mediware.CAS.Core

''' <summary>
''' Answers the entry form's lookups as JSON, one object per row: the components of the request, the
''' bags of a component, pathologists, doctors, lab technicians, and the entry opened for correction.
''' Dates are written as dd/MM/yyyy.
''' </summary>
Public Class BloodBank_CrossMatchLookup
    Implements IHttpHandler, IRequiresSessionState

    ''' <summary>
    ''' ProcessRequest works only on local variables and keeps nothing between calls, so one
    ''' instance can serve every request.
    ''' </summary>
    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim query As NameValueCollection = context.Request.QueryString
        ' Trim turns a missing HoCode session value into an empty string, so every query filtered
        ' by ho_code then finds no rows.
        Dim hoCode As String = Trim(context.Session("HoCode"))
        ' A missing term becomes empty, and '%' || '' || '%' then matches every name and code, so
        ' an empty box lists everything.
        Dim term As String = If(query("term"), "")
        Dim bll As New BloodBankBLL
        Dim dt As DataTable
        Select Case query("lookup")
            Case "component"
                ' Only the exact lowercase text true turns on all components; True or 1 leaves the
                ' list to the requested ones.
                dt = bll.GetCrossMatchComponents(query("request"), hoCode, term, query("all") = "true")
            Case "bag"
                ' Any right other than CROSSMATCHOTHERGROUP, a blank one included, limits the bags
                ' to the patient's blood group.
                dt = bll.GetCrossMatchBags(query("component"), hoCode, query("request"), query("group"),
                                           query("right") = "CROSSMATCHOTHERGROUP", query("assigned") = "true", term)
            Case "pathologist"
                dt = bll.GetDoctors(term, True)
            Case "doctor"
                dt = bll.GetDoctors(term, False)
            Case "technician"
                dt = bll.GetLabTechnicians(term)
            Case "entry"
                dt = bll.GetCrossMatchEntry(query("code"), hoCode)
            Case Else
                ' An unknown or missing lookup name ends with status 400 and an empty body.
                context.Response.StatusCode = 400
                Return
        End Select
        ' Each row becomes a dictionary keyed by column name: dates become dd/MM/yyyy text and
        ' DBNull becomes an empty string, while other values keep their type, so counts such as
        ' next_pint reach the browser as JSON numbers.
        Dim rows = dt.Rows.Cast(Of DataRow)().Select(
            Function(row) dt.Columns.Cast(Of DataColumn)().ToDictionary(Function(column) column.ColumnName,
                Function(column) If(TypeOf row(column) Is DateTime, Format(row(column), "dd/MM/yyyy"), If(IsDBNull(row(column)), "", row(column)))))
        context.Response.ContentType = "application/json"
        context.Response.Write(New JavaScriptSerializer().Serialize(rows.ToList()))
    End Sub
End Class
