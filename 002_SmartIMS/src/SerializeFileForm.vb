' Holds a DataSet through a read/write property that simply gets and sets one private field, with
' no checks.
Imports System.Data.SqlClient
Imports System.Xml.Serialization

Public Class SerializeFileForm

    Private FRemoteDataset As DataSet
    Public Property RemoteDataset() As DataSet
        Get
            Return FRemoteDataset
        End Get
        Set(ByVal value As DataSet)
            FRemoteDataset = value
        End Set
    End Property

End Class
