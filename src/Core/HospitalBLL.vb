' Reads hospital records for callers through a Criteria. Each method appends its WhereClause to a
' fixed SELECT and passes its Values to GetDataTable, which binds them as @p0, @p1… in order.
' HospitalBLL copies each row into a HospitalDto, while MultiHospitalBLL returns the DataTable
' with renamed columns.
Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    Public Class HospitalBLL
        ''' <summary>
        ''' The hospital records that match ObjCriteria (all of them when it is empty).
        ''' </summary>
        Public Function Retrieve(ByVal ObjCriteria As Criteria) As List(Of HospitalDto)
            Dim Hospitals As New List(Of HospitalDto)
            ' The clause sits between the table name and ORDER BY, so conditions filter the rows
            ' before the sort by hsp_code; an empty Criteria adds nothing and every row comes
            ' back.
            For Each Dr As DataRow In GetDataTable("SELECT * FROM hospital" & ObjCriteria.WhereClause & " ORDER BY hsp_code", ObjCriteria.Values).Rows
                Hospitals.Add(New HospitalDto With {
                    .HospitalName = Dr("hsp_name"),
                    .HospitalAddress1 = Dr("hsp_address1"),
                    .HospitalAddress2 = Dr("hsp_address2"),
                    .HospitalAddress3 = Dr("hsp_address3"),
                    .HospitalAddress4 = Dr("hsp_address4"),
                    .CentralHospital = Dr("hsp_central"),
                    .UserWiseOutlet = Dr("hsp_userwise_outlet"),
                    .UserLoginValidityIntervel = Dr("hsp_login_validity_interval")})
            Next
            Return Hospitals
        End Function
    End Class

    Public Class MultiHospitalBLL
        ''' <summary>
        ''' Name and address parts of the multi-hospital records that match ObjCriteria.
        ''' </summary>
        Public Function RetrieveAsDt(ByVal ObjCriteria As Criteria) As DataTable
            ' PostgreSQL keeps the mixed case of quoted aliases, so callers find MultiHospitalName
            ' and MultiAddress1… exactly as written here.
            Return GetDataTable("SELECT mhc_desc AS ""MultiHospitalName"", mh_address1 AS ""MultiAddress1"", mh_address2 AS ""MultiAddress2"", " &
                                "mh_address3 AS ""MultiAddress3"", mh_address4 AS ""MultiAddress4"" FROM multi_hospital" & ObjCriteria.WhereClause & " ORDER BY mh_code", ObjCriteria.Values)
        End Function
    End Class
End Namespace
