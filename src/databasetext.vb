' Keeps one SQL Server Compact database file in step with the forms. It creates, upgrades,
' compacts and relocates the file, imports and exports delimited text, and reads and writes book
' records, lookup lists and loans. Most routines open their own connection from the global
' gvCurrentDatabase, so that path must be set before they are called; pCheckForDB sets it, after
' creating the file with pCreateDB when missing, then runs fCheckDbVersion and pDBUpgrade. Most
' errors are caught here and shown in a message box titled gvMsgHeader, so callers learn of
' failure only through a False or empty return, where one exists.
Imports System.Data.SqlServerCe
Imports System.IO
Module DatabaseText

    ''' <summary>
    ''' Empties tRecords in a single statement and leaves the lookup tables, loan tables and
    ''' tVersion untouched. Open sits outside the Try, so a file that cannot be opened raises to the
    ''' caller instead of reaching the message box.
    ''' </summary>
    Public Sub pDeleteDB()

        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        sqlCmd.CommandText = "Delete from tRecords"
        sqlConn.Open()
        Try
            sqlCmd.ExecuteNonQuery()
        Catch sqlex As SqlCeException
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            sqlConn.Close()
        End Try
    End Sub 'pDeleteDB

    ''' <summary>
    ''' Finds or creates the database file and brings its schema up to date before any other routine
    ''' uses gvCurrentDatabase. GetPath is called before gvCurrentFolder and gvDatabaseName are read
    ''' to form the file path.
    ''' </summary>
    Public Sub pCheckForDB()
        Try
            GetPath()
            Dim DBText As String = gvCurrentFolder + gvDatabaseName
            If Not File.Exists(DBText) Then
                ' pCreateDB builds its own path from gvCurrentFolder and the name passed in,
                ' because gvCurrentDatabase is only assigned on the next step. True seeds the
                ' lookup tables from the sample lists.
                pCreateDB(True, gvDatabaseName) 'Create Fresh Db
            End If

            gvCurrentDatabase = DBText
            ' A file just made by pCreateDB reads back version 2. A file whose version cannot be
            ' read as a table gives 1, and other read errors give 0, which skips pDBUpgrade.
            ' Example: an older file without tVersion returns 1, and pDBUpgrade(1) then builds the
            ' loan tables.
            Dim iCheckVersion As Int16 = fCheckDbVersion()
            If iCheckVersion > 0 Then
                pDBUpgrade(iCheckVersion)
            End If

        Catch ex As IOException
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        End Try
    End Sub 'pCheckForDB

    ''' <summary>
    ''' Fills three controls for the statistics view: file size, full path and record count. Size
    ''' and path are set before the query runs, so they still show when the count fails.
    ''' </summary>
    Public Sub pLoadDbStats(ByRef MySize As Label, ByRef MyRecords As Label, ByRef MyText As TextBox)
        Dim f As New FileInfo(gvCurrentDatabase)
        ' Size in K is the length divided by 1024 and rounded by CInt, so a 51,300-byte file shows
        ' 50K.
        MySize.Text = CInt(f.Length / 1024) & "K"
        MyText.Text = gvCurrentDatabase
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        sqlCmd.CommandText = "Select Count(*) from trecords"
        Try
            sqlConn.Open()
            ' ExecuteScalar returns Count(*) as an object, and Visual Basic converts it implicitly
            ' to the label text, so 125 rows show as "125".
            MyRecords.Text = sqlCmd.ExecuteScalar
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            sqlConn.Close()
        End Try


    End Sub 'pLoadDbStats

    ''' <summary>
    ''' Sets the global gvDemoVersion from the stored registration string. A match with any of
    ''' gvSerial1, gvSerial2 or gvSerial3 means the full version. Anything else means demo,
    ''' including a failure to read the string, where the flag is set before the message is shown.
    ''' </summary>
    Public Sub pdbVersion()
        Dim ReadVar As String
        Try
            ReadVar = GetVersion()
            If ReadVar = gvSerial1 Or ReadVar = gvSerial2 Or ReadVar = gvSerial3 Then
                gvDemoVersion = False
            Else
                gvDemoVersion = True
            End If
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            gvDemoVersion = True
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        End Try
    End Sub 'pdbVersion

    ''' <summary>
    ''' Returns one summary figure as text, chosen by MyEnquiry. 1 is the highest cost, 2 the
    ''' highest value, 3 the lowest iPublished, 4 the most pages, and 5 the highest record id minus
    ''' 10. Any other value leaves no command text to run.
    ''' </summary>
    Public Function pLoadRdStats(ByVal MyEnquiry As Integer) As String
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        Select Case MyEnquiry
            Case 1
                sqlCmd.CommandText = "Select Max(iCost) from trecords"
            Case 2
                sqlCmd.CommandText = "Select Max(iValue) from trecords"
            Case 3
                sqlCmd.CommandText = "Select Min(iPublished) from trecords"
            Case 4
                sqlCmd.CommandText = "Select Max(iPages) from trecords"
            Case 5
                sqlCmd.CommandText = "Select Max(iRecordId)-10 from trecords"
        End Select

        Try
            sqlConn.Open()
            ' The scalar is converted to String on return. Example for case 5: a highest iRecordId
            ' of 57 returns "47".
            Return (sqlCmd.ExecuteScalar)
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            pLoadRdStats = ""
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch ex1 As InvalidCastException
            Cursor.ShowWaitCursor(False)
            pLoadRdStats = ""

        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            pLoadRdStats = ""
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            sqlConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Creates the file and its whole schema on one connection in this order: the empty file, the
    ''' three lookup tables, tRecords, tVersion holding 2, the loan tables with their indexes, the
    ''' first lookup rows, then the tRecords indexes. Every lookup table uses Identity(1,1), so on a
    ''' fresh file the first row inserted into each gets id 1. That is the id pReadFileToDB falls
    ''' back to when a description is not found.
    ''' </summary>
    Public Sub pCreateDB(ByVal UseSamples As Boolean, ByVal DatabaseName As String)
        Dim en As New SqlCeEngine("DataSource=" + gvCurrentFolder + DatabaseName)
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentFolder + DatabaseName)
        Dim sqlCmdCatg As SqlCeCommand = sqlConn.CreateCommand()
        Dim sqlCmdRate As SqlCeCommand = sqlConn.CreateCommand()
        Dim sqlCmdTyp As SqlCeCommand = sqlConn.CreateCommand()
        Dim sqlCmdRec As SqlCeCommand = sqlConn.CreateCommand()
        Dim sqlText As String
        Try
            en.CreateDatabase()
            sqlConn.Open()

            ' The three lookup tables share one shape: the id in column 0 and iDescription in
            ' column 1. pLoadDBMaintenance reads column 1 by position, so this column order must
            ' stay.
            sqlCmdCatg.CommandText = "Create Table tCategory(iCategoryId int Identity(1,1) Primary Key,iDescription nvarchar(50) not null)"
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdRate.CommandText = "Create Table tRate(iRateId int Identity(1,1) Primary Key,iDescription nvarchar(50) not null)"
            sqlCmdRate.ExecuteNonQuery()

            sqlCmdTyp.CommandText = "Create Table tType(iTypeId int Identity(1,1) Primary Key,iDescription nvarchar(50) not null)"
            sqlCmdTyp.ExecuteNonQuery()

            ' Column names and sizes here must agree with the parameter lists in pUpdateDbDetails
            ' and pReadFileToDB. Text fields are nvarchar(50) except remarks and image at 200, and
            ' the three lookup ids are not null, so every insert must supply them.
            sqlText = "Create Table tRecords"
            sqlText = sqlText + " (iRecordId int Identity(1,1) Primary Key, "
            sqlText = sqlText + "iTitle nvarchar(50) not null,"
            sqlText = sqlText + "iAuthor nvarchar(50) ,"
            sqlText = sqlText + "iPublisher nvarchar(50) ,"
            sqlText = sqlText + "iCategoryId int not null ,"
            sqlText = sqlText + "iRateId int not null ,"
            sqlText = sqlText + "iTypeId int not null ,"
            sqlText = sqlText + "iCost money ,"
            sqlText = sqlText + "iValue money ,"
            sqlText = sqlText + "iPublished int ,"
            sqlText = sqlText + "iISBN nvarchar(50) ,"
            sqlText = sqlText + "iEdition nvarchar(50) ,"
            sqlText = sqlText + "iIssue nvarchar(50) ,"
            sqlText = sqlText + "iVolume nvarchar(50) ,"
            sqlText = sqlText + "iPages int ,"
            sqlText = sqlText + "iLocation nvarchar(50) ,"
            sqlText = sqlText + "iSearch nvarchar(50) ,"
            sqlText = sqlText + "iRemarks nvarchar(200) ,"
            sqlText = sqlText + "iImage nvarchar(200))"

            sqlCmdRec.CommandText = sqlText
            sqlCmdRec.ExecuteNonQuery()

            'version module
            sqlCmdRec.CommandText = "Create Table tVersion(iVersion int not null)"
            sqlCmdRec.Prepare()
            sqlCmdRec.ExecuteNonQuery()
            ' New files start at version 2, the value fCheckDbVersion later reads. pDBUpgrade's
            ' branch for exactly 2 is the one that applies to them when gvDBVersionNo differs.
            sqlCmdRec.CommandText = "Insert into tVersion(iVersion) Values(2)"
            sqlCmdRec.Prepare()
            sqlCmdRec.ExecuteNonQuery()
            'loan module

            sqlCmdRec.CommandText = pCreateLoanTable()
            ' pCreateLoanTable supplies the statement text. pDBUpgrade builds the same loan tables
            ' and indexes for files below version 2, so a change to one list belongs in both
            ' places.
            sqlCmdRec.ExecuteNonQuery()
            sqlCmdRec.CommandText = "CREATE INDEX idxLoan_RecordId ON tLoan (iRecordId)"
            sqlCmdRec.Prepare()
            sqlCmdRec.ExecuteNonQuery()

            ' The loan history table is indexed on record id, title, owner, date out and loan
            ' days, the same set pDBUpgrade creates.
            sqlCmdRec.CommandText = pCreateLoanHistoryTable()
            sqlCmdRec.ExecuteNonQuery()
            sqlCmdRec.CommandText = "CREATE INDEX idxLoanHistroy_RecordId ON tLoanHistory (iRecordId)"
            sqlCmdRec.Prepare()
            sqlCmdRec.ExecuteNonQuery()
            sqlCmdRec.CommandText = "CREATE INDEX idxLoanHistroy_Title ON tLoanHistory (iTitle)"
            sqlCmdRec.Prepare()
            sqlCmdRec.ExecuteNonQuery()
            sqlCmdRec.CommandText = "CREATE INDEX idxLoanHistroy_Owner ON tLoanHistory (iOwner)"
            sqlCmdRec.Prepare()
            sqlCmdRec.ExecuteNonQuery()
            sqlCmdRec.CommandText = "CREATE INDEX idxLoanHistroy_DateOut ON tLoanHistory (iDateOut)"
            sqlCmdRec.Prepare()
            sqlCmdRec.ExecuteNonQuery()
            sqlCmdRec.CommandText = "CREATE INDEX idxLoanHistroy_LoanDays ON tLoanHistory (iLoanDays)"
            sqlCmdRec.Prepare()
            sqlCmdRec.ExecuteNonQuery()

            ' Sample mode inserts one row for each entry of gvCategorySamples, gvTypeSamples and
            ' gvRateSamples in list order, so the first entry of each list receives id 1. Each
            ' insert uses a fresh command with a positional ? parameter, so a description
            ' containing a quote goes in unchanged.
            If UseSamples Then
                For Each Item As String In gvCategorySamples
                    Dim mysqlCmd As SqlCeCommand = sqlConn.CreateCommand()
                    mysqlCmd.CommandText = "Insert into tCategory(iDescription) Values(?)"
                    mysqlCmd.Parameters.Add(New SqlCeParameter("iDescription", SqlDbType.NVarChar, 50))

                    mysqlCmd.Parameters("iDescription").Value = Item
                    mysqlCmd.Prepare()
                    mysqlCmd.ExecuteNonQuery()
                Next

                For Each Item As String In gvTypeSamples
                    Dim mysqlCmd As SqlCeCommand = sqlConn.CreateCommand()
                    mysqlCmd.CommandText = "Insert into tType(iDescription) Values(?)"
                    mysqlCmd.Parameters.Add(New SqlCeParameter("iDescription", SqlDbType.NVarChar, 50))

                    mysqlCmd.Parameters("iDescription").Value = Item
                    mysqlCmd.Prepare()
                    mysqlCmd.ExecuteNonQuery()
                Next

                For Each Item As String In gvRateSamples
                    Dim mysqlCmd As SqlCeCommand = sqlConn.CreateCommand()
                    mysqlCmd.CommandText = "Insert into tRate(iDescription) Values(?)"
                    mysqlCmd.Parameters.Add(New SqlCeParameter("iDescription", SqlDbType.NVarChar, 50))
                    mysqlCmd.Parameters("iDescription").Value = Item
                    mysqlCmd.Prepare()
                    mysqlCmd.ExecuteNonQuery()
                Next

            Else
                ' Without samples each lookup table gets a single '<NA>' row. That row becomes id
                ' 1 and is therefore the target of the id-1 fallback in pReadFileToDB.
                Dim mysqlCmd As SqlCeCommand = sqlConn.CreateCommand()
                mysqlCmd.CommandText = "Insert into tCategory(iDescription) Values('<NA>')"
                mysqlCmd.Prepare()
                mysqlCmd.ExecuteNonQuery()

                Dim mysql1Cmd As SqlCeCommand = sqlConn.CreateCommand()
                mysql1Cmd.CommandText = "Insert into tType(iDescription) Values('<NA>')"
                mysql1Cmd.Prepare()
                mysql1Cmd.ExecuteNonQuery()

                Dim mysql2Cmd As SqlCeCommand = sqlConn.CreateCommand()
                mysql2Cmd.CommandText = "Insert into tRate(iDescription) Values('<NA>')"
                mysql2Cmd.Prepare()
                mysql2Cmd.ExecuteNonQuery()
            End If

            ' The tRecords indexes are built after the lookup rows. They cover every column except
            ' iRecordId, already the primary key, and iImage.
            sqlCmdCatg.CommandText = "CREATE INDEX idxTitle ON tRecords (iTitle)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxAuthor ON tRecords (iAuthor)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxPublisher ON tRecords (iPublisher)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxCost ON tRecords (iCost)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxValue ON tRecords (iValue)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxPublished ON tRecords (iPublished)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxSearch ON tRecords (iSearch)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxRemarks ON tRecords (iRemarks)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxISBN ON tRecords (iISBN)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxRate ON tRecords (iRateId)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxType ON tRecords (iTypeId)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxCategory ON tRecords (iCategoryId)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxLocation ON tRecords (iLocation)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxIssue ON tRecords (iIssue)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxEdition ON tRecords (iEdition)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxVolume ON tRecords (iVolume)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            sqlCmdCatg.CommandText = "CREATE INDEX idxPages ON tRecords (iPages)"
            sqlCmdCatg.Prepare()
            sqlCmdCatg.ExecuteNonQuery()

            Cursor.ShowWaitCursor(False)


        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            ' Finally closes the connection whether or not a step failed. A failure partway leaves
            ' a file holding only the steps before it, and pCheckForDB will not rebuild it because
            ' the file then exists.
            sqlConn.Close()
        End Try
    End Sub 'pCreateDB

    ''' <summary>
    ''' Three overloads fill a ComboBox, a ListBox or both from one lookup table, sorted by
    ''' iDescription. MyTableName goes into the SQL text as given and must name a table whose column
    ''' 1 is a string, as in the lookup tables pCreateDB makes. The control is cleared before the
    ''' query, so a failed read leaves it empty rather than stale.
    ''' </summary>
    Public Sub pLoadDBMaintenance(ByVal MyTableName As String, ByRef MyComboBox As ComboBox)
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        MyComboBox.Items.Clear()
        Try
            sqlCmd.CommandText = "Select * from " + MyTableName + " Order by iDescription"
            sqlConn.Open()
            Dim sqlReader As SqlCeDataReader = sqlCmd.ExecuteReader()
            Do While sqlReader.Read()
                MyComboBox.Items.Add(sqlReader.GetString(1))
            Loop
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            sqlConn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' ListBox form of the same load: cleared first, then one item per row from column 1 in
    ''' description order.
    ''' </summary>
    Public Sub pLoadDBMaintenance(ByVal MyTableName As String, ByRef MyListBox As ListBox)
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        MyListBox.Items.Clear() 'clear the control
        Try
            sqlCmd.CommandText = "Select * from " + MyTableName + " Order by iDescription"
            sqlConn.Open()
            Dim sqlReader As SqlCeDataReader = sqlCmd.ExecuteReader()
            Do While sqlReader.Read()
                MyListBox.Items.Add(sqlReader.GetString(1))
            Loop
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            sqlConn.Close()
        End Try
    End Sub ' pLoadDBMaintenance

    ''' <summary>
    ''' Fills both controls from a single read, so their item positions match. For example, index 2
    ''' in the list holds the same description as index 2 in the combo.
    ''' </summary>
    Public Sub pLoadDBMaintenance(ByVal MyTableName As String, ByRef MyListBox As ListBox, ByRef MyComboBox As ComboBox)
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        MyListBox.Items.Clear() 'clear the control
        MyComboBox.Items.Clear() 'clear the control
        Try
            sqlCmd.CommandText = "Select * from " + MyTableName + " Order by iDescription"
            sqlConn.Open()
            Dim sqlReader As SqlCeDataReader = sqlCmd.ExecuteReader()
            Do While sqlReader.Read()
                MyListBox.Items.Add(sqlReader.GetString(1))
                MyComboBox.Items.Add(sqlReader.GetString(1))
            Loop
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            sqlConn.Close()
        End Try

    End Sub ' pLoadDBMaintenance

    ''' <summary>
    ''' Imports a delimited file into tRecords, one row per line after the header. Pieces keep a
    ''' fixed order: title, author, publisher, type, category, rate, ISBN, edition, issue, volume,
    ''' cost, value, published, pages, location, remarks, search, image. Each flag says whether that
    ''' piece is present in the file; an absent one takes no piece number and gets an empty string,
    ''' 0 or lookup id 1. gpDbExport writes this same order, so an export read back with every flag
    ''' on works, and its trailing RecordId piece is ignored.
    ''' </summary>
    Public Sub pReadFileToDB(ByVal iPath As String, ByVal iSeperator As String, _
           ByVal iTestFlag As Boolean, _
           ByVal iTitleFlag As Boolean, _
           ByVal iAuthorFlag As Boolean, _
           ByVal iPublisherFlag As Boolean, _
           ByVal iCategoryFlag As Boolean, _
           ByVal iTypeFlag As Boolean, _
           ByVal iRateFlag As Boolean, _
           ByVal iISBNFlag As Boolean, _
           ByVal iPublishedFlag As Boolean, _
           ByVal iValueFlag As Boolean, _
           ByVal iCostFlag As Boolean, _
           ByVal iEditionFlag As Boolean, _
           ByVal iIssueFlag As Boolean, _
           ByVal iVolumeFlag As Boolean, _
           ByVal iPagesFlag As Boolean, _
           ByVal iLocationFlag As Boolean, _
           ByVal iSearchFlag As Boolean, _
           ByVal iRemarksFlag As Boolean, _
           ByVal iImageFlag As Boolean)

        Dim iBrowsePiece As Int16
        Dim iLineCounter As Int32 = 0
        Dim sText As String
        Dim sPublisher As String
        Dim sqlCmdRec, sqlCmdCat, sqlCmdTyp, sqlCmdRate As SqlCeCommand
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)

        sqlCmdRec = sqlConn.CreateCommand()
        sqlCmdCat = sqlConn.CreateCommand()
        sqlCmdTyp = sqlConn.CreateCommand()
        sqlCmdRate = sqlConn.CreateCommand()
        ' The database is opened only for a real import. In test mode the commands get no text or
        ' parameters and are never run, and Finally skips the close to match.
        If Not iTestFlag Then

            'prepare command
            sqlCmdRec.CommandText = "Insert into tRecords(iTitle,iAuthor,iPublisher,iTypeId,iCategoryId,iRateId, iIsbn,iEdition,iIssue,iVolume,iCost,iValue,iPublished,iPages,iLocation,iRemarks,iSearch,iImage)Values(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
            ' The ? markers are positional, so these Add calls must follow the column order of the
            ' Insert text above; the names only label the parameters for the assignments later.
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iTitle", SqlDbType.NVarChar, 50))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iAuthor", SqlDbType.NVarChar, 50))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iPublisher", SqlDbType.NVarChar, 50))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iTypeId", SqlDbType.Int))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iCategoryId", SqlDbType.Int))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iRateId", SqlDbType.Int))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iIsbn", SqlDbType.NVarChar, 50))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iEdition", SqlDbType.NVarChar, 50))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iIssue", SqlDbType.NVarChar, 50))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iVolume", SqlDbType.NVarChar, 50))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iCost", SqlDbType.Money))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iValue", SqlDbType.Money))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iPublished", SqlDbType.Int))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iPages", SqlDbType.Int))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iLocation", SqlDbType.NVarChar, 50))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iRemarks", SqlDbType.NVarChar, 200))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iSearch", SqlDbType.NVarChar, 50))
            sqlCmdRec.Parameters.Add(New SqlCeParameter("iImage", SqlDbType.NVarChar, 200))

            ' Each lookup query returns the id whose description equals the piece exactly. It gets
            ' a new value and is prepared again on every line.
            sqlCmdCat.CommandText = "Select iCategoryId From tCategory Where iDescription=?"
            sqlCmdCat.Parameters.Add(New SqlCeParameter("iDescription", SqlDbType.NVarChar, 50))

            sqlCmdTyp.CommandText = "Select iTypeId From tType Where iDescription=?"
            sqlCmdTyp.Parameters.Add(New SqlCeParameter("iDescription", SqlDbType.NVarChar, 50))

            sqlCmdRate.CommandText = "Select iRateId From tRate Where iDescription=?"
            sqlCmdRate.Parameters.Add(New SqlCeParameter("iDescription", SqlDbType.NVarChar, 50))

            sqlConn.Open()

        End If

        Dim sTitleD, sAuthorD, sWhereD, sCategoryD, sTypeD, sRateD, sSearchD As String
        Dim iCategoryIdD, iTypeIdD, iRateIdD As Integer
        Dim iCostD, iValueD As Double
        Dim sImageD, sISBND, sEditionD, sIssueD, sLocationD, sRemarksD, sVolumeD As String
        Dim iPagesD, iPublishedD As Int16
        Dim objReader As StreamReader = Nothing
        Try
            objReader = New StreamReader(iPath)
            Dim iFlag As Boolean = True
            Cursor.ShowWaitCursor(True)

            'Skip header and read data from second line
            objReader.ReadLine()
            ' Reading stops at the end of the file or at the first empty line, whichever comes
            ' first, and lines after an empty line are ignored. iLineCounter is raised before each
            ' line is examined, so it is the line number reported when an error stops the import.
            Do While objReader.Peek() >= 0 And iFlag
                iLineCounter = iLineCounter + 1
                sText = objReader.ReadLine()

                If sText = "" Then
                    iFlag = False
                Else
                    sText = sText + iSeperator 'necessary to get last piece of data 
                    ' Title is always piece 1, and each later field that is present takes the next
                    ' number. Example: with only the author and cost flags set and ";" as
                    ' separator, "Atlas;Lee;9.99" gives title piece 1, author piece 2 and cost
                    ' piece 3, so iCostD becomes 9.99.
                    iBrowsePiece = 1
                    sTitleD = fGetPiece(sText, iBrowsePiece, iSeperator)

                    'From this point, if selection is false the loop still
                    'need to increment iBrowsePiece so the program can update
                    'the next piece in sequence.
                    If iAuthorFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        ' Text pieces are cut to their column size with Left, here 50, so a longer
                        ' value is shortened rather than rejected by the insert.
                        sAuthorD = Microsoft.VisualBasic.Left(fGetPiece(sText, iBrowsePiece, iSeperator), 50)
                    Else
                        sAuthorD = ""
                    End If

                    If iPublisherFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sPublisher = Microsoft.VisualBasic.Left(fGetPiece(sText, iBrowsePiece, iSeperator), 50)
                    Else
                        sPublisher = ""
                    End If

                    ' Type, category and rate descriptions are cut to 30 characters and looked up
                    ' by exact text. No match makes ExecuteScalar return Nothing, which CType
                    ' turns into 0, and 0 is replaced by 1, the first row of that lookup table. In
                    ' test mode the lookup is skipped and the id is not refreshed from this line.
                    If iTypeFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sTypeD = Microsoft.VisualBasic.Left(fGetPiece(sText, iBrowsePiece, iSeperator), 30)
                        If Not iTestFlag Then
                            sqlCmdTyp.Parameters("iDescription").Value = sTypeD
                            sqlCmdTyp.Prepare()
                            iTypeIdD = CType(sqlCmdTyp.ExecuteScalar, Integer)
                        End If
                        If iTypeIdD = 0 Or Not IsNumeric(iTypeIdD) Then
                            iTypeIdD = 1
                        End If
                    Else
                        iTypeIdD = 1
                    End If

                    If iCategoryFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sCategoryD = Microsoft.VisualBasic.Left(fGetPiece(sText, iBrowsePiece, iSeperator), 30)
                        If Not iTestFlag Then
                            sqlCmdCat.Parameters("iDescription").Value = sCategoryD
                            sqlCmdCat.Prepare()
                            iCategoryIdD = CType(sqlCmdCat.ExecuteScalar, Integer)
                        End If
                        If iCategoryIdD = 0 Or Not IsNumeric(iCategoryIdD) Then
                            iCategoryIdD = 1
                        End If
                    Else
                        iCategoryIdD = 1
                    End If

                    If iRateFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sRateD = Microsoft.VisualBasic.Left(fGetPiece(sText, iBrowsePiece, iSeperator), 30)
                        If Not iTestFlag Then
                            sqlCmdRate.Parameters("iDescription").Value = sRateD
                            sqlCmdRate.Prepare()
                            iRateIdD = CType(sqlCmdRate.ExecuteScalar, Integer)
                        End If
                        If iRateIdD = 0 Or Not IsNumeric(iRateIdD) Then
                            iRateIdD = 1
                        End If
                    Else
                        iRateIdD = 1
                    End If

                    If iISBNFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sISBND = Microsoft.VisualBasic.Left(fGetPiece(sText, iBrowsePiece, iSeperator), 50)
                    Else
                        sISBND = ""
                    End If

                    If iEditionFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sEditionD = Microsoft.VisualBasic.Left(fGetPiece(sText, iBrowsePiece, iSeperator), 50)
                    Else
                        sEditionD = ""
                    End If

                    If iIssueFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sIssueD = Microsoft.VisualBasic.Left(fGetPiece(sText, iBrowsePiece, iSeperator), 50)
                    Else
                        sIssueD = ""
                    End If

                    If iVolumeFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sVolumeD = Microsoft.VisualBasic.Left(fGetPiece(sText, iBrowsePiece, iSeperator), 50)
                    Else
                        sVolumeD = ""
                    End If

                    ' Cost and value are kept only when IsNumeric accepts the piece. Anything
                    ' else, including an empty piece, stores 0 rather than failing the line; for
                    ' example "12" becomes 12 and "n/a" becomes 0.
                    If iCostFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sWhereD = fGetPiece(sText, iBrowsePiece, iSeperator)
                        If IsNumeric(sWhereD) Then
                            iCostD = CType(sWhereD, Double)
                        Else
                            iCostD = 0
                        End If
                    Else
                        iCostD = 0
                    End If

                    If iValueFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sWhereD = fGetPiece(sText, iBrowsePiece, iSeperator)
                        If IsNumeric(sWhereD) Then
                            iValueD = CType(sWhereD, Double)
                        Else
                            iValueD = 0
                        End If
                    Else
                        iValueD = 0
                    End If

                    ' Published and pages are held in Int16 variables. A numeric piece above 32767
                    ' therefore raises an OverflowException, which the general handler reports
                    ' with the line number, ending the import.
                    If iPublishedFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sWhereD = fGetPiece(sText, iBrowsePiece, iSeperator)
                        If IsNumeric(sWhereD) Then
                            iPublishedD = CType(sWhereD, Integer)
                        Else
                            iPublishedD = 0
                        End If
                    Else
                        iPublishedD = 0
                    End If

                    If iPagesFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sWhereD = fGetPiece(sText, iBrowsePiece, iSeperator)
                        If IsNumeric(sWhereD) Then
                            iPagesD = CType(sWhereD, Integer)
                        Else
                            iPagesD = 0
                        End If
                    Else
                        iPagesD = 0
                    End If

                    If iLocationFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sLocationD = Microsoft.VisualBasic.Left(fGetPiece(sText, iBrowsePiece, iSeperator), 50)
                    Else
                        sLocationD = ""
                    End If

                    ' Remarks are cut to 100 characters here and image to 200.
                    If iRemarksFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sRemarksD = Microsoft.VisualBasic.Left(fGetPiece(sText, iBrowsePiece, iSeperator), 100)
                    Else
                        sRemarksD = ""
                    End If
                    If iSearchFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sSearchD = Microsoft.VisualBasic.Left(fGetPiece(sText, iBrowsePiece, iSeperator), 50)
                    Else
                        sSearchD = ""
                    End If

                    If iImageFlag Then
                        iBrowsePiece = iBrowsePiece + 1
                        sImageD = Microsoft.VisualBasic.Left(fGetPiece(sText, iBrowsePiece, iSeperator), 200)
                    Else
                        sImageD = ""
                    End If


                    ' Each line is inserted by its own statement, so when a later line fails, the
                    ' rows already inserted stay in the table.
                    If iFlag And Not iTestFlag Then
                        sqlCmdRec.Parameters("iTitle").Value = sTitleD
                        sqlCmdRec.Parameters("iAuthor").Value = sAuthorD
                        sqlCmdRec.Parameters("iPublisher").Value = sPublisher
                        sqlCmdRec.Parameters("iTypeId").Value = iTypeIdD
                        sqlCmdRec.Parameters("iCategoryId").Value = iCategoryIdD
                        sqlCmdRec.Parameters("iRateId").Value = iRateIdD
                        sqlCmdRec.Parameters("iIsbn").Value = sISBND
                        sqlCmdRec.Parameters("iEdition").Value = sEditionD
                        sqlCmdRec.Parameters("iIssue").Value = sIssueD
                        sqlCmdRec.Parameters("iVolume").Value = sVolumeD
                        sqlCmdRec.Parameters("iCost").Value = iCostD
                        sqlCmdRec.Parameters("iValue").Value = iValueD
                        sqlCmdRec.Parameters("iPublished").Value = iPublishedD
                        sqlCmdRec.Parameters("iPages").Value = iPagesD
                        sqlCmdRec.Parameters("iLocation").Value = sLocationD
                        sqlCmdRec.Parameters("iRemarks").Value = sRemarksD
                        sqlCmdRec.Parameters("iSearch").Value = sSearchD
                        sqlCmdRec.Parameters("iImage").Value = sImageD
                        ' The same command object and parameter set are reused for every line;
                        ' only the values change before each Prepare and execute.
                        sqlCmdRec.Prepare()
                        sqlCmdRec.ExecuteNonQuery()
                    End If
                End If
            Loop
            objReader.Close()

            Cursor.ShowWaitCursor(False)
            ' Both messages report iLineCounter, which also counts the empty line that ends
            ' reading, when there is one.
            If iTestFlag Then
                MsgBox("Test Importation completed successfully!" + Chr(13) _
                            + "Lines processed:" + CType(iLineCounter, String), MsgBoxStyle.OkOnly, gvMsgHeader)
            Else
                MsgBox("Importation completed successfully!" + Chr(13) _
                            + "Records imported:" + CType(iLineCounter, String), MsgBoxStyle.OkOnly, gvMsgHeader)
            End If


        Catch fex As FormatException
            ' FormatException and SqlCeException show their own text plus the line number. Any
            ' other error shows a fixed hint about format and field order instead of its message.
            Cursor.ShowWaitCursor(False)
            MsgBox(fex.Message + Chr(13) + "Line No:" + CType(iLineCounter, String), MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch sex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sex.Message + Chr(13) + "Line No:" + CType(iLineCounter, String), MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox("An error has been encountered." + Chr(13) + " Check format, sequence and number of fields. " + Chr(13) + _
                     " Line No:" + CType(iLineCounter, String), MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            ' The connection is closed only when it was opened, outside test mode. The reader is
            ' closed here as well, so an error mid-file still releases the file.
            If Not iTestFlag Then sqlConn.Close()
            If objReader IsNot Nothing Then objReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Duplicate check for a lookup description. MyTableName, MyField and MyWhereField go into the
    ''' SQL text as given; only the compared value is a parameter. MyField must be a numeric id
    ''' column, because the first match is read as an Integer.
    ''' </summary>
    Public Function fCheckRecord(ByVal MyTableName As String, ByVal MyField As String, ByVal MyWhereValue As String, ByVal MyWhereField As String, ByVal MyRecordId As Integer) As Boolean
        Dim reccount As Integer
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        sqlCmd.CommandText = ("Select " + MyField + " from " + MyTableName + " Where " + MyWhereField + "=?")
        sqlCmd.Parameters.Add(New SqlCeParameter("pWhereValue", SqlDbType.NVarChar))
        sqlCmd.Parameters("pWhereValue").Value = If(MyWhereValue, "")
        Try
            sqlConn.Open()
            ' ExecuteScalar yields the id of the first matching row, or Nothing when none match,
            ' which CType turns into 0. So reccount holds an id, not a count.
            reccount = CType(sqlCmd.ExecuteScalar, Integer)
            ' In Insert mode any match rejects the description. In Edit mode only a match on
            ' another row rejects it: editing id 4 to the description row 4 already holds gives
            ' reccount 4 and passes, while one held by row 7 fails. Any other gvInputMode passes.
            ' After an exception the result is never assigned, so the function returns False.
            If reccount > 0 And gvInputMode = "Insert" Then
                MsgBox("Description already on file.", MsgBoxStyle.OkOnly, gvMsgHeader)
                fCheckRecord = False
            ElseIf reccount > 0 And gvInputMode = "Edit" And Not reccount = MyRecordId Then
                MsgBox("Description already on file.", MsgBoxStyle.OkOnly, gvMsgHeader)
                fCheckRecord = False
            Else
                fCheckRecord = True
            End If
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            sqlConn.Close()
        End Try
    End Function  'fCheckRecord 

    ''' <summary>
    ''' Returns the id whose MyWhereField column equals the value. It returns 0 when no row matches
    ''' and also 0 after an error.
    ''' </summary>
    Public Function fRetrieveId(ByVal MyTableName As String, ByVal MyField As String, ByVal MyWhereValue As String, ByVal MyWhereField As String) As Integer
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        ' When several rows share the value, ExecuteScalar returns the first row's id. A
        ' MyWhereValue of Nothing is sent as an empty string.
        sqlCmd.CommandText = ("Select " + MyField + " from " + MyTableName + " Where " + MyWhereField + "=?")
        sqlCmd.Parameters.Add(New SqlCeParameter("pWhereValue", SqlDbType.NVarChar))
        sqlCmd.Parameters("pWhereValue").Value = If(MyWhereValue, "")
        Try
            sqlConn.Open()
            Return (CType(sqlCmd.ExecuteScalar, Integer))
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            sqlConn.Close()
        End Try
    End Function  'fRetrieveId 

    ''' <summary>
    ''' Any MyInputType other than "Insert" runs an update. MyWhereValue is placed in the SQL
    ''' text unquoted, so it must be a numeric id; the new text itself is a parameter.
    ''' </summary>
    Public Sub pUpdateDbMaintenance(ByVal MyInputType As String, ByVal MyTableName As String, ByVal MyField As String, ByVal MyFieldValue As String, _
           ByVal MyWhereValue As String, ByVal MyWhereField As String)
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        If MyInputType = "Insert" Then
            sqlCmd.CommandText = "Insert into " + MyTableName + " ( " + MyField + " ) Values ( ?)"
        Else 'update
            ' Example: table tCategory, field iDescription, where-field iCategoryId and value "3"
            ' produce Update tCategory Set iDescription=? Where iCategoryId=3.
            sqlCmd.CommandText = "Update " + MyTableName + " Set " + MyField + "=? Where " + MyWhereField + "=" + MyWhereValue
        End If
        ' The single parameter fills the only ? in either statement; a MyFieldValue of Nothing is
        ' stored as an empty string.
        sqlCmd.Parameters.Add(New SqlCeParameter("pFieldValue", SqlDbType.NVarChar))
        sqlCmd.Parameters("pFieldValue").Value = If(MyFieldValue, "")
        Try
            sqlConn.Open()
            sqlCmd.ExecuteNonQuery()
            ' The same message follows an insert or an update, including an update that matched no
            ' row.
            MsgBox("Record updated!", MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            sqlConn.Close()
        End Try
    End Sub 'pUpdateDbMaintenance

    ''' <summary>
    ''' Runs the caller's complete Select text and adds the result to the tRecords table of dsBook.
    ''' Any failure shows a fixed hint rather than the error text and returns False.
    ''' </summary>
    Public Function fSearchDB(ByVal SQLText As String) As Boolean
        Try
            Dim sqlConn As New SqlCeConnection(("DataSource=" + gvCurrentDatabase))
            Dim sqlDataAdapter As New SqlCeDataAdapter(SQLText, sqlConn)
            ' Fill opens and closes the connection itself. Nothing here clears dsBook first,
            ' unlike fSearchLoanDB, which clears dsLoan.
            sqlDataAdapter.Fill(dsBook, "tRecords")
            fSearchDB = True
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox("Unable to complete search." + Chr(13) + "Check search parameters.", MsgBoxStyle.OkOnly, gvMsgHeader)
            fSearchDB = False
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox("Unable to complete search." + Chr(13) + "Check search parameters.", MsgBoxStyle.OkOnly, gvMsgHeader)
            fSearchDB = False
        End Try
    End Function    'fSearchDB

    ''' <summary>
    ''' Compacts the current file into a .tmp copy and swaps it in, after an optional backup named
    ''' "bk_" plus the database name in the current folder. It returns True on success; any error
    ''' returns False without a message.
    ''' </summary>
    Public Function pCompactDb(ByVal MyValue As Boolean) As Boolean
        Dim en As New SqlCeEngine("DataSource=" + gvCurrentDatabase)
        Dim MessageVar As String
        Try
            Cursor.ShowWaitCursor(True)
            MessageVar = "Database compacted successfully!'"
            If MyValue = True Then 'create a backup file
                ' File.Copy does not overwrite an existing file, so an earlier backup is deleted
                ' first.
                If File.Exists(gvCurrentFolder + "bk_" + gvDatabaseName) Then
                    File.Delete(gvCurrentFolder + "bk_" + gvDatabaseName)
                End If
                File.Copy(gvCurrentDatabase, gvCurrentFolder + "bk_" + gvDatabaseName)
                MessageVar = "Database backed up and compacted successfully!"
            End If

            ' The original file is deleted only after Compact has written the .tmp file, so a
            ' failed compaction leaves the original in place. The engine is disposed before the
            ' files are swapped.
            en.Compact("DataSource=" + gvCurrentDatabase + ".tmp")
            en.Dispose()
            File.Delete(gvCurrentDatabase)
            File.Move(gvCurrentDatabase + ".tmp", gvCurrentDatabase)

            Cursor.ShowWaitCursor(False)
            MsgBox(MessageVar, MsgBoxStyle.OkOnly, gvMsgHeader)
            pCompactDb = True

        Catch sqlex As SqlCeException
            pCompactDb = False
        Catch ex As Exception
            pCompactDb = False
        Finally
            en.Dispose()
        End Try
    End Function 'pCompactDb

    ''' <summary>
    ''' Inserts a record for "Insert" and updates row iRecordId for "Edit". Both statements list
    ''' their ? markers in the same column order, so one parameter list serves both. For an edit the
    ''' extra iRecordId parameter is added last, matching the Where ?.
    ''' </summary>
    Public Sub pUpdateDbDetails(ByVal iUpdateType As String, ByVal iTitle As String, _
            ByVal iAuthor As String, _
            ByVal iPublisher As String, _
            ByVal iTypeId As Integer, _
            ByVal iCategoryId As Integer, _
            ByVal iRateId As Integer, _
            ByVal iIsbn As String, _
            ByVal iEdition As String, _
            ByVal iIssue As String, _
            ByVal iVolume As String, _
            ByVal iCost As Double, _
            ByVal iValue As Double, _
            ByVal iPublished As Integer, _
            ByVal iPages As Integer, _
            ByVal iLocation As String, _
            ByVal iRemarks As String, _
            ByVal iSearch As String, _
            ByVal iImage As String, _
            ByVal iRecordId As Integer)
        'Parameters:
        ' iUpdateType -"Insert" for inserting record; "Edit" for updating record
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        Dim sqlCmd1 As SqlCeCommand = sqlConn.CreateCommand()
        Dim sqlCmdT As SqlCeCommand = sqlConn.CreateCommand()
        Dim sqlCmdR As SqlCeCommand = sqlConn.CreateCommand()
        If iUpdateType = "Insert" Then
            sqlCmd.CommandText = "Insert into tRecords(iTitle,iAuthor,iPublisher,iTypeId,iCategoryId,iRateId, iIsbn,iEdition,iIssue,iVolume,iCost,iValue,iPublished,iPages,iLocation,iRemarks,iSearch,iImage)Values(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
        Else
            sqlCmd.CommandText = "Update tRecords Set iTitle=?,iAuthor=?,iPublisher=?,iTypeId=?,iCategoryId=?,iRateId=?,iIsbn=?,iEdition=?,iIssue=?,iVolume=?,iCost=?,iValue=?,iPublished=?,iPages=?,iLocation=?,iRemarks=?,iSearch=?,iImage=? Where iRecordId=?"
        End If
        sqlCmd.Parameters.Add(New SqlCeParameter("iTitle", SqlDbType.NVarChar, 50))
        sqlCmd.Parameters.Add(New SqlCeParameter("iAuthor", SqlDbType.NVarChar, 50))
        sqlCmd.Parameters.Add(New SqlCeParameter("iPublisher", SqlDbType.NVarChar, 50))
        sqlCmd.Parameters.Add(New SqlCeParameter("iTypeId", SqlDbType.Int))
        sqlCmd.Parameters.Add(New SqlCeParameter("iCategoryId", SqlDbType.Int))
        sqlCmd.Parameters.Add(New SqlCeParameter("iRateId", SqlDbType.Int))
        sqlCmd.Parameters.Add(New SqlCeParameter("iIsbn", SqlDbType.NVarChar, 50))
        sqlCmd.Parameters.Add(New SqlCeParameter("iEdition", SqlDbType.NVarChar, 50))
        sqlCmd.Parameters.Add(New SqlCeParameter("iIssue", SqlDbType.NVarChar, 50))
        sqlCmd.Parameters.Add(New SqlCeParameter("iVolume", SqlDbType.NVarChar, 50))
        sqlCmd.Parameters.Add(New SqlCeParameter("iCost", SqlDbType.Money))
        sqlCmd.Parameters.Add(New SqlCeParameter("iValue", SqlDbType.Money))
        sqlCmd.Parameters.Add(New SqlCeParameter("iPublished", SqlDbType.Int))
        sqlCmd.Parameters.Add(New SqlCeParameter("iPages", SqlDbType.Int))
        sqlCmd.Parameters.Add(New SqlCeParameter("iLocation", SqlDbType.NVarChar, 50))
        sqlCmd.Parameters.Add(New SqlCeParameter("iRemarks", SqlDbType.NVarChar, 200))
        sqlCmd.Parameters.Add(New SqlCeParameter("iSearch", SqlDbType.NVarChar, 50))
        sqlCmd.Parameters.Add(New SqlCeParameter("iImage", SqlDbType.NVarChar, 200))

        If iUpdateType = "Edit" Then
            sqlCmd.Parameters.Add(New SqlCeParameter("iRecordId", SqlDbType.Int))
        End If

        ' Open is outside the Try, so a file that cannot be opened raises to the caller instead of
        ' showing a message.
        sqlConn.Open()
        Try
            sqlCmd.Parameters("iTitle").Value = iTitle
            sqlCmd.Parameters("iAuthor").Value = iAuthor
            sqlCmd.Parameters("iPublisher").Value = iPublisher
            sqlCmd.Parameters("iTypeId").Value = iTypeId
            sqlCmd.Parameters("iCategoryId").Value = iCategoryId
            sqlCmd.Parameters("iRateId").Value = iRateId
            sqlCmd.Parameters("iIsbn").Value = iIsbn
            sqlCmd.Parameters("iEdition").Value = iEdition
            sqlCmd.Parameters("iIssue").Value = iIssue
            sqlCmd.Parameters("iVolume").Value = iVolume
            sqlCmd.Parameters("iCost").Value = iCost
            sqlCmd.Parameters("iValue").Value = iValue
            sqlCmd.Parameters("iPublished").Value = iPublished
            sqlCmd.Parameters("iPages").Value = iPages
            sqlCmd.Parameters("iLocation").Value = iLocation
            sqlCmd.Parameters("iRemarks").Value = iRemarks
            sqlCmd.Parameters("iSearch").Value = iSearch
            sqlCmd.Parameters("iImage").Value = iImage
            If iUpdateType = "Edit" Then
                sqlCmd.Parameters("iRecordId").Value = iRecordId
            End If

            sqlCmd.Prepare()
            ' The success message reads the same for inserts and edits.
            sqlCmd.ExecuteNonQuery()
            Cursor.ShowWaitCursor(False)
            MsgBox("Record updated successfully!", MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            sqlConn.Close()
        End Try
    End Sub 'pUpdateDbDetails

    ''' <summary>
    ''' Asks for a registration code. When it equals gvSerialA, gvSerialB or gvSerialC, the matching
    ''' gvSerial1, gvSerial2 or gvSerial3 is stored through WriteVersion; those are the values
    ''' pdbVersion compares against, so the typed code itself is not stored. It returns False for an
    ''' unknown code or a failed write, and gvDemoVersion is not changed here.
    ''' </summary>
    Public Function fDbRegister() As Boolean
        Dim Myversion As String
        Dim MyInput As String

        Dim MyText As String = "Registration code is included in your purchase confirmation sent to you by email. " + _
                    "This product can be purchased from the following site:" + Chr(13) + Chr(13) + _
                    gvUrl + Chr(13) + Chr(13) + "For further information please contact: support@vendor.example"

        ' The purchase text is shown only when gvUrl is not the literal "none".
        If gvUrl <> "none" Then
            MsgBox(MyText, MsgBoxStyle.OkOnly, gvMsgHeader)
        End If
        MyInput = InputBox("Registration code", "Registration")

        ' The outer test guarantees that one of the three branches below assigns Myversion before
        ' WriteVersion uses it.
        If (MyInput = gvSerialA Or MyInput = gvSerialB Or MyInput = gvSerialC) Then
            If MyInput = gvSerialA Then
                Myversion = gvSerial1
            ElseIf MyInput = gvSerialB Then
                Myversion = gvSerial2
            ElseIf MyInput = gvSerialC Then
                Myversion = gvSerial3
            End If
            Try
                WriteVersion(Myversion)
                fDbRegister = True
            Catch ex1 As Exception
                Cursor.ShowWaitCursor(False)
                fDbRegister = False
                MsgBox(ex1.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            End Try
        Else
            fDbRegister = False
        End If

    End Function 'fDbRegister

    ''' <summary>
    ''' Deletes one tRecords row by id, then mirrors the delete in the cached dtRecords; a
    ''' MyRowIndex of -1 skips the cache. The index is used as given and is not compared with
    ''' MyRecordId, so the caller must pass the position of that same record. The cached row is
    ''' removed only after the database delete has succeeded.
    ''' </summary>
    Public Function pDBDeleteRecord(ByVal MyRecordId As Integer, ByVal MyRowIndex As Integer) As Boolean
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        sqlCmd.CommandText = "Delete from trecords Where iRecordId = " + CType(MyRecordId, String)
        Try
            sqlConn.Open()
            sqlCmd.ExecuteNonQuery()
            If MyRowIndex > -1 Then
                Dim newRow As DataRow = dtRecords.Rows(MyRowIndex)
                dtRecords.Rows.Remove(newRow)
            End If
            MsgBox("Record deleted!", MsgBoxStyle.OkOnly, gvMsgHeader)
            pDBDeleteRecord = True
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            pDBDeleteRecord = False
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            pDBDeleteRecord = False
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            sqlConn.Close()
        End Try
    End Function  'pDBDeleteRecord

    ''' <summary>
    ''' Writes all of dtRecords, or only the row whose iRecordId equals MyRecord when MyRecord is
    ''' above 0, to a text file the user picks. Rows come from the cached table, not the database,
    ''' so they carry the three description columns instead of lookup ids. Cancelling the dialog
    ''' writes nothing and shows nothing.
    ''' </summary>
    Public Sub gpDbExport(ByVal MyRecord As Integer)
        Const iSeperator As String = ","
        Dim sText As String
        Dim newRow As DataRow
        Dim sWhere As String
        Dim BeginFlag As Boolean = True
        Dim BeginFlag1 As Boolean = True
        Try
            Dim dlgSaveFile As New SaveFileDialog
            dlgSaveFile.Filter = "txt files (*.txt)|*.txt"

            If dlgSaveFile.ShowDialog = DialogResult.OK Then
                Cursor.ShowWaitCursor(True)
                Dim swExport As New System.IO.StreamWriter(dlgSaveFile.FileName)

                If Not swExport Is Nothing Then
                    'header line
                    sText = "Title" + iSeperator + _
                            "Author" + iSeperator + _
                            "Publisher" + iSeperator + _
                            "Type" + iSeperator + _
                            "Category" + iSeperator + _
                            "Rating" + iSeperator + _
                            "ISBN" + iSeperator + _
                            "Edition" + iSeperator + _
                            "Issue" + iSeperator + _
                            "Volume" + iSeperator + _
                            "Cost" + iSeperator + _
                            "Value" + iSeperator + _
                            "Published" + iSeperator + _
                            "Pages" + iSeperator + _
                            "Location" + iSeperator + _
                            "Remarks" + iSeperator + _
                            "Search" + iSeperator + _
                            "Image" + iSeperator + _
                            "RecordId" + iSeperator
                    ' The header is joined with commas, but data lines use gvSeperator. Every line
                    ' ends with a trailing separator, so with ";" a data row ends in its record id
                    ' followed by ";".
                    swExport.WriteLine(sText)

                    If MyRecord > 0 Then 'export a single record
                        sWhere = "iRecordId=" + CType(MyRecord, String)
                        ' Select returns an array, which is empty when the id is not in the cache;
                        ' in that case only the header is written.
                        Dim foundRows As DataRow() = dtRecords.Select(sWhere)
                        For Each newRow In foundRows
                            ' Fields follow the order pReadFileToDB reads, with RecordId appended.
                            ' ToString turns a DBNull value into an empty piece.
                            sText = newRow("iTitle").ToString() + gvSeperator + _
                                    newRow("iAuthor").ToString() + gvSeperator + _
                                    newRow("iPublisher").ToString() + gvSeperator + _
                                    newRow("iTypeDescription").ToString() + gvSeperator + _
                                    newRow("iCategoryDescription").ToString() + gvSeperator + _
                                    newRow("iRateDescription").ToString() + gvSeperator + _
                                    newRow("iISBN").ToString() + gvSeperator + _
                                    newRow("iEdition").ToString() + gvSeperator + _
                                    newRow("iIssue").ToString() + gvSeperator + _
                                    newRow("iVolume").ToString() + gvSeperator + _
                                    newRow("iCost").ToString() + gvSeperator + _
                                    newRow("iValue").ToString() + gvSeperator + _
                                    newRow("iPublished").ToString() + gvSeperator + _
                                    newRow("iPages").ToString() + gvSeperator + _
                                    newRow("iLocation").ToString() + gvSeperator + _
                                    newRow("iRemarks").ToString() + gvSeperator + _
                                    newRow("iSearch").ToString() + gvSeperator + _
                                    newRow("iImage").ToString() + gvSeperator + _
                                    newRow("iRecordId").ToString() + gvSeperator
                            swExport.WriteLine(sText)
                        Next
                    Else
                        For Each newRow In dtRecords.Rows
                            sText = newRow("iTitle").ToString() + gvSeperator + _
                                    newRow("iAuthor").ToString() + gvSeperator + _
                                    newRow("iPublisher").ToString() + gvSeperator + _
                                    newRow("iTypeDescription").ToString() + gvSeperator + _
                                    newRow("iCategoryDescription").ToString() + gvSeperator + _
                                    newRow("iRateDescription").ToString() + gvSeperator + _
                                    newRow("iISBN").ToString() + gvSeperator + _
                                    newRow("iEdition").ToString() + gvSeperator + _
                                    newRow("iIssue").ToString() + gvSeperator + _
                                    newRow("iVolume").ToString() + gvSeperator + _
                                    newRow("iCost").ToString() + gvSeperator + _
                                    newRow("iValue").ToString() + gvSeperator + _
                                    newRow("iPublished").ToString() + gvSeperator + _
                                    newRow("iPages").ToString() + gvSeperator + _
                                    newRow("iLocation").ToString() + gvSeperator + _
                                    newRow("iRemarks").ToString() + gvSeperator + _
                                    newRow("iSearch").ToString() + gvSeperator + _
                                    newRow("iImage").ToString() + gvSeperator + _
                                    newRow("iRecordId").ToString() + gvSeperator
                            swExport.WriteLine(sText)
                        Next
                    End If
                    swExport.Close()

                    Cursor.ShowWaitCursor(False)
                    MsgBox("File exported successfully.", MsgBoxStyle.OkOnly, gvMsgHeader)
                End If

            End If

        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        End Try
    End Sub ' gpDbExport

    ''' <summary>
    ''' Lets the user choose a new .sdf path and returns what SetPath reports. Cancelling the dialog
    ''' leaves the result unassigned, which a Boolean function returns as False.
    ''' </summary>
    Public Function gpDBPath() As Boolean
        Try
            Dim dlgSavePath As New SaveFileDialog
            dlgSavePath.Filter = "sdf files (*.sdf)|*.sdf"
            If dlgSavePath.ShowDialog = DialogResult.OK Then
                Cursor.ShowWaitCursor(True)
                If SetPath(dlgSavePath.FileName) Then
                    gpDBPath = True
                Else
                    gpDBPath = False
                End If
                Cursor.ShowWaitCursor(False)
            End If
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            gpDBPath = False
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        End Try
    End Function    'gpDBPath

    ''' <summary>
    ''' Moves the current file to data.sdf under gvApplicationPath, records the location with
    ''' WritePath, then updates gvCurrentFolder, gvDatabaseName and gvCurrentDatabase. The move
    ''' comes first, so if it throws, for instance because data.sdf already exists there, the
    ''' globals keep the old path and False is returned. Answering No also returns False.
    ''' </summary>
    Public Function gpDBDefaultPath() As Boolean
        Try
            Dim MyResult As Integer = MsgBox("This action will change database path and name to original settings." + Chr(13) + "Ok to continue?", MsgBoxStyle.YesNo, gvMsgHeader)
            If MyResult = MsgBoxResult.Yes Then
                Cursor.ShowWaitCursor(True)
                File.Move(gvCurrentDatabase, gvApplicationPath + "data.sdf")
                WritePath(gvApplicationPath, "data.sdf")
                gvCurrentFolder = gvApplicationPath
                gvDatabaseName = "data.sdf"
                gvCurrentDatabase = gvCurrentFolder + gvDatabaseName
                Cursor.ShowWaitCursor(False)
                gpDBDefaultPath = True 'the settings are changed
            End If
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            gpDBDefaultPath = False 'the settings are not changed
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        End Try
    End Function 'gpDBDefaultPath

    ''' <summary>
    ''' Deletes a lookup row only when no tRecords row refers to it. MyFieldName must be a column
    ''' present in both tRecords and MyTableType, such as iCategoryId. Example: id 3 with
    ''' iCategoryId counts the records whose iCategoryId is 3; a count of 2 shows the in-use message
    ''' and returns False, while a count of 0 deletes that row.
    ''' </summary>
    Public Function gfDBDeleteMaintRecord(ByVal MyRecordId As Integer, ByRef MyTableType As String, ByVal MyFieldName As String) As Boolean
        Dim reccount As Integer
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        sqlCmd.CommandText = "Select Count(*) from trecords Where " + MyFieldName + " = " + CType(MyRecordId, String)
        Try
            sqlConn.Open()
            reccount = CType(sqlCmd.ExecuteScalar, Integer)
            If reccount > 0 Then 'it is used in the database
                MsgBox("Record cannot be deleted as it is being used.", MsgBoxStyle.OkOnly, gvMsgHeader)
                gfDBDeleteMaintRecord = False
            Else
                ' The same open command is reused with new text for the delete.
                sqlCmd.CommandText = "Delete from " + MyTableType + " Where " + MyFieldName + " = " + CType(MyRecordId, String)
                sqlCmd.ExecuteNonQuery()
                MsgBox("Record deleted!", MsgBoxStyle.OkOnly, gvMsgHeader)
                gfDBDeleteMaintRecord = True
            End If
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            gfDBDeleteMaintRecord = False
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            gfDBDeleteMaintRecord = False
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            sqlConn.Close()
        End Try
    End Function 'gfDBDeleteMaintRecord

    ''' <summary>
    ''' Returns the value stored in tVersion, which pCheckForDB passes to pDBUpgrade when it is
    ''' above 0. An empty tVersion yields Nothing, which converts to 0. A SqlCeException with
    ''' NativeError 0 gives 1, so the file is upgraded from the start; any other error gives 0 and
    ''' no upgrade is attempted.
    ''' </summary>
    Public Function fCheckDbVersion() As Integer
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        sqlCmd.CommandText = "Select iversion from tVersion"
        Try
            sqlConn.Open()
            Return (CType(sqlCmd.ExecuteScalar, Integer))
        Catch sqlex As SqlCeException
            If sqlex.NativeError = 0 Then 'there is no ver table
                fCheckDbVersion = 1
            Else
                fCheckDbVersion = 0
                Cursor.ShowWaitCursor(False)
                MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            End If
        Catch ex As Exception
            fCheckDbVersion = 0
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            sqlConn.Close()
        End Try
    End Function 'fCheckDbVersion

    ''' <summary>
    ''' Brings a file at myVersionNo up to version 6 when that differs from gvDBVersionNo; only one
    ''' branch can match a given version. Below 2 it creates tVersion, the loan tables and their
    ''' indexes, then inserts 6. At exactly 2 it sets every iLoanDays to 0 and updates the version
    ''' to 6. Above 2 it only rewrites the version. Example: pCheckForDB passing 1 runs the first
    ''' branch.
    ''' </summary>
    Public Sub pDBUpgrade(ByVal myVersionNo As Int16)
        If gvDBVersionNo <> myVersionNo Then
            Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
            Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
            Try
                sqlConn.Open()
                If myVersionNo < 2 Then
                    sqlCmd.CommandText = "Create Table tVersion(iVersion int not null)"
                    sqlCmd.ExecuteNonQuery()
                    sqlCmd.CommandText = pCreateLoanTable()
                    sqlCmd.ExecuteNonQuery()
                    sqlCmd.CommandText = "CREATE INDEX idxLoan_RecordId ON tLoan (iRecordId)"
                    sqlCmd.Prepare()
                    sqlCmd.ExecuteNonQuery()
                    sqlCmd.CommandText = pCreateLoanHistoryTable()
                    sqlCmd.ExecuteNonQuery()
                    sqlCmd.CommandText = "CREATE INDEX idxLoanHistroy_RecordId ON tLoanHistory (iRecordId)"
                    sqlCmd.Prepare()
                    sqlCmd.ExecuteNonQuery()
                    sqlCmd.CommandText = "CREATE INDEX idxLoanHistroy_Title ON tLoanHistory (iTitle)"
                    sqlCmd.Prepare()
                    sqlCmd.ExecuteNonQuery()
                    sqlCmd.CommandText = "CREATE INDEX idxLoanHistroy_Owner ON tLoanHistory (iOwner)"
                    sqlCmd.Prepare()
                    sqlCmd.ExecuteNonQuery()
                    sqlCmd.CommandText = "CREATE INDEX idxLoanHistroy_DateOut ON tLoanHistory (iDateOut)"
                    sqlCmd.Prepare()
                    sqlCmd.ExecuteNonQuery()
                    sqlCmd.CommandText = "CREATE INDEX idxLoanHistroy_LoanDays ON tLoanHistory (iLoanDays)"
                    sqlCmd.Prepare()
                    sqlCmd.ExecuteNonQuery()
                    sqlCmd.CommandText = "update tLoanHistory set iLoanDays=0"
                    sqlCmd.Prepare()
                    sqlCmd.ExecuteNonQuery()
                    ' This branch inserts rather than updates, because the tVersion table created
                    ' just above has no row yet.
                    sqlCmd.CommandText = "Insert into tVersion(iVersion) Values(6)"
                    sqlCmd.Prepare()
                    sqlCmd.ExecuteNonQuery()
                End If
                If myVersionNo = 2 Then
                    sqlCmd.CommandText = "update tLoanHistory set iLoanDays=0"
                    sqlCmd.Prepare()
                    sqlCmd.ExecuteNonQuery()
                    sqlCmd.CommandText = "update tVersion set iVersion=6"
                    sqlCmd.Prepare()
                    sqlCmd.ExecuteNonQuery()
                End If

                If myVersionNo > 2 Then
                    sqlCmd.CommandText = "update tVersion set iVersion=6"
                    sqlCmd.Prepare()
                    sqlCmd.ExecuteNonQuery()
                End If
                ' The message is shown after whichever branch ran, once its statements succeed.
                MsgBox("Database upgraded to V1.06", MsgBoxStyle.OkOnly, gvMsgHeader)
            Catch sqlex As SqlCeException
                Cursor.ShowWaitCursor(False)
                MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Catch ex As Exception
                Cursor.ShowWaitCursor(False)
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Finally
                sqlConn.Close()
            End Try
        End If
    End Sub 'pDBUpgrade

    ''' <summary>
    ''' Shows the current loan of one record. Status and borrower are first reset to "Available" and
    ''' empty, and each tLoan row found overwrites them with "Loaned Out", the borrower and both
    ''' dates. With no row the date pickers keep what they held; with several rows the last one read
    ''' wins. A null borrower or date fails its cast in the handler, and the fields set before it
    ''' remain.
    ''' </summary>
    Public Sub pLoadLoanDetails(ByVal recordId As Integer, ByRef MyDate1 As DateTimePickerControl.DateTimePicker, ByRef MyDate2 As DateTimePickerControl.DateTimePicker, ByRef MyText As TextBox, ByRef MyStatus As TextBox)
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        sqlCmd.CommandText = "Select * from tloan where iRecordid = " + CType(recordId, String)
        Try
            sqlConn.Open()
            MyStatus.Text = "Available"
            MyText.Text = ""
            Dim sqlReader As SqlCeDataReader = sqlCmd.ExecuteReader()
            Do While sqlReader.Read()
                MyText.Text = CType(sqlReader("iToWhom"), String)
                MyDate1.Value = CType(sqlReader("iDateOut"), DateTime)
                MyDate2.Value = CType(sqlReader("iDateIn"), DateTime)
                MyStatus.Text = "Loaned Out"
            Loop
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            sqlConn.Close()
        End Try
    End Sub 'pLoadLoanDetails

    ''' <summary>
    ''' Inserts a tLoan row for "Insert"; otherwise changes the dates and borrower of the loan for
    ''' MyRecordId. Both branches add an iRecordId parameter, so the shared assignment below works;
    ''' in the update it comes last to match the Where ?. Title and owner are set only on insert, so
    ''' an update leaves them as stored. Open is outside the Try, so an open failure reaches the
    ''' caller.
    ''' </summary>
    Public Function fLoanUpdate(ByVal iUpdateType As String, ByVal MyRecordId As Integer, ByVal MyTitle As String, ByVal MyOwner As String, ByVal MyDateOut As DateTime, ByVal MyDateIn As DateTime, ByVal MyWhom As String) As Boolean

        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        Cursor.ShowWaitCursor(True)
        If iUpdateType = "Insert" Then
            sqlCmd.CommandText = "Insert into tLoan(iRecordId,iTitle,iOwner,iDateOut,iDateIn,iToWhom) Values(?,?,?,?,?,?)"
            sqlCmd.Parameters.Add(New SqlCeParameter("iRecordId", SqlDbType.Int))
            sqlCmd.Parameters.Add(New SqlCeParameter("iTitle", SqlDbType.NVarChar, 50))
            sqlCmd.Parameters.Add(New SqlCeParameter("iOwner", SqlDbType.NVarChar, 50))
            sqlCmd.Parameters.Add(New SqlCeParameter("iDateOut", SqlDbType.DateTime))
            sqlCmd.Parameters.Add(New SqlCeParameter("iDateIn", SqlDbType.DateTime))
            sqlCmd.Parameters.Add(New SqlCeParameter("iToWhom", SqlDbType.NVarChar, 50))
        Else 'update
            sqlCmd.CommandText = "Update tLoan set iDateOut=?,iDateIn=?,iToWhom=? Where iRecordId=?"
            sqlCmd.Parameters.Add(New SqlCeParameter("iDateOut", SqlDbType.DateTime))
            sqlCmd.Parameters.Add(New SqlCeParameter("iDateIn", SqlDbType.DateTime))
            sqlCmd.Parameters.Add(New SqlCeParameter("iToWhom", SqlDbType.NVarChar, 50))
            sqlCmd.Parameters.Add(New SqlCeParameter("iRecordId", SqlDbType.Int))
        End If


        sqlConn.Open()
        Try
            sqlCmd.Parameters("iRecordId").Value = MyRecordId
            If iUpdateType = "Insert" Then
                sqlCmd.Parameters("iTitle").Value = MyTitle
                sqlCmd.Parameters("iOwner").Value = MyOwner
            End If

            sqlCmd.Parameters("iDateOut").Value = MyDateOut
            sqlCmd.Parameters("iDateIn").Value = MyDateIn
            sqlCmd.Parameters("iToWhom").Value = MyWhom


            sqlCmd.Prepare()
            sqlCmd.ExecuteNonQuery()
            Cursor.ShowWaitCursor(False)
            If iUpdateType = "Insert" Then
                MsgBox("Record inserted successfully.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Else
                MsgBox("Record updated successfully.", MsgBoxStyle.OkOnly, gvMsgHeader)
            End If

            fLoanUpdate = True
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            fLoanUpdate = False
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            fLoanUpdate = False
        Finally
            sqlConn.Close()
        End Try
    End Function ' fLoanUpdate

    ''' <summary>
    ''' Removes the current loan of one record without writing history, unlike fLoanReturn. It
    ''' returns True once the statement runs, whether or not a row matched.
    ''' </summary>
    Public Function fLoanDelete(ByVal MyRecordId As Integer) As Boolean

        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()
        Cursor.ShowWaitCursor(True)
        sqlCmd.CommandText = "Delete from tLoan Where iRecordId=?"
        sqlCmd.Parameters.Add(New SqlCeParameter("iRecordId", SqlDbType.Int))

        sqlConn.Open()
        Try
            sqlCmd.Parameters("iRecordId").Value = MyRecordId

            sqlCmd.ExecuteNonQuery()
            Cursor.ShowWaitCursor(False)
            MsgBox("Loan cancelled!", MsgBoxStyle.OkOnly, gvMsgHeader)
            fLoanDelete = True

        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            fLoanDelete = False
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            fLoanDelete = False
        Finally
            sqlConn.Close()
        End Try
    End Function ' fLoanDelete

    ''' <summary>
    ''' Ends a loan by copying it into tLoanHistory and then deleting it from tLoan, on one
    ''' connection with no transaction. The insert comes first, so a failed insert leaves the loan
    ''' untouched, while a failed delete leaves both the history row and the loan.
    ''' </summary>
    Public Function fLoanReturn(ByVal MyRecordId As Integer, ByVal MyTitle As String, ByVal MyOwner As String, ByVal MyDateOut As DateTime, ByVal MyDateIn As DateTime, ByVal MyWhom As String) As Boolean
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmdI As SqlCeCommand = sqlConn.CreateCommand()
        Dim sqlCmdD As SqlCeCommand
        Cursor.ShowWaitCursor(True)
        sqlCmdI.CommandText = "Insert into tLoanHistory(iRecordId,iTitle,iOwner,iToWhom,iDateOut,iLoanDays) Values(?,?,?,?,?,?)"
        sqlCmdI.Parameters.Add(New SqlCeParameter("iRecordId", SqlDbType.Int))
        sqlCmdI.Parameters.Add(New SqlCeParameter("iTitle", SqlDbType.NVarChar, 50))
        sqlCmdI.Parameters.Add(New SqlCeParameter("iOwner", SqlDbType.NVarChar, 50))
        sqlCmdI.Parameters.Add(New SqlCeParameter("iToWhom", SqlDbType.NVarChar, 50))
        sqlCmdI.Parameters.Add(New SqlCeParameter("iDateOut", SqlDbType.DateTime))
        sqlCmdI.Parameters.Add(New SqlCeParameter("iLoanDays", SqlDbType.Int))


        sqlCmdD = sqlConn.CreateCommand()
        sqlCmdD.CommandText = "Delete from tLoan Where iRecordId=?"
        sqlCmdD.Parameters.Add(New SqlCeParameter("iRecordId", SqlDbType.Int))
        sqlConn.Open()
        Try
            sqlCmdI.Parameters("iRecordId").Value = MyRecordId
            sqlCmdI.Parameters("iTitle").Value = MyTitle
            sqlCmdI.Parameters("iOwner").Value = MyOwner
            sqlCmdI.Parameters("iToWhom").Value = MyWhom
            sqlCmdI.Parameters("iDateOut").Value = MyDateOut
            ' Loan days count the day boundaries DateDiff sees between out and in, so out at 23:00
            ' and in at 01:00 the next day gives 1. A return earlier than the date out gives a
            ' negative number. MyDateIn itself is not stored in the history row.
            sqlCmdI.Parameters("iLoanDays").Value = DateDiff(DateInterval.Day, MyDateOut, MyDateIn)

            sqlCmdI.Prepare()
            sqlCmdI.ExecuteNonQuery()

            sqlCmdD.Parameters("iRecordId").Value = MyRecordId
            sqlCmdD.ExecuteNonQuery()
            Cursor.ShowWaitCursor(False)
            MsgBox("Record updated.", MsgBoxStyle.OkOnly, gvMsgHeader)
            fLoanReturn = True

        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            fLoanReturn = False
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            fLoanReturn = False
        Finally
            sqlConn.Close()
        End Try
    End Function ' fLoanReturn

    Public Function fSearchLoanDB(ByVal SQLText As String, ByVal MyParam As Boolean) As Boolean

        dsLoan.Clear()
        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlDataAdapter As New SqlCeDataAdapter
        sqlDataAdapter.SelectCommand = New SqlCeCommand(SQLText, sqlConn)
        ' Create and set values on SQL Parameter.
        If MyParam Then
            Dim parameter As SqlCeParameter = New SqlCeParameter("@DateDue", System.Data.SqlDbType.DateTime)
            sqlDataAdapter.SelectCommand.Parameters.Add(parameter)
            parameter.Value = Today
        End If

        Try
            sqlDataAdapter.Fill(dsLoan, "tLoan")
            fSearchLoanDB = True
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            fSearchLoanDB = False
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            fSearchLoanDB = False
        Finally
            sqlConn.Close()
        End Try

    End Function 'fSearchLoanDB

    ''' <summary>
    ''' Writes cached dtLoan rows to a chosen text file, either all rows or those whose iRecordId
    ''' equals MyRecord when it is above 0, with the same separator rules as gpDbExport. The header
    ''' labels map to columns: Author is iOwner and Date Due is iDateIn. Dates are written with
    ''' ToString, so their format follows the current culture.
    ''' </summary>
    Public Sub gpDbLoanExport(ByVal MyRecord As Integer)
        Const iSeperator As String = ","
        Dim sText As String
        Dim newRow As DataRow
        Dim sWhere As String
        Dim BeginFlag As Boolean = True
        Dim BeginFlag1 As Boolean = True
        Try
            Dim dlgSaveFile As New SaveFileDialog
            dlgSaveFile.Filter = "txt files (*.txt)|*.txt"

            If dlgSaveFile.ShowDialog = DialogResult.OK Then
                Cursor.ShowWaitCursor(True)
                Dim swExport As New System.IO.StreamWriter(dlgSaveFile.FileName)

                If Not swExport Is Nothing Then
                    'header line
                    sText = "Title" + iSeperator + _
                            "Author" + iSeperator + _
                            "To Whom" + iSeperator + _
                            "Date Out" + iSeperator + _
                            "Date Due" + iSeperator + _
                            "RecordId" + iSeperator
                    swExport.WriteLine(sText)

                    If MyRecord > 0 Then 'export a single record
                        sWhere = "iRecordId=" + CType(MyRecord, String)
                        Dim foundRows As DataRow() = dtLoan.Select(sWhere)
                        For Each newRow In foundRows
                            sText = newRow("iTitle").ToString() + gvSeperator + _
                                    newRow("iOwner").ToString() + gvSeperator + _
                                    newRow("iToWhom").ToString() + gvSeperator + _
                                    newRow("iDateOut").ToString() + gvSeperator + _
                                    newRow("iDateIn").ToString() + gvSeperator + _
                                    newRow("iRecordId").ToString() + gvSeperator
                            swExport.WriteLine(sText)
                        Next
                    Else
                        For Each newRow In dtLoan.Rows
                            sText = newRow("iTitle").ToString() + gvSeperator + _
                                    newRow("iOwner").ToString() + gvSeperator + _
                                    newRow("iToWhom").ToString() + gvSeperator + _
                                    newRow("iDateOut").ToString() + gvSeperator + _
                                    newRow("iDateIn").ToString() + gvSeperator + _
                                    newRow("iRecordId").ToString() + gvSeperator
                            swExport.WriteLine(sText)
                        Next
                    End If
                    swExport.Close()

                    Cursor.ShowWaitCursor(False)
                    MsgBox("File exported successfully.", MsgBoxStyle.OkOnly, gvMsgHeader)
                End If

            End If

        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        End Try
    End Sub ' gpDbLoanExport

    ''' <summary>
    ''' Every dtLoan row with that iRecordId is removed from the in-memory table only.
    ''' </summary>
    Public Sub gpRemoveRow(ByVal MyRecordId As Integer)
        Dim sWhere As String
        sWhere = "iRecordId=" + CType(MyRecordId, String)
        Dim foundRows As DataRow()
        ' Select returns an array copy of the matches, so removing rows inside the loop does not
        ' disturb the enumeration.
        foundRows = dtLoan.Select(sWhere)

        Dim newRow As DataRow
        For Each newRow In foundRows
            dtLoan.Rows.Remove(newRow)
        Next

    End Sub 'gpRemoveRow

    ''' <summary>
    ''' Builds a grouped summary into gvReportValues and gvReportGroups. MyCal1 and MyCal2 name SQL
    ''' aggregate functions, applied to the fields chosen by MySer1 and MySer2; MyGrp picks the
    ''' grouping field. At least one of MyCal1 and MyCal2 must be non-empty, or the statement has no
    ''' Select part. Any error is shown and returns False.
    ''' </summary>
    Public Function gfReport(ByVal MyDate As Int32, ByVal MyDate1 As String, ByVal MyDate2 As String, ByVal MyCal1 As String, _
        ByVal MySer1 As Int32, ByVal MyCal2 As String, ByVal MySer2 As Int32, ByVal MyGrp As Int32) As Boolean

        Cursor.ShowWaitCursor(True)

        Dim MyField, MyField1, MySQL, MySQLg As String

        ' A gvType of 5 marks a lookup id, so "id" is appended. If gvField(MySer1) were "Category"
        ' with type 5, MyField becomes t.iCategoryid; a field "Cost" of another type gives
        ' t.iCost.
        If gvType(MySer1) = 5 Then
            MyField = "t.i" + gvField(MySer1) + "id"
        Else
            MyField = "t.i" + gvField(MySer1)
        End If

        If gvType(MySer2) = 5 Then
            MyField1 = "t.i" + gvField(MySer2) + "id"
        Else
            MyField1 = "t.i" + gvField(MySer2)
        End If


        ' Grouping by a lookup field joins that field's table, named t plus the field, and groups
        ' by its description. Example: grouping field "Rate" gives "from tRecords t,tRate m Where
        ' t.iRateid=m.iRateid Group By m.idescription order by m.idescription".
        If gvType(MyGrp) = 5 Then
            MySQLg = gvField(MyGrp) + "id"
            If MyCal1 <> "" And MyCal2 = "" Then 'dates and one variable
                MySQL = "Select " + MyCal1 + "(" + MyField + ")," + _
                "m.idescription from tRecords t,t" + gvField(MyGrp) + " m"
            ElseIf MyCal1 = "" And MyCal2 <> "" Then 'dates and second variable
                MySQL = "Select " + MyCal2 + "(" + MyField1 + ")," + _
                 "m.idescription from tRecords t,t" + gvField(MyGrp) + " m"
            ElseIf MyCal1 <> "" And MyCal2 <> "" Then 'dates and two variables
                MySQL = "Select " + MyCal1 + "(" + MyField + ")," + _
                        MyCal2 + "(" + MyField1 + ")," + _
                 "m.idescription from tRecords t,t" + gvField(MyGrp) + " m"
            End If
            MySQL = MySQL + " Where t.i" + MySQLg + "=m.i" + MySQLg
            MySQL = MySQL + " Group By m.idescription order by m.idescription"
        Else
            ' Other grouping fields group on the column itself in gvDBTable, which is aliased t,
            ' so the t. prefixes in MyField and MyField1 resolve there.
            MySQLg = gvField(MyGrp)
            If MyCal1 <> "" And MyCal2 = "" Then 'dates and one variable
                MySQL = "Select " + MyCal1 + "(" + MyField + ")," + _
                "t.i" + MySQLg + " from " + gvDBTable + " t"
            ElseIf MyCal1 = "" And MyCal2 <> "" Then 'dates and second variable
                MySQL = "Select " + MyCal2 + "(" + MyField1 + ")," + _
                "t.i" + MySQLg + " from " + gvDBTable + " t"
            ElseIf MyCal1 <> "" And MyCal2 <> "" Then 'dates and two variables
                MySQL = "Select " + MyCal1 + "(" + MyField + ")," + _
                        MyCal2 + "(" + MyField1 + ")," + _
                        "t.i" + MySQLg + " from " + gvDBTable + " t"
            End If
            MySQL = MySQL + " Group By t.i" + MySQLg + " order by t.i" + MySQLg + ""
        End If

        Dim sqlConn As New SqlCeConnection("DataSource=" + gvCurrentDatabase)
        Dim sqlCmd As SqlCeCommand = sqlConn.CreateCommand()

        Try
            sqlCmd.CommandText = MySQL
            sqlConn.Open()
            Dim sqlReader As SqlCeDataReader = sqlCmd.ExecuteReader()
            Dim kount As Int16
            kount = 0
            ' Slots 0 to 10 of both value rows are zeroed before reading so figures from an
            ' earlier report do not linger; slot 0 is never filled.
            For kount = 0 To 10
                gvReportValues(1, kount) = 0
                gvReportValues(2, kount) = 0
            Next

            kount = 0
            ' At most 10 groups are stored, in slots 1 to 10, so a longer result keeps only its
            ' first 10 in sorted order. Each figure is converted to Integer, so a money total is
            ' rounded to a whole number.
            Do While sqlReader.Read And kount < 10
                kount = kount + 1
                gvReportValues(1, kount) = CType(sqlReader.GetValue(0), Integer)
                ' Column layout: with both aggregates, columns 0 and 1 are the figures and column
                ' 2 is the label. Otherwise column 0 is the figure and column 1 the label, so a
                ' lone MyCal2 result lands in gvReportValues(1, ...).
                If MyCal1 <> "" And MyCal2 <> "" Then 'dates and two variables
                    gvReportValues(2, kount) = CType(sqlReader.GetValue(1), Integer)
                    gvReportGroups(kount) = CType(sqlReader.GetValue(2), String)
                Else
                    gvReportGroups(kount) = CType(sqlReader.GetValue(1), String)
                End If

            Loop
            Cursor.ShowWaitCursor(False)
            Return True
        Catch sqlex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(sqlex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        Finally
            sqlConn.Close()
        End Try
    End Function 'gfReport

End Module
