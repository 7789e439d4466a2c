' Keeps database connection settings in two in-memory tables loaded from an XML file, and writes
' edited settings back to that file. The constructor builds both table schemas, records the file
' path and calls LoadConnectionSettings, which clears the tables and then has LoadMaster and
' LoadDetail each parse the file on their own. DtMaster holds one row of pooling values taken from
' the Connections element. DtConnection holds one row per Definition element. CreateXML is shared
' and works from a caller's DataSet, so it needs tables named ConnectionMaster and
' ConnectionDetail with these same column names.
Imports DevExpress.XtraEditors.Mask
Imports System.Data.SqlClient
Imports System.Xml

Public Class SmartDaConnection
    Private FDtMaster As DataTable
    Private FDtConnection As DataTable
    ''' <summary>
    ''' Get or Set destination file path
    ''' </summary>
    Public Property DaConnectionFile() As String
        Get
            Return FDaConnectionFile
        End Get
        Set(ByVal Value As String)
            FDaConnectionFile = Value
        End Set
    End Property
    Private FDaConnectionFile As String

    ''' <summary>
    ''' DtMaster is a DataTable to store Connection properties global for all entries
    ''' </summary>
    Public Property DtMaster() As DataTable
        Get
            Return FDtMaster
        End Get
        Set(ByVal Value As DataTable)
            FDtMaster = Value
        End Set
    End Property

    ''' <summary>
    ''' DtConnection is a DataTable to store Database connections
    ''' </summary>
    Public Property DtConnection() As DataTable
        Get
            Return FDtConnection
        End Get
        Set(ByVal Value As DataTable)
            FDtConnection = Value
        End Set
    End Property

    ''' <summary>
    ''' Constructor for this class
    ''' </summary>
    Public Sub New(strDaConFile As String)
        ' The table names here match the names CreateXML looks up, so a DataSet holding these two
        ' tables can be passed straight back to it for saving.
        DtMaster = New DataTable("ConnectionMaster")
        DtConnection = New DataTable("ConnectionDetail")
        With DtMaster
            .Columns.Add("PoolingEnabled", GetType(String))
            .Columns.Add("PoolingBehavior", GetType(String))
            ' The three Integer columns get their values as element text in LoadMaster, so text
            ' that cannot convert to an integer fails when it is assigned.
            .Columns.Add("MaxPoolSize", GetType(Integer))
            .Columns.Add("WaitIntervalSeconds", GetType(Integer))
            .Columns.Add("PoolTimeoutSeconds", GetType(Integer))
        End With

        With DtConnection
            .Columns.Add("Name", GetType(String))
            .Columns.Add("ConnectionString", GetType(String))
            .Columns.Add("Default", GetType(String))
            .Columns.Add("Description", GetType(String))
            .Columns.Add("ConnectionType", GetType(String))
        End With
        ' The path is set before the load because LoadMaster and LoadDetail both read it, and the
        ' constructor throws if the file cannot be loaded or parsed.
        DaConnectionFile = strDaConFile
        LoadConnectionSettings()
    End Sub

    ''' <summary>
    ''' Clearing both tables first makes a reload replace the rows rather than append to them, so it
    ''' can be called again after the file changes.
    ''' </summary>
    Public Sub LoadConnectionSettings()
        DtMaster.Rows.Clear()
        DtConnection.Rows.Clear()
        LoadMaster()
        LoadDetail()
    End Sub
    Private Sub LoadMaster()
        Dim doc As New XmlDocument
        ' With no resolver set, the parser does not fetch external resources named in the file.
        doc.XmlResolver = Nothing
        doc.Load(DaConnectionFile)
        Dim sets As XmlNodeList = doc.GetElementsByTagName("Connections")
        ' One row is shared by every Connections element, so if the file has several, a later
        ' element's value overwrites an earlier one for the same column.
        Dim upd As DataRow = DtMaster.NewRow
        For Each setElement As XmlNode In sets
            Dim values As XmlNodeList = setElement.ChildNodes
            Dim criticalWriteException As Boolean = True
            For Each xvar As XmlNode In values
                If criticalWriteException Then
                    criticalWriteException = False
                End If
                ' Only the five pooling names are copied, so other children of Connections, such
                ' as the Definitions block, are skipped here and left to LoadDetail.
                If xvar.Name.Equals("PoolingEnabled") Or _
                xvar.Name.Equals("PoolingBehavior") Or _
                xvar.Name.Equals("MaxPoolSize") Or _
                xvar.Name.Equals("WaitIntervalSeconds") Or _
                xvar.Name.Equals("PoolTimeoutSeconds") Then
                    upd(xvar.Name) = xvar.InnerText
                End If
            Next
        Next
        ' The row is added even when no Connections element is found, so DtMaster always ends with
        ' exactly one row, which may hold only DBNull values.
        DtMaster.Rows.Add(upd)
    End Sub
    Private Sub LoadDetail()
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(DaConnectionFile)
        Dim dsDefinitions As XmlNodeList = doc.GetElementsByTagName("Definition")
        For Each dsElement As XmlNode In dsDefinitions
            Dim values As XmlNodeList = dsElement.ChildNodes
            Dim criticalWriteException As Boolean = True
            Dim upd As DataRow = DtConnection.NewRow
            For Each xvar As XmlNode In values
                If criticalWriteException Then
                    criticalWriteException = False
                End If
                ' Each child element name is used as the column name, so an element other than the
                ' five detail columns makes this assignment throw.
                upd(xvar.Name) = xvar.InnerText
            Next
            DtConnection.Rows.Add(upd)
        Next
    End Sub

    Public Shared Sub CreateXML(dsData As DataSet)
        ' The output path is derived from the running application and ignores any instance's
        ' DaConnectionFile, for example a folder C:\App and assembly SmartIMS give
        ' C:\App\SmartIMS.daConnections.
        Dim stFilepath As String = String.Format("{0}\{1}{2}", My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName, ".daConnections")
        Dim xmlTextWriter As XmlTextWriter = Nothing

        Try
            ' Writing to a .tmp file first means the real file is only replaced by the move below,
            ' after the writer has finished and closed.
            xmlTextWriter = New XmlTextWriter(stFilepath & ".tmp", System.Text.Encoding.UTF8)
            xmlTextWriter.Formatting = Formatting.Indented
            xmlTextWriter.Indentation = 4

            xmlTextWriter.WriteStartDocument()
            xmlTextWriter.WriteComment(String.Format("Last modified : {0}", Now.ToString))

            xmlTextWriter.WriteStartElement("Connections")
            ' Row 0 of ConnectionMaster must exist, otherwise indexing it throws before the file
            ' is finished.
            xmlTextWriter.WriteElementString("PoolingEnabled", dsData.Tables("ConnectionMaster").Rows(0)("PoolingEnabled").ToString)
            xmlTextWriter.WriteElementString("PoolingBehavior", dsData.Tables("ConnectionMaster").Rows(0)("PoolingBehavior").ToString)
            xmlTextWriter.WriteElementString("MaxPoolSize", dsData.Tables("ConnectionMaster").Rows(0)("MaxPoolSize").ToString)
            xmlTextWriter.WriteElementString("WaitIntervalSeconds", dsData.Tables("ConnectionMaster").Rows(0)("WaitIntervalSeconds").ToString)
            xmlTextWriter.WriteElementString("PoolTimeoutSeconds", dsData.Tables("ConnectionMaster").Rows(0)("PoolTimeoutSeconds").ToString)

            xmlTextWriter.WriteStartElement("Definitions")
            For Each dr As DataRow In dsData.Tables("ConnectionDetail").Rows()
                ' Rows marked for deletion are skipped, since reading a column from a deleted row
                ' throws.
                If dr.RowState = DataRowState.Deleted Then Continue For
                xmlTextWriter.WriteStartElement("Definition")
                xmlTextWriter.WriteElementString("Name", dr("Name").ToString)
                xmlTextWriter.WriteElementString("ConnectionString", dr("ConnectionString").ToString)
                xmlTextWriter.WriteElementString("Default", dr("Default").ToString)
                xmlTextWriter.WriteElementString("Description", dr("Description").ToString)
                xmlTextWriter.WriteElementString("ConnectionType", dr("ConnectionType").ToString)
                xmlTextWriter.WriteEndElement()
            Next
            xmlTextWriter.WriteEndElement()

            xmlTextWriter.WriteEndElement()

            xmlTextWriter.Flush()
        Finally
            If xmlTextWriter IsNot Nothing Then xmlTextWriter.Close()
            xmlTextWriter = Nothing
        End Try
        ' This move runs only if the write succeeded; an exception in the Try above leaves the old
        ' file in place and skips the cleanup step below.
        My.Computer.FileSystem.MoveFile(stFilepath & ".tmp", stFilepath, True)

        Try
            Dim stPath As String, FileString As String
            stPath = String.Format("{0}\{1}{2}", My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName, ".daConnections")
            FileString = My.Computer.FileSystem.ReadAllText(stPath)
            ' Every occurrence of this exact text is removed from the saved file, including inside
            ' connection strings, and any error in this step is shown to the user rather than
            ' thrown.
            FileString = FileString.Replace("UserID=;Password=;", "")
            My.Computer.FileSystem.WriteAllText(stPath, FileString, False)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Save Connection", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
End Class
