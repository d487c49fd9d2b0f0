' Loads the pending shift requests for the session's head-office and outlet codes into the
' repeater on the first page load, and logs any failure instead of showing it.
Option Strict On

Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Web.UI
Imports Cylaza.Sysatro.CAS.Domain

Partial Class NS_PendingShiftRequests
    Inherits System.Web.UI.Page

    Private _ipBll As New InPatientBLL

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Binding only on the first load keeps the repeater's items across postbacks without
        ' fetching them again.
        If Not IsPostBack Then

            FillRepeater()
        End If
    End Sub
    Private Sub FillRepeater()
        Dim _dt As New DataTable
        Try
            Dim _outletcode As String
            ' If either session key is missing, ToString throws, the Catch logs it, and the
            ' repeater stays empty.
            _outletcode = Session.Item("OutletCode").ToString
            _dt = _ipBll.GetPendingShiftRequests(Session.Item("HoCode").ToString.Trim(), _outletcode, "Y")

            RptItemDetails.DataSource = _dt
            RptItemDetails.DataBind()
        Catch ex As Exception
            Dim _generalFunction As New GenFunction
            _generalFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

End Class
