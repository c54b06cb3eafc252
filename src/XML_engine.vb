' Keeps program settings in one XML file whose path is fixed at construction, and reads, edits and
' appends to it. Create_XML must run first, to write the file with header comments and an empty
' Flatdata root. Insert_Database and Insert_Operation then each append a comment and a settings
' section under that root. Read_data and Update_data find the first root child whose name matches,
' ignoring case. Each method loads the file anew, and methods that change it save it back, so no
' document is held between calls. Results are 1 for success, 0 for a missing file or empty
' argument, and -1 for any runtime error.
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath


Public Class XML_engine
    ''' <summary>
    ''' File path shared by every method; only the constructor sets it, and nothing checks it until
    ''' a method runs.
    ''' </summary>
    Dim mXMLfile As String = ""

   

    Public Sub New(ByVal xml_file As String)
        mXMLfile = xml_file
    End Sub


    ''' <summary>
    ''' Copies the inner text of each child of the first matching section into ElementVal, in
    ''' document order. If no section matches, ElementVal is left as it was and the result is still
    ''' 1.
    ''' </summary>
    Public Function Read_data(ByVal NodeRead As String, ByRef ElementVal() As String) As Integer
        On Error GoTo returnErr
        If Not (System.IO.File.Exists(mXMLfile)) Or (NodeRead = "") Then
            Return 0
        End If
        Dim xmldoc As New Xml.XmlDocument
        ' Without a resolver, Load does not fetch external DTDs or entities named in the file.
        xmldoc.XmlResolver = Nothing
        Dim xmldocnode As XmlNode
        Dim xmldocnode2 As XmlNode

        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim bStop As Boolean = False

        xmldoc.Load(mXMLfile)

        ' Root children include the comment nodes written by the insert methods; their LocalName
        ' is "#comment", so they are stepped over.
        While i < xmldoc.DocumentElement.ChildNodes.Count

            xmldocnode = xmldoc.DocumentElement.ChildNodes.Item(i)

            ' bStop, together with the Exit below, makes only the first matching section count
            ' when the same name appears more than once.
            If xmldocnode.LocalName.ToLower = NodeRead.ToLower And Not bStop Then

                bStop = True
                ' ReDim takes an upper bound, so the array gets one slot more than there are
                ' children. For example, a Database section has five children, so slots 0 to 4 get
                ' DBpath through TblCreate and slot 5 stays Nothing.
                ReDim ElementVal(xmldocnode.ChildNodes.Count)

                While j < xmldocnode.ChildNodes.Count

                    xmldocnode2 = xmldocnode.ChildNodes.Item(j)
                    ElementVal(j) = xmldocnode2.InnerText

                    j += 1
                End While


            End If

            If bStop = True Then

                Exit While

            End If

            i += 1
        End While

returnol:

        xmldocnode = Nothing
        xmldocnode2 = Nothing
        xmldoc = Nothing
        Return 1

returnErr:

        Return -1


    End Function

    ''' <summary>
    ''' Sets the text of the first child named ElementUpdate, ignoring case, inside the first
    ''' section named NodeUpdate. The search stops at the first hit.
    ''' </summary>
    Public Function Update_data(ByVal NodeUpdate As String, ByVal ElementUpdate As String, ByVal mNewVal As String) As Integer
        On Error GoTo returnErr
        If Not (System.IO.File.Exists(mXMLfile)) Or (NodeUpdate = "") Or (ElementUpdate = "") Then
            Return 0
        End If
        Dim xmldoc As New Xml.XmlDocument
        xmldoc.XmlResolver = Nothing
        Dim xmldocnode As XmlNode
        Dim xmldocnode2 As XmlNode

        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim bStop As Boolean = False

        xmldoc.Load(mXMLfile)

        While i < xmldoc.DocumentElement.ChildNodes.Count

            xmldocnode = xmldoc.DocumentElement.ChildNodes.Item(i)

            If xmldocnode.LocalName.ToLower = NodeUpdate.ToLower Then

                While j < xmldocnode.ChildNodes.Count

                    xmldocnode2 = xmldocnode.ChildNodes.Item(j)

                    If (Not (bStop)) And (xmldocnode2.LocalName.ToLower = ElementUpdate.ToLower) Then

                        ' The indexer looks up a child element by its exact name, so the element's
                        ' stored spelling is used rather than the caller's casing.
                        xmldocnode(xmldocnode2.LocalName).InnerText = mNewVal

                        bStop = True
                        Exit While

                    End If
                    j += 1
                End While

            End If

            If bStop = True Then

                Exit While

            End If

            i += 1
        End While

        ' The file is rewritten even when no element matched.
        xmldoc.Save(mXMLfile)
returnol:

        xmldocnode = Nothing
        xmldocnode2 = Nothing
        xmldoc = Nothing
        Return 1

returnErr:

        Return -1


    End Function

    ''' <summary>
    ''' Writes a fresh settings file. It returns 2 and leaves the file untouched if one already
    ''' exists, so calling it again does not wipe saved settings.
    ''' </summary>
    Public Function Create_XML() As Integer
        On Error GoTo returnErr

        Dim textWriterSetting As System.Xml.XmlWriterSettings = New System.Xml.XmlWriterSettings()
        textWriterSetting.Indent = True
        textWriterSetting.NewLineOnAttributes = True


        Dim i As Integer = 0

        If File.Exists(mXMLfile) Then
            Return 2
        End If

        Using textWriter As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(mXMLfile, textWriterSetting)
            textWriter.WriteComment("CSV to Access converter Flatdata version 1.56D")
            ' DateString and TimeOfDay give the current date and time, so the comment records when
            ' the file was made.
            textWriter.WriteComment("Created on " & DateString & " " & CStr(TimeOfDay) & "   Website:    Email: ")
            textWriter.WriteComment("Copyright (c) 2008 by Sample Devworks.")
            textWriter.WriteStartElement("Flatdata")
            textWriter.WriteEndElement()
        End Using

        textWriterSetting = Nothing

returnol:

        Return 1

returnErr:

        Return -1


    End Function
    ''' <summary>
    ''' Appends a Database section after any existing content. It does not look for an earlier
    ''' section, so repeated calls add duplicates, and Read_data and Update_data see only the first
    ''' one. The booleans are stored as "1" or "0". Read_data returns the children in append order,
    ''' so index 3 holds DBcreate.
    ''' </summary>
    Public Function Insert_Database(ByVal DBpath As String, ByVal Tablename As String, ByVal Tablecolumns As String, ByVal Auto_DBcreate As Boolean, ByVal Tablecol_create As Boolean) As Integer
        On Error GoTo returnErr

        Dim mElement As XmlElement
        Dim m_object_path As XmlElement
        Dim m_object_table As XmlElement
        Dim m_object_col As XmlElement
        Dim m_object_dbc As XmlElement
        Dim m_object_tblcreate As XmlElement
        Dim m_comment As XmlComment

        If File.Exists(mXMLfile) = False Then
            Return 0
        End If

        Dim xdoc As New Xml.XmlDocument
        xdoc.XmlResolver = Nothing

        xdoc.Load(mXMLfile)

        mElement = xdoc.CreateElement("Database")

        m_object_path = xdoc.CreateElement("DBpath")
        m_object_table = xdoc.CreateElement("Tablename")
        m_object_col = xdoc.CreateElement("TblColName")
        m_object_dbc = xdoc.CreateElement("DBcreate")
        m_object_tblcreate = xdoc.CreateElement("TblCreate")

        m_comment = xdoc.CreateComment("************ database setting ****************")

        m_object_path.InnerText = DBpath
        m_object_table.InnerText = Tablename
        m_object_col.InnerText = Tablecolumns

        If Auto_DBcreate = True Then
            m_object_dbc.InnerText = "1"
        Else
            m_object_dbc.InnerText = "0"
        End If

        If Tablecol_create = True Then
            m_object_tblcreate.InnerText = "1"
        Else
            m_object_tblcreate.InnerText = "0"
        End If

        mElement.AppendChild(m_object_path)
        mElement.AppendChild(m_object_table)
        mElement.AppendChild(m_object_col)
        mElement.AppendChild(m_object_dbc)
        mElement.AppendChild(m_object_tblcreate)
        ' The comment is appended before the section, so in the file it sits directly above it.
        xdoc.DocumentElement.AppendChild(m_comment)
        xdoc.DocumentElement.AppendChild(mElement)

        xdoc.Save(mXMLfile)

returnol:

        mElement = Nothing
        m_object_path = Nothing
        m_object_table = Nothing
        m_object_col = Nothing
        m_object_tblcreate = Nothing
        m_object_dbc = Nothing

        xdoc = Nothing

        Return 1

returnErr:
        xdoc = Nothing
        Return -1
    End Function

    ''' <summary>
    ''' Appends an Operation section whose children, in order, are CSVpath, Backupfolder, CSVoption
    ''' and TblCSV. CSVoption holds the integer as decimal text, for example 2 becomes "2". When
    ''' CSVCol is omitted, TblCSV is written empty.
    ''' </summary>
    Public Function Insert_Operation(ByVal CSVpath As String, ByVal Backuppath As String, ByVal CSVAfterImportOption As Integer, Optional ByVal CSVCol As String = "") As Integer
        On Error GoTo returnErr

        Dim mElement As XmlElement
        Dim m_object_path As XmlElement
        Dim m_object_backup As XmlElement
        Dim m_object_csvoption As XmlElement
        Dim m_object_tblCSVcol As XmlElement
        Dim m_comment As XmlComment

        If File.Exists(mXMLfile) = False Then
            Return 0
        End If

        Dim xdoc As New Xml.XmlDocument
        xdoc.XmlResolver = Nothing

        xdoc.Load(mXMLfile)

        mElement = xdoc.CreateElement("Operation")

        m_object_path = xdoc.CreateElement("CSVpath")
        m_object_backup = xdoc.CreateElement("Backupfolder")
        m_object_csvoption = xdoc.CreateElement("CSVoption")
        m_object_tblCSVcol = xdoc.CreateElement("TblCSV")
        m_comment = xdoc.CreateComment("************ operation setting ****************")


        m_object_path.InnerText = CSVpath
        m_object_backup.InnerText = Backuppath
        m_object_csvoption.InnerText = CStr(CSVAfterImportOption)
        m_object_tblCSVcol.InnerText = CSVCol


        mElement.AppendChild(m_object_path)
        mElement.AppendChild(m_object_backup)
        mElement.AppendChild(m_object_csvoption)
        mElement.AppendChild(m_object_tblCSVcol)
        xdoc.DocumentElement.AppendChild(m_comment)
        xdoc.DocumentElement.AppendChild(mElement)

        xdoc.Save(mXMLfile)

returnol:

        mElement = Nothing
        m_object_path = Nothing
        m_object_csvoption = Nothing

        xdoc = Nothing

        Return 1

returnErr:

        xdoc = Nothing

        Return -1
    End Function

End Class
