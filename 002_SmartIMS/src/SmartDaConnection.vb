' Keeps connection settings in two DataTables and moves them between those tables and an XML
' settings file. The constructor builds both table schemas and loads the file named by
' DaConnectionFile. LoadConnectionSettings can reload that file later: it clears both tables,
' fills ConnectionMaster with one row from the children of Connections, and fills ConnectionDetail
' with one row per Definition element. CreateXML goes the other way: given a DataSet holding
' tables with those same names, it writes the master row and each non-deleted detail row to a
' fixed file beside the executable.
Imports System.Data
Imports System.IO
Imports System.Text
Imports System.Xml

Public Class SmartDaConnection
    ''' <summary>
    ''' After each load this table holds one row: the pool settings read from the Connections
    ''' element.
    ''' </summary>
    Private FDtMaster As DataTable
    ''' <summary>
    ''' Holds one row per Definition element, in document order.
    ''' </summary>
    Private FDtConnection As DataTable
    Private FDaConnectionFile As String

    Public Property DaConnectionFile() As String
        Get
            Return FDaConnectionFile
        End Get
        Set(ByVal Value As String)
            FDaConnectionFile = Value
        End Set
    End Property

    Public Property DtMaster() As DataTable
        Get
            Return FDtMaster
        End Get
        Set(ByVal Value As DataTable)
            FDtMaster = Value
        End Set
    End Property

    Public Property DtConnection() As DataTable
        Get
            Return FDtConnection
        End Get
        Set(ByVal Value As DataTable)
            FDtConnection = Value
        End Set
    End Property

    ''' <summary>
    ''' The schemas must exist before LoadConnectionSettings runs, because the loaders assign values
    ''' by column name; a missing or malformed file makes the load, and so construction, throw.
    ''' </summary>
    Public Sub New(ByVal strDaConFile As String)
        MyBase.New()

        DtMaster = New DataTable("ConnectionMaster")
        DtConnection = New DataTable("ConnectionDetail")

        With DtMaster
            .Columns.Add("PoolingEnabled", GetType(System.String))
            .Columns.Add("PoolingBehavior", GetType(System.String))
            .Columns.Add("MaxPoolSize", GetType(System.Int32))
            .Columns.Add("WaitIntervalSeconds", GetType(System.Int32))
            .Columns.Add("PoolTimeoutSeconds", GetType(System.Int32))
        End With

        With DtConnection
            .Columns.Add("Name", GetType(System.String))
            .Columns.Add("ConnectionString", GetType(System.String))
            .Columns.Add("Default", GetType(System.String))
            .Columns.Add("Description", GetType(System.String))
            .Columns.Add("ConnectionType", GetType(System.String))
        End With

        DaConnectionFile = strDaConFile

        LoadConnectionSettings()
    End Sub

    ''' <summary>
    ''' Clearing first keeps a reload from appending duplicate rows. The file is read twice, once by
    ''' each loader, and each parses it on its own.
    ''' </summary>
    Public Sub LoadConnectionSettings()
        DtMaster.Rows.Clear()
        DtConnection.Rows.Clear()

        LoadMaster()
        LoadDetail()
    End Sub

    Private Sub LoadMaster()
        Dim XMLDoc As XmlDocument
        Dim nodelist As XmlNodeList
        Dim objNode As XmlNodeList
        Dim xmlNode As XmlNode
        Dim bFirstOption As Boolean

        XMLDoc = New XmlDocument
        ' With no resolver, external DTDs and entities referenced by the file are not fetched
        ' while loading.
        XMLDoc.XmlResolver = Nothing

        XMLDoc.Load(DaConnectionFile)

        ' Every Connections element anywhere in the document is visited, so if there are several,
        ' a later element's values overwrite an earlier one's in the single row.
        nodelist = XMLDoc.GetElementsByTagName("Connections")

        Dim drMaster As DataRow
        ' The single row is built and added even when no Connections element is found; in that
        ' case all five columns stay DBNull.
        drMaster = DtMaster.NewRow

        For Each parentNode As XmlNode In nodelist
            'get the child nodes
            objNode = parentNode.ChildNodes

            bFirstOption = True
            'read the childnodes inside a loop from the ObjNode collection
            For Each xmlNode In objNode
                If bFirstOption Then
                    bFirstOption = False
                End If
                ' Only these five children are copied; Definitions and any other element under
                ' Connections are skipped. Text put into the Int32 columns must convert to a
                ' number or the setter throws; an empty element reads as no value.
                If xmlNode.Name.Equals("PoolingEnabled") Or xmlNode.Name.Equals("PoolingBehavior") Or xmlNode.Name.Equals("MaxPoolSize") Or xmlNode.Name.Equals("WaitIntervalSeconds") Or xmlNode.Name.Equals("PoolTimeoutSeconds") Then
                    drMaster.Item(xmlNode.Name) = If(xmlNode.InnerText = "", CObj(DBNull.Value), xmlNode.InnerText)
                End If
            Next
        Next

        DtMaster.Rows.Add(drMaster)
    End Sub

    Private Sub LoadDetail()
        Dim XMLDoc As XmlDocument
        Dim nodelist As XmlNodeList
        Dim objNode As XmlNodeList
        Dim xmlNode As XmlNode
        Dim bFirstOption As Boolean

        XMLDoc = New XmlDocument
        XMLDoc.XmlResolver = Nothing

        XMLDoc.Load(DaConnectionFile)

        ' Matches the elements that CreateXML writes under Definitions; each one becomes one row.
        nodelist = XMLDoc.GetElementsByTagName("Definition")

        For Each parentNode As XmlNode In nodelist
            'get the child nodes
            objNode = parentNode.ChildNodes

            bFirstOption = True

            Dim drConnection As DataRow
            drConnection = DtConnection.NewRow

            'read the childnodes inside a loop from the ObjNode collection
            For Each xmlNode In objNode
                If bFirstOption Then
                    bFirstOption = False
                End If
                ' Each child element name must match a ConnectionDetail column or the indexer
                ' throws and the rest of the load stops. A repeated child overwrites the earlier
                ' value, and empty text is stored as an empty string, not DBNull.
                drConnection.Item(xmlNode.Name) = xmlNode.InnerText
            Next

            DtConnection.Rows.Add(drConnection)
        Next
    End Sub

    ''' <summary>
    ''' Takes the tables by name, so dsData must contain ConnectionDetail and a ConnectionMaster
    ''' with at least one row; only row 0 is written. The output path comes from the application
    ''' folder and assembly name, not from any instance's DaConnectionFile.
    ''' </summary>
    Public Shared Sub CreateXML(ByVal dsData As DataSet)
        Dim strFile As String = String.Format("{0}\{1}{2}", My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName, ".daConnections")
        Dim oXmlWriter As XmlTextWriter = Nothing
        Dim mem As New MemoryStream()
        Dim bArray As Byte() = Nothing

        Try
            ' The document is built in memory first, so the file is written only after the whole
            ' XML has been produced; an exception here propagates before the file is touched.
            oXmlWriter = New XmlTextWriter(mem, Encoding.UTF8)
            oXmlWriter.Formatting = Formatting.Indented
            oXmlWriter.Indentation = 4
            oXmlWriter.WriteStartDocument()
            oXmlWriter.WriteComment(String.Format("Last modified : {0}", Now.ToString))
            oXmlWriter.WriteStartElement("Connections")

            ' DBNull values format as empty text, so an empty element is written here, and
            ' LoadMaster reads it back as DBNull, keeping the round trip intact.
            oXmlWriter.WriteElementString("PoolingEnabled", dsData.Tables("ConnectionMaster").Rows(0).Item("PoolingEnabled").ToString)
            oXmlWriter.WriteElementString("PoolingBehavior", dsData.Tables("ConnectionMaster").Rows(0).Item("PoolingBehavior").ToString)
            oXmlWriter.WriteElementString("MaxPoolSize", dsData.Tables("ConnectionMaster").Rows(0).Item("MaxPoolSize").ToString)
            oXmlWriter.WriteElementString("WaitIntervalSeconds", dsData.Tables("ConnectionMaster").Rows(0).Item("WaitIntervalSeconds").ToString)
            oXmlWriter.WriteElementString("PoolTimeoutSeconds", dsData.Tables("ConnectionMaster").Rows(0).Item("PoolTimeoutSeconds").ToString)

            oXmlWriter.WriteStartElement("Definitions")

            For Each dr As DataRow In dsData.Tables("ConnectionDetail").Rows
                ' Deleted rows are skipped because reading their current values would throw; added
                ' and modified rows are written with their current values.
                If dr.RowState <> DataRowState.Deleted Then
                    oXmlWriter.WriteStartElement("Definition")
                    oXmlWriter.WriteElementString("Name", dr("Name").ToString)
                    oXmlWriter.WriteElementString("ConnectionString", dr("ConnectionString").ToString)
                    oXmlWriter.WriteElementString("Default", dr("Default").ToString)
                    oXmlWriter.WriteElementString("Description", dr("Description").ToString)
                    oXmlWriter.WriteElementString("ConnectionType", dr("ConnectionType").ToString)
                    oXmlWriter.WriteEndElement()    'Definition
                End If
            Next

            oXmlWriter.WriteEndElement()    'Definitions
            oXmlWriter.WriteEndElement()    'Connections
            oXmlWriter.Flush()

            ' The bytes are taken before the Finally block's Close, which also closes the memory
            ' stream.
            bArray = mem.ToArray()
        Finally
            oXmlWriter.Close()
            oXmlWriter = Nothing
        End Try

        File.WriteAllBytes(strFile, bArray)

        Try
            Dim strDaConnectionPath As String = String.Format("{0}\{1}{2}", My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName, ".daConnections")
            Dim strDaConnection As String
            strDaConnection = My.Computer.FileSystem.ReadAllText(strDaConnectionPath)
            ' Strips empty credential pairs from the saved connection strings. For example,
            ' Server=A;UserID=;Password=;Database=B becomes Server=A;Database=B, and the file is
            ' rewritten in place.
            strDaConnection = strDaConnection.Replace("UserID=;Password=;", "")
            My.Computer.FileSystem.WriteAllText(strDaConnectionPath, strDaConnection, False)
        Catch ex As Exception
            ' Failures of this cleanup pass are shown to the user rather than thrown, and the file
            ' from the first write stays as it was.
            ServerMessageBox.Show(ex.Message, "Save Connection", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        End Try
    End Sub

End Class
