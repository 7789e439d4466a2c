' Shared helpers for a DevExpress Windows Forms client. They open, focus and arrange MDI child
' forms, create forms from a type name by reflection, and copy DataTable column names into
' captions. They also save and restore grid, card and layout view layouts as byte arrays, and
' gzip-compress bytes. The helpers keep no state; each call works only on the forms, views or data
' passed in.
Imports System.IO
Imports System.Reflection
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Layout

Public Class SmartLib
    ''' <summary>
    ''' Reparents and shows the given form without checking whether another instance is already
    ''' open.
    ''' </summary>
    Public Shared Sub CallMDI(ByVal fParentForm As DevExpress.XtraEditors.XtraForm, ByVal fChildForm As DevExpress.XtraEditors.XtraForm)
        fChildForm.MdiParent = fParentForm
        fChildForm.Show()
    End Sub

    ''' <summary>
    ''' Looks up open children by Name first, so a second call with the same name focuses the
    ''' existing form instead of creating another.
    ''' </summary>
    Public Shared Sub CallMDI(ByVal fParentForm As DevExpress.XtraEditors.XtraForm, ByVal strFormName As String)
        Try
            ' Every MDI child must be an XtraForm, since the loop variable's type makes each
            ' element be cast.
            For Each clsForm As DevExpress.XtraEditors.XtraForm In fParentForm.MdiChildren
                'Check if form is already active, if active, focus it, instead of loading form. 
                If clsForm.Name.Equals(strFormName) Then
                    clsForm.Focus()
                    Exit Sub
                End If
            Next

            If True Then
                Dim clsForm As DevExpress.XtraEditors.XtraForm
                ' The type name is prefixed with SmartIMS., so strFormName is a class name inside
                ' that namespace. CreateInstance returns Nothing for an unknown type, and the next
                ' line then throws the NullReferenceException handled below. A type that is not an
                ' XtraForm fails the assignment and reaches the general handler.
                clsForm = Assembly.GetExecutingAssembly().CreateInstance("SmartIMS." & strFormName, True)
                clsForm.MdiParent = fParentForm
                clsForm.Show()
            End If

        Catch e As System.NullReferenceException
            ServerMessageBox.Show("Invalid Form name. Please note that Form names are case sensitive.", "Form not found", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        Catch ex As Exception
            ' if exception thrown, display message.
            ServerMessageBox.Show(ex.ToString, "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' MdiChildren returns a copy of the child list, so closing forms inside the loop does not
    ''' disturb the iteration.
    ''' </summary>
    Public Shared Sub CloseAllMDI(ByVal fParentForm As DevExpress.XtraEditors.XtraForm)
        Dim clsForm As DevExpress.XtraEditors.XtraForm
        With fParentForm
            For Each clsForm In .MdiChildren
                clsForm.Close()
            Next
        End With
    End Sub

    Public Shared Sub MinimizeAllMDI(ByVal fParentForm As DevExpress.XtraEditors.XtraForm)
        Dim clsForm As DevExpress.XtraEditors.XtraForm
        With fParentForm
            For Each clsForm In .MdiChildren
                clsForm.WindowState = FormWindowState.Minimized
            Next
        End With
    End Sub

    Public Shared Sub MaximizeAllMDI(ByVal fParentForm As DevExpress.XtraEditors.XtraForm)
        Dim clsForm As DevExpress.XtraEditors.XtraForm
        With fParentForm
            For Each clsForm In .MdiChildren
                clsForm.WindowState = FormWindowState.Maximized
            Next
        End With
    End Sub

    Public Shared Sub RestoreAllMDI(ByVal fParentForm As DevExpress.XtraEditors.XtraForm)
        Dim clsForm As DevExpress.XtraEditors.XtraForm
        With fParentForm
            For Each clsForm In .MdiChildren
                clsForm.WindowState = FormWindowState.Normal
            Next
        End With
    End Sub

    ''' <summary>
    ''' Unlike CallMDI, no namespace is prepended, so strFormName must be the full type name. The
    ''' form is modal, and this call returns only after it closes.
    ''' </summary>
    Public Shared Sub CallFormAsDialog(ByVal strFormName As String)
        Try
            Dim clsForm As DevExpress.XtraEditors.XtraForm
            clsForm = Assembly.GetExecutingAssembly().CreateInstance(strFormName, True)
            clsForm.ShowDialog()
        Catch e As System.NullReferenceException
            ServerMessageBox.Show("Invalid Form name. Please note that Form names are case sensitive.", "Form not found", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        Catch ex As Exception
            ' if exception thrown, display message.
            ServerMessageBox.Show(ex.ToString, "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Public Shared Sub DBMakeDataTableCaptionAsColumn(ByRef dt As DataTable)
        For Each DbColumn As DataColumn In dt.Columns
            dt.Columns(DbColumn.ColumnName).Caption = DbColumn.ColumnName
        Next
    End Sub

    ''' <summary>
    ''' The view must already have a column named after every column of the DataTable.
    ''' </summary>
    Public Shared Sub DBMakeGridViewCaptionAsColumnName(ByRef gv As GridView, ByRef dt As DataTable)
        For Each DbColumn As DataColumn In dt.Columns
            gv.Columns(DbColumn.ColumnName).Caption = DbColumn.ColumnName
        Next
    End Sub

    ''' <summary>
    ''' The returned bytes are the input SetGridViewLayoutData expects; the card view and layout
    ''' view pairs below follow the same pattern.
    ''' </summary>
    Public Shared Function GetGridViewLayoutData(ByVal grdView As GridView) As Byte()
        Using stream As New MemoryStream()
            grdView.SaveLayoutToStream(stream)
            Return stream.ToArray()
        End Using
    End Function

    Public Shared Sub SetGridViewLayoutData(ByVal grdView As GridView, ByVal data As Byte())
        ' Nothing or an empty array leaves the current layout unchanged, so a missing saved layout
        ' is not an error.
        If data Is Nothing OrElse data.Length = 0 Then Exit Sub

        Using stream As New MemoryStream(data)
            Try
                grdView.RestoreLayoutFromStream(stream)
            Catch ex As Exception
                ' Any restore failure is rethrown with a fixed message, keeping the original
                ' exception as InnerException.
                Throw New Exception("Wrong data format", ex)
            End Try
        End Using
    End Sub

    Public Shared Function GetCardViewLayoutData(ByVal crdView As CardView) As Byte()
        Using stream As New MemoryStream()
            crdView.SaveLayoutToStream(stream)
            Return stream.ToArray()
        End Using
    End Function

    Public Shared Sub SetCardViewLayoutData(ByVal crdView As CardView, ByVal data As Byte())
        If data Is Nothing OrElse data.Length = 0 Then Exit Sub

        Using stream As New MemoryStream(data)
            Try
                crdView.RestoreLayoutFromStream(stream)
            Catch ex As Exception
                Throw New Exception("Wrong data format", ex)
            End Try
        End Using
    End Sub

    Public Shared Function GetLayoutViewLayoutData(ByVal lyView As LayoutView) As Byte()
        Using stream As New MemoryStream()
            lyView.SaveLayoutToStream(stream)
            Return stream.ToArray()
        End Using
    End Function

    Public Shared Sub SetLayoutViewLayoutData(ByVal lyView As LayoutView, ByVal data As Byte())
        If data Is Nothing OrElse data.Length = 0 Then Exit Sub

        Using stream As New MemoryStream(data)
            Try
                lyView.RestoreLayoutFromStream(stream)
            Catch ex As Exception
                Throw New Exception("Wrong data format", ex)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The result is in gzip format; data must not be Nothing, since its Length is read.
    ''' </summary>
    Public Shared Function Compress(ByVal data() As Byte) As Byte()
        Using outStream As New MemoryStream()
            Using tinyStream As New System.IO.Compression.GZipStream(outStream, System.IO.Compression.CompressionMode.Compress)
                tinyStream.Write(data, 0, data.Length)
                ' Closing the gzip stream writes its final block and trailer into outStream;
                ' reading outStream before this would give truncated data. ToArray still works
                ' after the MemoryStream is closed.
                tinyStream.Close()
                Return outStream.ToArray()
            End Using
        End Using
    End Function
End Class
