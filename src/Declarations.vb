Imports System
Imports System.Data.SqlServerCe
Imports System.Windows.Forms
Imports System.Windows.Forms.datagrid
Imports Microsoft.VisualBasic
Imports System.Globalization 

Module Declarations
    Public gcBackGroundcolor As System.Drawing.Color = System.Drawing.Color.LightSteelBlue
    Public gcBackGroundcolorC As System.Drawing.Color = System.Drawing.Color.SteelBlue
    Public gcForegroundcolor As System.Drawing.Color = System.Drawing.Color.Black
    Public dbconnection As SqlCeConnection
    ''' <summary>
    ''' Holds the current culture's locale ID as decimal text, e.g. "1033" for en-US, read when the
    ''' module is initialised.
    ''' </summary>
    Public CurrentDB As String = (CultureInfo.CurrentCulture().LCID().ToString())

    ''' <summary>
    ''' Rows 1 and 2 are the two series, and columns 1 to 10 hold their values. Chart never reads
    ''' index 0.
    ''' </summary>
    Public gvReportValues(2, 10) As Long
    Public gvReportGroups(10) As String
    Public gvReportSeries(2) As String

    ' General settings
    Public gvMsgHeader As String = "Selnorex Books"
    Public gvSeperator As String = ","
    Public gvVersionNo As String = "1.06"
    Public gvDBVersionNo As Int16 = 6
    Public gvUrl As String = "www.vendor.example"

    ' Paths, filled by pGetCurrentFolder and GetPath
    Public gvApplicationPath As String
    Public gvCurrentFolder As String
    Public gvDatabaseName As String = "data.sdf"
    Public gvCurrentDatabase As String

    ' Input state of the maintenance and postings screens
    Public gvInputMode As String = "Browse"
    Public gvInputTable As String
    Public gvInputIdField As String
    Public gvInputTextField As String
    Public gvCurrentId As Integer
    Public gvRecordId As Integer
    Public gvTypeId As Integer
    Public gvCategoryid As Integer
    Public gvRateId As Integer

    ' Trial. The registration codes are not part of these files: each serial is a fresh value every
    ' start, so nothing typed or stored can match it.
    Public gvDemoVersion As Boolean = True
    Public gvDemoTimeLeft As Integer
    Public gvDemoTimeLimit As Integer = 30
    Public gvSerialDemo As String = "Demo"
    Public gvSerial1 As String = Guid.NewGuid().ToString()
    Public gvSerial2 As String = Guid.NewGuid().ToString()
    Public gvSerial3 As String = Guid.NewGuid().ToString()
    Public gvSerialA As String = Guid.NewGuid().ToString()
    Public gvSerialB As String = Guid.NewGuid().ToString()
    Public gvSerialC As String = Guid.NewGuid().ToString()

    ' Sample lookup rows for a new database. "<NA>" comes first, so it gets id 1.
    Public gvCategorySamples() As String = {"<NA>", "Biography", "Children", "Fiction", "History", "Reference", "Science"}
    Public gvTypeSamples() As String = {"<NA>", "Hardcover", "Magazine", "Paperback"}
    Public gvRateSamples() As String = {"<NA>", "Excellent", "Good", "Average", "Poor"}

    ' Report generator fields, filled from index 1 by pChartMain and pChartLoan
    Public gvDBTable As String
    Public gvFieldCnt As Int16
    Public gvField(18) As String
    Public gvLabel(18) As String
    Public gvType(18) As Int16

End Module
