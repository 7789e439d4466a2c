' Static helpers for the Windows Forms UI: they open, focus and arrange MDI child forms, show
' forms as dialogs by type name, and set grid captions. They also save grid, card and layout view
' layouts to byte arrays and restore them, and GZip-compress byte arrays. Each method stands alone
' and keeps no state between calls.
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Base
Imports System.IO
Imports System.IO.Compression
Imports System.Reflection

Public Class SmartLib
    Public Shared Sub CallMDI(fParentForm As XtraForm, fChildForm As XtraForm)
        fChildForm.MdiParent = fParentForm
        fChildForm.Show()
    End Sub
    ''' <summary>
    ''' An open child whose Name equals the given text gets focus and no second copy is created;
    ''' otherwise a new form is created by reflection from this assembly.
    ''' </summary>
    Public Shared Sub CallMDI(fParentForm As XtraForm, strFormName As String)
        Try
            Dim fForm As XtraForm
            For Each fForm In fParentForm.MdiChildren
                If fForm.Name.Equals(strFormName) Then
                    fForm.Focus()
                    Exit Sub
                End If
            Next

            ' The SmartIMS. prefix is added to the name, and the type lookup ignores case; when no
            ' type matches, the result is Nothing, and the next line's NullReferenceException
            ' produces the Form not found message.
            Dim fNewForm As XtraForm = Assembly.GetExecutingAssembly.CreateInstance("SmartIMS." & strFormName, True)
            fNewForm.MdiParent = fParentForm
            fNewForm.Show()
        Catch ex As NullReferenceException
            MessageBox.Show("Invalid Form name. Please note that Form names are case sensitive.", "Form not found")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Public Shared Sub CloseAllMDI(fParentForm As XtraForm)
        Dim fForm As XtraForm
        For Each fForm In fParentForm.MdiChildren
            fForm.Close()
        Next
    End Sub
    Public Shared Sub MinimizeAllMDI(fParentForm As XtraForm)
        Dim fForm As XtraForm
        For Each fForm In fParentForm.MdiChildren
            fForm.WindowState = FormWindowState.Minimized
        Next
    End Sub
    Public Shared Sub MaximizeAllMDI(fParentForm As XtraForm)
        Dim fForm As XtraForm
        For Each fForm In fParentForm.MdiChildren
            fForm.WindowState = FormWindowState.Maximized
        Next
    End Sub
    Public Shared Sub RestoreAllMDI(fParentForm As XtraForm)
        Dim fForm As XtraForm
        For Each fForm In fParentForm.MdiChildren
            fForm.WindowState = FormWindowState.Normal
        Next
    End Sub
    Public Shared Sub CallFormAsDialog(strFormName As String)
        Try
            ' Unlike CallMDI, no namespace prefix is added, so the name passed in must already be
            ' the full type name.
            Dim fOpenDialog As XtraForm = Assembly.GetExecutingAssembly.CreateInstance(strFormName, True)
            fOpenDialog.ShowDialog()
        Catch ex As NullReferenceException
            MessageBox.Show("Invalid Form name. Please note that Form names are case sensitive.", "Form not found")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Public Shared Sub DBMakeDataTableCaptionAsColumn(ByRef dt As DataTable)
        For Each col As DataColumn In dt.Columns()
            ' Making the caption equal to the column name lets bound controls show the raw column
            ' names as headers.
            dt.Columns(col.ColumnName).Caption = col.ColumnName
        Next
    End Sub
    Public Shared Sub DBMakeGridViewCaptionAsColumnName(ByRef gv As GridView, ByRef dt As DataTable)
        For Each col As DataColumn In dt.Columns()
            ' Each table column is looked up on the view by name, so the view must already hold a
            ' column for every table column.
            gv.Columns(col.ColumnName).Caption = col.ColumnName
        Next
    End Sub

    ''' <summary>
    ''' The returned bytes can be given to SetGridViewLayoutData to restore the same layout later.
    ''' </summary>
    Public Shared Function GetGridViewLayoutData(grdView As GridView) As Byte()
        Using MemoryStream As MemoryStream = New MemoryStream()
            grdView.SaveLayoutToStream(MemoryStream)
            Return MemoryStream.ToArray()
        End Using
    End Function
    Public Shared Sub SetGridViewLayoutData(grdView As GridView, data As Byte())
        ' A null or empty array leaves the current layout unchanged and does not throw.
        If ((Not data Is Nothing) AndAlso (data.Length <> 0)) Then
            Using MemoryStream As MemoryStream = New MemoryStream(data)
                Try
                    grdView.RestoreLayoutFromStream(MemoryStream)
                Catch Exception As Exception
                    ' Any restore failure is rethrown as a Wrong data format exception with the
                    ' original kept as its inner exception.
                    Throw New Exception("Wrong data format", Exception)
                End Try
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Same round trip as the grid view pair, for card views.
    ''' </summary>
    Public Shared Function GetCardViewLayoutData(crdView As CardView) As Byte()
        Using MemoryStream As MemoryStream = New MemoryStream()
            crdView.SaveLayoutToStream(MemoryStream)
            Return MemoryStream.ToArray()
        End Using
    End Function
    Public Shared Sub SetCardViewLayoutData(crdView As CardView, data As Byte())
        If ((Not data Is Nothing) AndAlso (data.Length <> 0)) Then
            Using MemoryStream As MemoryStream = New MemoryStream(data)
                Try
                    crdView.RestoreLayoutFromStream(MemoryStream)
                Catch Exception As Exception
                    Throw New Exception("Wrong data format", Exception)
                End Try
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Same round trip as the grid view pair, for layout views.
    ''' </summary>
    Public Shared Function GetLayoutViewLayoutData(lyView As LayoutView) As Byte()
        Using MemoryStream As MemoryStream = New MemoryStream()
            lyView.SaveLayoutToStream(MemoryStream)
            Return MemoryStream.ToArray()
        End Using
    End Function
    Public Shared Sub SetLayoutViewLayoutData(lyView As LayoutView, data As Byte())
        If ((Not data Is Nothing) AndAlso (data.Length <> 0)) Then
            Using MemoryStream As MemoryStream = New MemoryStream(data)
                Try
                    lyView.RestoreLayoutFromStream(MemoryStream)
                Catch Exception As Exception
                    Throw New Exception("Wrong data format", Exception)
                End Try
            End Using
        End If
    End Sub

    Public Shared Function Compress(ByVal data() As Byte) As Byte()
        Using output As New IO.MemoryStream, zip As New System.IO.Compression.GZipStream(output, CompressionMode.Compress)
            zip.Write(data, 0, data.Length)
            ' Closing the GZip stream before reading the output writes its final compressed data,
            ' so ToArray returns a complete stream; reading first could return a truncated result.
            zip.Close()
            Return output.ToArray
        End Using
    End Function
End Class
