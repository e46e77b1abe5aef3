Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain
Public Class PatientBLL

    ''' <summary>
    ''' Returns the patient number as stored for the patient whose number is sPatientNo, ignoring
    ''' case, or "" when no patient has it.
    ''' </summary>
    Public Function PatientNumberConvert(ByVal sPatientNo As String) As String
        Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Hospital").ConnectionString)
            con.Open()
            Using cmd As New NpgsqlCommand("SELECT pt_no FROM patient WHERE upper(pt_no) = upper(@PatientNo)", con)
                cmd.Parameters.AddWithValue("PatientNo", sPatientNo)
                Return If(CStr(cmd.ExecuteScalar()), "")
            End Using
        End Using
    End Function
End Class
End Namespace
