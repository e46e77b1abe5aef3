Imports System.Configuration
Imports System.Net
Imports Npgsql
Imports NpgsqlTypes

Namespace Cylaza.Mediware.CAS.Domain
Public Class IPAdmissionBLL

    ''' <summary>
    ''' The in-patients with a discharge bill dated dtBillDate, narrowed to sPatientNo and to names
    ''' that contain sPatName when they are given; a row a bill, ordered by Dmc_Slno.
    ''' </summary>
    Public Function LoadDisBillPatients(ByVal sPatientNo As String, ByVal sPatName As String, ByVal dtBillDate As DateTime) As DataTable
        Dim dtPatients As New DataTable
        Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Hospital").ConnectionString)
            Using cmd As New NpgsqlCommand("SELECT a.ip_no AS ""Ip_No"", p.pt_no AS ""PT_NO"", p.pat_name AS ""PatName"", p.gender AS ""Gender"", p.address AS ""ADDRESS"", " &
                    "p.ptc_mobile AS ""PTC_MOBILE"", a.doctor AS ""Doctor"", a.bdc_no AS ""BDC_NO"", b.dmc_slno AS ""Dmc_Slno"", b.smscount AS ""SMSCOUNT"" " &
                    "FROM discharge_bill b JOIN ip_admission a ON a.ip_no = b.ip_no JOIN patient p ON p.pt_no = a.pt_no " &
                    "WHERE b.bill_date::date = @BillDate AND (@PatientNo = '' OR p.pt_no = @PatientNo) " &
                    "AND (@PatName = '' OR strpos(lower(p.pat_name), lower(@PatName)) > 0) ORDER BY b.dmc_slno", con)
                cmd.Parameters.AddWithValue("BillDate", NpgsqlDbType.Date, dtBillDate.Date)
                cmd.Parameters.AddWithValue("PatientNo", sPatientNo)
                cmd.Parameters.AddWithValue("PatName", sPatName)
                Using da As New NpgsqlDataAdapter(cmd)
                    da.Fill(dtPatients)
                End Using
            End Using
        End Using
        Return dtPatients
    End Function

    ''' <summary>
    ''' Texts the bill's patient that the discharge bill is ready, through the SMS gateway set as
    ''' "SMSGatewayUrl" in Web.config, and counts the message on the bill. Returns False, sending
    ''' nothing, for an unknown bill or a patient without a mobile number, and False when the
    ''' gateway refuses.
    ''' </summary>
    Public Function SendSMSWhenDisBillReady(ByVal sDmcSlno As String) As Boolean
        Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Hospital").ConnectionString)
            con.Open()
            Dim iDmcSlno As Integer = CInt(sDmcSlno)
            Dim sMobile As String = "", sMessage As String = ""
            Using cmd As New NpgsqlCommand("SELECT p.pat_name, a.ip_no, p.ptc_mobile FROM discharge_bill b JOIN ip_admission a ON a.ip_no = b.ip_no " &
                    "JOIN patient p ON p.pt_no = a.pt_no WHERE b.dmc_slno = @DmcSlno", con)
                cmd.Parameters.AddWithValue("DmcSlno", iDmcSlno)
                Using dr = cmd.ExecuteReader()
                    If dr.Read() AndAlso Not dr.IsDBNull(2) Then
                        sMobile = dr.GetString(2).Trim()
                        sMessage = "Dear " & dr.GetString(0) & ", the discharge bill for IP No " & dr.GetString(1) & " is ready."
                    End If
                End Using
            End Using
            If sMobile = "" Then Return False

            Using client As New WebClient()
                client.QueryString.Add("mobile", sMobile)
                client.QueryString.Add("message", sMessage)
                Try
                    client.DownloadString(ConfigurationManager.AppSettings("SMSGatewayUrl"))
                Catch ex As WebException When ex.Status = WebExceptionStatus.ProtocolError
                    Return False
                End Try
            End Using

            Using cmd As New NpgsqlCommand("UPDATE discharge_bill SET smscount = smscount + 1 WHERE dmc_slno = @DmcSlno", con)
                cmd.Parameters.AddWithValue("DmcSlno", iDmcSlno)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return True
    End Function
End Class
End Namespace
