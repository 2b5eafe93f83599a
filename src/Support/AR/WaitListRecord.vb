Namespace Support.AR

    ''' <summary>
    ''' One exported wait-list line: a child and its sponsor. The header and ToString give the
    ''' columns in the same order; each line ends with its own line break.
    ''' </summary>
    Public Class WaitListRecord

        ''' <summary>
        ''' Each field starts as an empty string, so a field never set becomes an empty column in
        ''' the line.
        ''' </summary>
        Public Property ChildLastName As String = ""
        Public Property ChildFirstName As String = ""
        Public Property ChildMiddleInit As String = ""
        Public Property ChildGender As String = ""
        Public Property ChildRelationship As String = ""
        ''' <summary>
        ''' Dates are held as text and written exactly as set; no date format is applied.
        ''' </summary>
        Public Property ChildDOB As String = ""
        Public Property RegDate As String = ""
        ''' <summary>
        ''' The fields from LastName to Phone2Type belong to the sponsor; the header names the first
        ''' five "Sponsor ...".
        ''' </summary>
        Public Property LastName As String = ""
        Public Property FirstName As String = ""
        Public Property MiddleInit As String = ""
        Public Property DOB As String = ""
        Public Property Gender As String = ""
        Public Property Email As String = ""
        Public Property Address1 As String = ""
        Public Property Address2 As String = ""
        Public Property City As String = ""
        Public Property State As String = ""
        Public Property ZipCode As String = ""
        Public Property Phone1AreaCode As String = ""
        Public Property Phone1Number As String = ""
        Public Property Phone1Type As String = ""
        Public Property Phone2AreaCode As String = ""
        Public Property Phone2Number As String = ""
        Public Property Phone2Type As String = ""

        ''' <summary>
        ''' Shared, so no record is needed. It lists 24 names, one per ToString value. The trailing
        ''' line break puts the first record on its own line.
        ''' </summary>
        Public Shared Function GetWaitListRecordHeader() As String
            Return "Child Last Name,Child First Name,Child Middle Initial,Child Gender,Child Relationship,Child DOB,Registration Date," &
                   "Sponsor Last Name,Sponsor First Name,Sponsor Middle Initial,Sponsor DOB,Sponsor Gender,Email," &
                   "Address 1,Address 2,City,State,Zip Code,Phone 1 Area Code,Phone 1,Phone 1 Type,Phone 2 Area Code,Phone 2,Phone 2 Type" & Environment.NewLine
        End Function

        Public Overrides Function ToString() As String
            ' Values are joined as they stand, without quoting, so a comma inside a value splits
            ' it into an extra column. A record with only ChildLastName set to "X" gives "X", then
            ' 23 commas and a line break.
            Return String.Join(",", ChildLastName, ChildFirstName, ChildMiddleInit, ChildGender, ChildRelationship, ChildDOB, RegDate,
                               LastName, FirstName, MiddleInit, DOB, Gender, Email,
                               Address1, Address2, City, State, ZipCode, Phone1AreaCode, Phone1Number, Phone1Type, Phone2AreaCode, Phone2Number, Phone2Type) & Environment.NewLine
        End Function

    End Class

End Namespace
