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
    Public gvReport1(2, 10) As Long
    Public gvReport2(2) As String
    Public gvReport3(2) As String

End Module
