' Part of the DevExpress WinForms stand-in: keeps the DataMember that designer code gives a
' BindingSource over a DataSet. The designer sets DataMember, then DataSource, and adds the
' DataSet's tables later, all inside BeginInit/EndInit. Mono's BindingSource clears a DataMember
' the DataSource does not hold yet even during init (.NET waits for EndInit), so the source would
' end up on the DataSet's DataViewManager. The controls that receive such a BindingSource during
' init note its DataMember and give it back once the BindingSource is initialized.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Namespace Utils
    Friend Module DesignerBindings
        Private ReadOnly FWatched As New ConditionalWeakTable(Of BindingSource, Object)

        Friend Sub Watch(source As Object)
            Dim bs = TryCast(source, BindingSource)
            If bs Is Nothing OrElse CType(bs, ISupportInitializeNotification).IsInitialized Then Return
            Dim found As Object = Nothing
            If FWatched.TryGetValue(bs, found) Then Return
            FWatched.Add(bs, Nothing)
            Dim member = bs.DataMember
            AddHandler bs.DataMemberChanged, Sub() If bs.DataMember <> "" Then member = bs.DataMember
            AddHandler CType(bs, ISupportInitializeNotification).Initialized,
                Sub() If bs.DataMember = "" AndAlso member <> "" Then bs.DataMember = member
        End Sub

        ''' <summary>Watches the BindingSources of the bindings added to a control's DataBindings.</summary>
        Friend Sub WatchBindings(control As Control)
            AddHandler control.DataBindings.CollectionChanged,
                Sub(sender, e) Watch(TryCast(e.Element, Binding)?.DataSource)
        End Sub
    End Module
End Namespace
