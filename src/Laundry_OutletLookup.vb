''' <summary>
''' The lookup behind the mapping page's pickers, Laundry/OutletLookup.ashx?types=O,C&amp;term=clinic:
''' the session hospital's departments (type "D") or outlets of the given types whose names hold
''' the term, as JSON objects with label (the name), code and type. Registered in web.config.
''' </summary>
Public Class Laundry_OutletLookup
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim hospital As String = Convert.ToString(context.Session("HoCode"))
        Dim term As String = If(context.Request("term"), "")
        Dim entries As New List(Of Object)()
        For Each type As String In Convert.ToString(context.Request("types")).Split(","c)
            Dim table As DataTable = If(type = "D", New LaundryBLL().GetDepartments(hospital), New TheaterBLL().Getoutlets(type, hospital))
            For Each row As DataRow In table.Rows
                If row(1).ToString().IndexOf(term, StringComparison.OrdinalIgnoreCase) >= 0 Then
                    entries.Add(New With {.label = row(1).ToString(), .code = row(0).ToString(), .type = type})
                End If
            Next
        Next
        context.Response.ContentType = "application/json"
        context.Response.Write(New JavaScriptSerializer().Serialize(entries))
    End Sub

End Class
