''' <summary>
''' Keeps two small XML files. One sits under \Windows\ and holds a product identifier; the other
''' sits in the program folder and holds the database folder and name plus a url. GetVersion and
''' GetPath read these files, and each first writes a file with the current defaults when it is
''' missing. SetPath moves the current database file to a chosen path, rewrites the settings file
''' and updates the globals. State moves through the globals gvApplicationPath, gvCurrentFolder,
''' gvDatabaseName, gvCurrentDatabase and gvUrl, so gvApplicationPath must be set before any
''' settings path is built.
''' </summary>
Public Class Setting

    Private Shared filename As String = "bk1.xml"
    Private Shared pathname As String = "settings.xml"


    Public Shared Sub WriteVersion(ByVal MyVersion As String)

        Dim writer As System.Xml.XmlTextWriter = Nothing

        ' A Nothing encoding makes XmlTextWriter write UTF-8, and it overwrites any existing file,
        ' so the whole file is replaced on each call.
        writer = New System.Xml.XmlTextWriter("\Windows\" + filename, Nothing)
        'Formatting the writer
        writer.Formatting = Xml.Formatting.Indented

        'Writes header
        writer.WriteStartDocument()

        'Writes XML data
        writer.WriteStartElement("Id")
        ' add a "String" Attrib to the current node. 
        writer.WriteAttributeString("product", MyVersion)
        writer.WriteEndElement()

        'End document and file
        writer.WriteEndDocument()
        writer.Flush()
        writer.Close()

    End Sub

    Public Shared Function GetVersion() As String

        Dim fileAll As String

        ' On a missing file it writes gvSerialDemo and returns that value directly, without
        ' reading the new file back.
        If Not System.IO.File.Exists("\Windows\" & filename) Then
            'this is the first time running 
            'or the file was removed or something
            WriteVersion(gvSerialDemo)
            fileAll = gvSerialDemo
        Else
            Dim reader As System.Xml.XmlTextReader = Nothing

            Try
                ' set up the reader to read from file 
                reader = New System.Xml.XmlTextReader("\Windows\" & filename)
                reader.WhitespaceHandling = System.Xml.WhitespaceHandling.None

                While reader.Read()
                    Select Case reader.Name
                        Case "Id"
                            ' The attribute is taken by index, so it relies on product being the
                            ' first and only attribute that WriteVersion writes; if several Id
                            ' elements exist, the last one read wins.
                            fileAll = reader.GetAttribute(0)
                    End Select

                End While
            Finally
                If (Not reader Is Nothing) Then
                    reader.Close()
                End If
            End Try
        End If
        GetVersion = fileAll
    End Function

    Public Shared Sub WritePath(ByVal MyPath As String, ByVal MyDB As String)

        Dim writer As System.Xml.XmlTextWriter = Nothing

        ' Produces <paths><database path name/><url path name=""/></paths>, and WriteEndDocument
        ' closes the still-open paths element.
        writer = New System.Xml.XmlTextWriter(gvApplicationPath & pathname, Nothing)
        'Formatting the writer
        writer.Formatting = Xml.Formatting.Indented

        'Writes header
        writer.WriteStartDocument()

        'Writes XML data
        writer.WriteStartElement("paths")
        writer.WriteStartElement("database")
        ' add a "String" Attrib to the current node. 
        writer.WriteAttributeString("path", MyPath)
        writer.WriteAttributeString("name", MyDB)
        writer.WriteEndElement()

        writer.WriteStartElement("url")
        writer.WriteAttributeString("path", gvUrl)
        writer.WriteAttributeString("name", "")
        writer.WriteEndElement()

        'End document and file
        writer.WriteEndDocument()
        writer.Flush()
        writer.Close()

    End Sub

    Public Shared Sub GetPath()

        ' When the file is absent it is created from the current gvApplicationPath and
        ' gvDatabaseName, and the globals keep their values.
        If Not System.IO.File.Exists(gvApplicationPath & pathname) Then
            WritePath(gvApplicationPath, gvDatabaseName)
        Else
            Dim reader As System.Xml.XmlTextReader = Nothing

            Try
                ' set up the reader to read from file 
                reader = New System.Xml.XmlTextReader(gvApplicationPath & pathname)
                reader.WhitespaceHandling = System.Xml.WhitespaceHandling.None

                While reader.Read()
                    Select Case reader.Name
                        Case "database"
                            ' The attributes are read by position, so they depend on WritePath
                            ' writing path before name; the enclosing paths element matches no
                            ' case and is skipped.
                            gvCurrentFolder = reader.GetAttribute(0)
                            gvDatabaseName = reader.GetAttribute(1)
                        Case "url"
                            gvUrl = reader.GetAttribute(0)
                    End Select

                End While
            Finally
                If (Not reader Is Nothing) Then
                    reader.Close()
                End If
            End Try
        End If
    End Sub

    Public Shared Function SetPath(ByVal MyPath As String) As Boolean

        Dim IsFound As Boolean
        Dim SearchPos As Int16
        Dim FileName As String
        Dim FilePath As String
        Dim MyChar As String

        ' Skips the last four characters, taken as ".sdf", then scans back to the last backslash, or
        ' the platform's separator.
        ' For "\My Documents\books.sdf" (23 characters) the scan starts at 19 and stops at 14,
        ' giving "\My Documents\" and "books.sdf".
        SearchPos = Len(MyPath) - 4  '.sdf
        IsFound = False
        Try
            ' A path of four characters or fewer gives a SearchPos of 0 or less, so the loop never
            ' runs and the request is reported as failed.
            While Not IsFound And SearchPos > 0
                MyChar = Mid(MyPath, SearchPos, 1)
                If MyChar = "\" Or MyChar = System.IO.Path.DirectorySeparatorChar Then
                    IsFound = True
                    ' FilePath keeps its trailing separator, and the Mid length of Len(MyPath)
                    ' simply runs to the end, so FilePath & FileName rebuilds MyPath exactly.
                    FilePath = Mid(MyPath, 1, SearchPos)
                    FileName = Mid(MyPath, SearchPos + 1, Len(MyPath))
                Else
                    SearchPos = SearchPos - 1
                End If
            End While


            If IsFound Then
                If System.IO.File.Exists(FilePath & FileName) Then
                    MsgBox("Database with similar name found in this location." & Chr(13) & _
                   "Request aborted.", , gvMsgHeader)
                    SetPath = False
                    Exit Function
                End If

                ' The file is moved before the settings are written and the globals are updated.
                ' If Move throws, the Catch reports the error and leaves the settings file and
                ' globals as they were.
                System.IO.File.Move(gvCurrentDatabase, FilePath & FileName)
                WritePath(FilePath, FileName)
                gvCurrentFolder = FilePath
                gvDatabaseName = FileName
                gvCurrentDatabase = gvCurrentFolder & gvDatabaseName
                SetPath = True
            Else
                MsgBox("Unable to complete request!" & Chr(13) & _
                   "Check selected path/name.", , gvMsgHeader)
                SetPath = False
            End If

        Catch ex As Exception
            SetPath = False
            MsgBox(ex.Message, , gvMsgHeader)
        End Try

    End Function

    ''' <summary>
    ''' Returns the same \Windows\ path that WriteVersion and GetVersion use.
    ''' </summary>
    Public Shared Function GetFileName() As String
        Dim fileAll As String

        fileAll = "\Windows\" & filename
        GetFileName = fileAll
    End Function

End Class
