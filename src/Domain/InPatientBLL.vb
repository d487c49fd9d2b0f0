Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Domain

    Public Class InPatientBLL

        ' The shift requests of one hospital and outlet whose pending flag is pendingFlag.
        Public Function GetPendingShiftRequests(ByVal hoCode As String, ByVal outletCode As String, ByVal pendingFlag As String) As DataTable
            ' The table starts empty and is returned even when nothing matches, so callers get an
            ' empty table rather than Nothing.
            Dim _dt As New DataTable
            ' The connection string comes from the CAS entry of the configuration; Using closes
            ' the connection when the fill ends, including when it throws.
            Using _con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
                Dim _cmd As New NpgsqlCommand("SELECT PT_NO, IP_NO, PATNAME, RequestDate, AssetStatus, IpStatus, ShiftStatus, ReqNo, BD_CODE, RT_CODE, RC_CODE, " &
                    "BSC_REQRTCODE, BSC_REQRCCODE, BSC_OCCUPTYPE, ROOMCATNAME, ROOMTYPENAME, BSC_REQBDCODE, BSC_REQNSCODE, BSC_REMARKS, PAN_CODE, rmallslno " &
                    "FROM bed_shift_request WHERE HoCode = @HoCode AND OutletCode = @OutletCode AND Pending = @Pending ORDER BY ReqNo", _con)
                _cmd.Parameters.AddWithValue("HoCode", hoCode)
                _cmd.Parameters.AddWithValue("OutletCode", outletCode)
                ' All three filters are equality tests, so the page's "Y" keeps only rows whose
                ' Pending is exactly Y.
                _cmd.Parameters.AddWithValue("Pending", pendingFlag)
                Dim _da As New NpgsqlDataAdapter(_cmd)
                ' Fill opens the closed connection itself and adds one column per selected field
                ' and one row per match, in ReqNo order.
                _da.Fill(_dt)
            End Using
            Return _dt
        End Function

    End Class

End Namespace
