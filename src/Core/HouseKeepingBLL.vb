Namespace Cylaza.Sysatro.CAS.Core
    ''' <summary>Housekeeping data on PostgreSQL (connection string HMS in web.config).</summary>
    Public Class HouseKeepingBLL
        ''' <summary>The hospital's housekeeping parameters, HKC_DEFAULTOUTLET among them.</summary>
        Public Function GetParamInfo(ByVal hoCode As String) As DataTable
            ' Binds hoCode as @p0, so the code travels as a parameter value. A hospital with no
            ' HK_CONFIG row gives an empty table, not Nothing.
            Return Query("SELECT HKC_HOCODE, HKC_DEFAULTOUTLET FROM HK_CONFIG WHERE HKC_HOCODE = @p0", hoCode)
        End Function

        ''' <summary>The cleaning requests that the condition (starting with AND) selects, with the columns the page binds.</summary>
        Public Function RetriveCleaningRequest(ByVal condition As String) As DataTable
            ' The condition is pasted after WHERE 1 = 1, so an empty condition returns every
            ' request and any other condition must begin with AND. The LEFT JOIN keeps requests
            ' whose REQ_USER has no USER_CONTROL row, with USC_NAME null. Status maps 'H' to Hold
            ' and every other REQ_STATUS to Pending. REQ_DATE is selected twice, as REQ_DATE and
            ' reqdatestatus.
            Return Query("SELECT HK_CLEANING.REQ_NO AS ""REQ_NO"", HK_CLEANING.REQ_DATE AS ""REQ_DATE"", USER_CONTROL.USC_NAME AS ""USC_NAME""," &
                " HK_CLEANING.REQ_LOCATION AS ""LOCATIONTOCLEAN"", HK_CLEANING.REQ_PRIORITY AS ""PRIORITY"", HK_CLEANING.REQ_REASON AS ""REQ_REASON""," &
                " HK_CLEANING.REQ_REMARKS AS ""REQ_REMARKS"", HK_CLEANING.REQ_CURRENTSTATUS AS ""CURRENTSTATUS"", HK_CLEANING.REQ_DATE AS ""reqdatestatus""," &
                " CASE HK_CLEANING.REQ_STATUS WHEN 'H' THEN 'Hold' ELSE 'Pending' END AS ""Status""," &
                " HK_CLEANING.REQ_CLPLACE AS ""CLPLACE"", HK_CLEANING.REQ_PLACECODE AS ""Locno""" &
                " FROM HK_CLEANING LEFT JOIN USER_CONTROL ON USER_CONTROL.USC_ID = HK_CLEANING.REQ_USER WHERE 1 = 1 " & condition)
        End Function

        ''' <summary>Marks a pending or held request cleaned; True when a request changed.</summary>
        Public Function updateCompleteClRequest(ByVal dto As Cylaza.Sysatro.CAS.Domain.CleaningRequestDto) As Boolean
            ' The values after the SQL fill @p0 to @p6 by position, so their order must follow the
            ' placeholders. The REQ_STATUS IN ('P', 'H') guard makes a second save of an already
            ' cleaned request change no row and return False.
            Return Execute("UPDATE HK_CLEANING SET REQ_STATUS = @p0, CLEANED_DATE = @p1, CLEANED_EMPID = @p2, CLEANED_REMARKS = @p3," &
                " CLEANED_BEDCODE = @p4, CLEANED_LOCATION = @p5 WHERE REQ_NO = @p6 AND REQ_STATUS IN ('P', 'H')",
                CStr(dto.cStatus), dto.dtCleanedDate, dto.sEmpId, dto.sRemarks, dto.sbedcode, dto.sCleanedLocation, dto.cReqNo) > 0
        End Function

        ''' <summary>Puts a pending request on hold; True when a request changed.</summary>
        Public Function updateHoldRequest(ByVal dto As Cylaza.Sysatro.CAS.Domain.CleaningRequestDto) As Boolean
            ' Only a 'P' request can be held, so holding an 'H' or 'C' request returns False. The
            ' values fill @p0 to @p3 in order.
            Return Execute("UPDATE HK_CLEANING SET REQ_STATUS = @p0, HOLD_REMARKS = @p1, HOLD_EMPID = @p2 WHERE REQ_NO = @p3 AND REQ_STATUS = 'P'",
                CStr(dto.cStatus), dto.sRemarks, dto.sEmpId, dto.cReqNo) > 0
        End Function

        ''' <summary>
        ''' Fill opens the command's closed connection itself and closes it again, which is why
        ''' there is no Open here.
        ''' </summary>
        Private Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim table As New DataTable
            Using adapter As New Npgsql.NpgsqlDataAdapter(NewCommand(sql, values))
                adapter.Fill(table)
            End Using
            Return table
        End Function

        Private Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            ' ExecuteNonQuery needs an open connection, unlike Fill. The Using disposes both the
            ' command and the connection that NewCommand made for it. The returned row count is
            ' what the update methods compare with 0.
            Using command As Npgsql.NpgsqlCommand = NewCommand(sql, values), connection As Npgsql.NpgsqlConnection = command.Connection
                connection.Open()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Private Function NewCommand(ByVal sql As String, ByVal values() As Object) As Npgsql.NpgsqlCommand
            Dim command As New Npgsql.NpgsqlCommand(sql, New Npgsql.NpgsqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("HMS").ConnectionString))
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            Return command
        End Function
    End Class
End Namespace
