''' <summary>
''' Builds the in-memory tLoan table and the SQL text for the stored loan tables.
''' pDeclareLoanColumns creates the six typed columns and adds them in the same order the CREATE
''' TABLE text lists them: record id, title, owner, borrower, date out, date in. It must run once
''' before rows are used, because adding the same column names again throws. The two functions only
''' return SQL strings and execute nothing. tLoanHistory gets an identity log id as its key, keeps
''' the record id as a plain column, and stores a day count in place of the date in.
''' </summary>
Module loan

    Public dsLoan As DataSet = New DataSet("Loan")
    Public dtLoan As DataTable = dsLoan.Tables.Add("tLoan")

    Public colLoan_RecordId As DataColumn, colLoan_ToWhom As DataColumn
    Public colLoan_Out As DataColumn, colLoan_In As DataColumn
    Public colLoan_Title As DataColumn, colLoan_Owner As DataColumn

    Public Sub pDeclareLoanColumns()

        ' Declare Columns in tLoan 
        colLoan_RecordId = New DataColumn("iRecordId", Type.GetType("System.Int32"))
        colLoan_ToWhom = New DataColumn("iToWhom", Type.GetType("System.String"))
        colLoan_Out = New DataColumn("iDateOut", Type.GetType("System.DateTime"))
        colLoan_In = New DataColumn("iDateIn", Type.GetType("System.DateTime"))
        colLoan_Title = New DataColumn("iTitle", Type.GetType("System.String"))
        colLoan_Owner = New DataColumn("iOwner", Type.GetType("System.String"))

        ' Add Columns to tLoan 
        dsLoan.Tables("tLoan").Columns.Add(colLoan_RecordId)
        dsLoan.Tables("tLoan").Columns.Add(colLoan_Title)
        dsLoan.Tables("tLoan").Columns.Add(colLoan_Owner)
        dsLoan.Tables("tLoan").Columns.Add(colLoan_ToWhom)
        dsLoan.Tables("tLoan").Columns.Add(colLoan_Out)
        dsLoan.Tables("tLoan").Columns.Add(colLoan_In)

    End Sub

    Public Function pCreateLoanTable() As String

        Dim SqlString As String

        SqlString = "Create Table tLoan"
        SqlString = SqlString & " (iRecordId int Primary Key, "
        SqlString = SqlString & "iTitle nvarchar(50) not null,"
        SqlString = SqlString & "iOwner nvarchar(50) not null,"
        SqlString = SqlString & "iToWhom nvarchar(50) not null,"
        SqlString = SqlString & "iDateOut DateTime not null,"
        SqlString = SqlString & "iDateIn DateTime not null)"

        pCreateLoanTable = SqlString

    End Function

    Public Function pCreateLoanHistoryTable() As String

        Dim SqlString As String

        SqlString = "Create Table tLoanHistory"
        SqlString = SqlString & " (iLogId int Identity(1,1) Primary Key, "
        SqlString = SqlString & " iRecordId int not null, "
        SqlString = SqlString & "iTitle nvarchar(50) not null,"
        SqlString = SqlString & "iOwner nvarchar(50) not null,"
        SqlString = SqlString & "iToWhom nvarchar(50) not null,"
        SqlString = SqlString & "iDateOut DateTime not null,"
        SqlString = SqlString & "iLoanDays Int not null)"

        pCreateLoanHistoryTable = SqlString

    End Function

End Module
