''' <summary>
''' Holds the in-memory tRecords table that the searches fill and the enquiry grid shows.
''' </summary>
Module records

    ''' <summary>
    ''' Module-level, so every part of the program reaches the same DataSet, and its tables by name
    ''' through dsBook.Tables.
    ''' </summary>
    Public dsBook As DataSet = New DataSet("Book")
    ''' <summary>
    ''' DataTableCollection.Add returns the table it creates, so dtRecords and
    ''' dsBook.Tables("tRecords") are one object, and it has no columns until pDeclareColumns runs.
    ''' </summary>
    Public dtRecords As DataTable = dsBook.Tables.Add("tRecords")

    ''' <summary>
    ''' Call once only, as pDeclareLoanColumns, which it also calls.
    ''' </summary>
    Public Sub pDeclareColumns()

        ' Declare and add Columns in tRecords: those pCreateDB makes, then the lookup descriptions
        ' that the searches select
        dtRecords.Columns.Add(New DataColumn("iRecordId", Type.GetType("System.Int32")))
        dtRecords.Columns.Add(New DataColumn("iTitle", Type.GetType("System.String")))
        dtRecords.Columns.Add(New DataColumn("iAuthor", Type.GetType("System.String")))
        dtRecords.Columns.Add(New DataColumn("iPublisher", Type.GetType("System.String")))
        ' The Int32 and Decimal columns accept only values that convert to their type; assigning
        ' text such as "abc" to one of them throws.
        dtRecords.Columns.Add(New DataColumn("iCategoryId", Type.GetType("System.Int32")))
        dtRecords.Columns.Add(New DataColumn("iRateId", Type.GetType("System.Int32")))
        dtRecords.Columns.Add(New DataColumn("iTypeId", Type.GetType("System.Int32")))
        dtRecords.Columns.Add(New DataColumn("iCost", Type.GetType("System.Decimal")))
        dtRecords.Columns.Add(New DataColumn("iValue", Type.GetType("System.Decimal")))
        dtRecords.Columns.Add(New DataColumn("iPublished", Type.GetType("System.Int32")))
        dtRecords.Columns.Add(New DataColumn("iISBN", Type.GetType("System.String")))
        dtRecords.Columns.Add(New DataColumn("iEdition", Type.GetType("System.String")))
        dtRecords.Columns.Add(New DataColumn("iIssue", Type.GetType("System.String")))
        dtRecords.Columns.Add(New DataColumn("iVolume", Type.GetType("System.String")))
        dtRecords.Columns.Add(New DataColumn("iPages", Type.GetType("System.Int32")))
        dtRecords.Columns.Add(New DataColumn("iLocation", Type.GetType("System.String")))
        dtRecords.Columns.Add(New DataColumn("iSearch", Type.GetType("System.String")))
        dtRecords.Columns.Add(New DataColumn("iRemarks", Type.GetType("System.String")))
        dtRecords.Columns.Add(New DataColumn("iImage", Type.GetType("System.String")))
        ' Each of these three pairs with one id column above: iTypeId, iCategoryId and iRateId.
        dtRecords.Columns.Add(New DataColumn("iTypeDescription", Type.GetType("System.String")))
        dtRecords.Columns.Add(New DataColumn("iCategoryDescription", Type.GetType("System.String")))
        dtRecords.Columns.Add(New DataColumn("iRateDescription", Type.GetType("System.String")))

        ' Loan columns are declared only after tRecords is complete. A second call to
        ' pDeclareColumns throws DuplicateNameException at iRecordId, because tRecords already has
        ' that column.
        pDeclareLoanColumns()

    End Sub

End Module
