Namespace Cylaza.Mediware.CAS.Domain
    Public Class IndentBLL
        ''' <summary>
        ''' Every clinic is returned, sorted by description, whatever arguments are passed.
        ''' </summary>
        Public Function GetMultiHospitalList(ByVal mcCode As String, ByVal param As String, ByVal filter As String) As DataTable
            Return GetTable("SELECT Mh_Code, Mhc_Desc FROM clinic ORDER BY Mhc_Desc")
        End Function

        ' The clinic's outlets that the user may work in.
        Public Function GetOutletList(ByVal mhCode As String, ByVal userCode As String, ByVal filter As String) As DataTable
            ' The inner join keeps only outlets that have a user_outlet row for userCode, so an
            ' outlet the user is not linked to never appears.
            Return GetTable("SELECT o.OU_CODE, o.OUC_DESC FROM outlet o JOIN user_outlet u ON u.OU_CODE = o.OU_CODE " &
                            "WHERE o.Mh_Code = @p0 AND u.UserCode = @p1 ORDER BY o.OUC_DESC", mhCode, userCode)
        End Function

        ' Requisitions from fromDate to toDate; mhCode "" = every clinic, outletCode "ALL" or "" = every outlet, docNo "" = any.
        Public Function GetRequisitionStoreStatus(ByVal fromDate As Date, ByVal toDate As Date, ByVal outletCode As String,
                                                  ByVal mhCode As String, ByVal docNo As String) As DataTable
            ' The argument order, not the parameter order, decides the binding: mhCode goes to @p2
            ' and outletCode to @p3. Each "(@pN = '' OR …)" test makes an empty value match every
            ' row. The dates are sent as yyyy-MM-dd text, so BETWEEN includes both ends. The
            ' to-clinic is LEFT JOINed, so a requisition without To_Mh_Code is still listed, with
            ' a null ToClinic.
            Return GetTable("SELECT r.sr_no, strftime('%d/%m/%Y', r.srd_date) AS srd_date, f.Mhc_Desc AS FromClinic, " &
                            "o.OUC_DESC AS outlet, t.Mhc_Desc AS ToClinic, r.STPH, r.status, r.Remarks, r.Src_Request " &
                            "FROM store_requisition r JOIN clinic f ON f.Mh_Code = r.Mh_Code " &
                            "JOIN outlet o ON o.OU_CODE = r.OU_CODE LEFT JOIN clinic t ON t.Mh_Code = r.To_Mh_Code " &
                            "WHERE r.srd_date BETWEEN @p0 AND @p1 AND (@p2 = '' OR r.Mh_Code = @p2) " &
                            "AND (@p3 IN ('', 'ALL') OR r.OU_CODE = @p3) AND (@p4 = '' OR r.sr_no = @p4) ORDER BY r.srd_date, r.sr_no",
                            Format(fromDate, "yyyy-MM-dd"), Format(toDate, "yyyy-MM-dd"), mhCode, outletCode, docNo)
        End Function
    End Class
End Namespace
