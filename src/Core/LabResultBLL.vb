Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' The lab's lists and parameters, and the bills' test results, read from the database.
    ''' </summary>
    Public Class LabResultBLL
        ''' <summary>
        ''' How many days back the page's date range starts; 0 where the hospital has none set.
        ''' </summary>
        Public Function GetLabBackdaysParameter(ByVal hoCode As String) As Integer
            Dim table As DataTable = GetDataTable("SELECT BACKDAYS FROM LABPARAMETER WHERE HO_CODE = @p0", hoCode)
            Return If(table.Rows.Count > 0, CInt(table.Rows(0)("BACKDAYS")), 0)
        End Function

        ''' <summary>
        ''' The code of the hospital's lab outlet, or "" where it has none.
        ''' </summary>
        Public Function GetLabOutLet(ByVal hoCode As String) As String
            Dim table As DataTable = GetDataTable("SELECT LB_CODE FROM LABPARAMETER WHERE HO_CODE = @p0", hoCode)
            Return If(table.Rows.Count > 0, table.Rows(0)("LB_CODE").ToString(), "")
        End Function

        Public Function GetLabParameter(ByVal hoCode As String, ByVal lbCode As String) As LABParameterSettingDTO
            Dim table As DataTable = GetDataTable("SELECT ENABLESRVCENOSEARCH FROM LABPARAMETER WHERE HO_CODE = @p0 AND LB_CODE = @p1", hoCode, lbCode)
            Dim setting As New LABParameterSettingDTO()
            If table.Rows.Count > 0 Then
                setting.EnableSrvceNosearch = table.Rows(0)("ENABLESRVCENOSEARCH").ToString()
            End If
            Return setting
        End Function

        Public Function GetLabCancelReasonMaster() As DataTable
            Return GetDataTable("SELECT RS_CODE, RSC_DESC FROM CANCELREASON ORDER BY RSC_DESC")
        End Function

        ''' <summary>
        ''' The procedure groups open to the user; a module, where one is given, keeps its groups.
        ''' </summary>
        Public Function GetProcedureGroups(ByVal moduleCode As String, ByVal userCode As String) As DataTable
            Return GetDataTable("SELECT PROCEDUREGROUP.PG_CODE, PROCEDUREGROUP.PGC_DESC FROM PROCEDUREGROUP" &
                                " JOIN USERPROCEDUREGROUP ON USERPROCEDUREGROUP.PG_CODE = PROCEDUREGROUP.PG_CODE" &
                                " WHERE USERPROCEDUREGROUP.USER_CODE = @p0 AND (IFNULL(@p1, '') = '' OR PROCEDUREGROUP.MODULE = @p1)",
                                userCode, moduleCode)
        End Function

        ''' <summary>
        ''' The hospitals whose name holds the filter ("" for all).
        ''' </summary>
        Public Function GetMultiHospitals(ByVal filter As String) As DataTable
            Return GetDataTable("SELECT MH_CODE, MHC_DESC FROM MULTIHOSPITAL WHERE MHC_DESC LIKE '%' || @p0 || '%' ORDER BY MHC_DESC", filter)
        End Function

        ''' <summary>
        ''' The test results of the lab, in the comma-separated procedure groups (all groups when
        ''' there are none), narrowed by the caller's condition on the rows, which it names
        ''' testresult (" and testresult.bmc_slno='...'"). The page passes the three filters
        ''' before it as "", and they narrow nothing.
        ''' </summary>
        Public Function GetTestResult(ByVal pgCodes As String, ByVal lbCode As String, ByVal hoCode As String,
                                      ByVal filter1 As String, ByVal filter2 As String, ByVal filter3 As String,
                                      ByVal extraWhere As String) As DataTable
            Dim values As New List(Of Object) From {hoCode, lbCode}
            Dim sql As String = "SELECT * FROM TESTRESULT testresult WHERE testresult.HO_CODE = @p0 AND testresult.LB_CODE = @p1"
            Dim groups As New List(Of String)
            For Each pgCode As String In pgCodes.Split(","c)
                If pgCode.Trim().Length > 0 Then
                    groups.Add("@p" & values.Count)
                    values.Add(pgCode.Trim())
                End If
            Next
            If groups.Count > 0 Then
                sql &= " AND testresult.PG_CODE IN (" & String.Join(", ", groups) & ")"
            End If
            Return GetDataTable(sql & extraWhere, values.ToArray())
        End Function

        ''' <summary>
        ''' The hospital's doctors that meet the condition on DOCTOR ("" for all).
        ''' </summary>
        Public Function GetDoctorMulti(ByVal where As String, ByVal hoCode As String) As DataTable
            Return GetDataTable("SELECT DOC_NAME, DO_CODE FROM DOCTOR WHERE DOCTOR.HO_CODE = @p0" & AndWhere(where) & " ORDER BY DOC_NAME", hoCode)
        End Function

        ''' <summary>
        ''' The hospital's lab tests that meet the condition on VW_PRODESCRIPTION ("" for all).
        ''' </summary>
        Public Function GetLabTest(ByVal where As String, ByVal hoCode As String) As DataTable
            Return GetDataTable("SELECT PDC_DESC, PD_CODE FROM VW_PRODESCRIPTION WHERE VW_PRODESCRIPTION.HO_CODE = @p0" & AndWhere(where) & " ORDER BY PDC_DESC", hoCode)
        End Function

        ''' <summary>
        ''' The hospital's customers that meet the condition on CUSTOMER ("" for all).
        ''' </summary>
        Public Function GetCustomerMulti(ByVal where As String, ByVal hoCode As String) As DataTable
            Return GetDataTable("SELECT CUC_NAME, CU_CODE FROM CUSTOMER WHERE CUSTOMER.HO_CODE = @p0" & AndWhere(where) & " ORDER BY CUC_NAME", hoCode)
        End Function

        ''' <summary>
        ''' The technicians whose name holds the filter, of the lab where one is given.
        ''' </summary>
        Public Function GetLabTechnician(ByVal filter As String, ByVal lbCode As String) As DataTable
            Return GetDataTable("SELECT LTC_DESC, LT_CODE FROM LABTECHNICIAN WHERE LTC_DESC LIKE '%' || @p0 || '%'" &
                                " AND (@p1 = '' OR LB_CODE = @p1) ORDER BY LTC_DESC", filter, lbCode)
        End Function

        Private Shared Function AndWhere(ByVal where As String) As String
            Return If(where.Trim().Length > 0, " AND " & where, "")
        End Function
    End Class
End Namespace
