Public Class SmartDBInfo
    Private FConnectionString As String
    Private FInstanceName As String
    Private FDatabaseName As String
    Private FIsIntegratedSecurity As Boolean
    Private FUserName As String
    Private FPassword As String

    Public ReadOnly Property ConnectionString() As String
        Get
            Return FConnectionString
        End Get
    End Property

    Public ReadOnly Property InstanceName() As String
        Get
            Return FInstanceName
        End Get
    End Property

    Public ReadOnly Property DatabaseName() As String
        Get
            Return FDatabaseName
        End Get
    End Property

    Public ReadOnly Property IsIntegratedSecurity() As Boolean
        Get
            Return FIsIntegratedSecurity
        End Get
    End Property

    Public ReadOnly Property UserName() As String
        Get
            Return FUserName
        End Get
    End Property

    Public ReadOnly Property Password() As String
        Get
            Return FPassword
        End Get
    End Property

    Public ReadOnly Property DotnetFrameworkConnectionString() As String
        Get
            Dim lsResult As String = String.Empty
            If FIsIntegratedSecurity Then
                lsResult = String.Format("Server={0};Database={1};Trusted_Connection=True", InstanceName, DatabaseName)
            Else
                lsResult = String.Format("Server={0};Database={1};User Id={2};Password={3}", InstanceName, DatabaseName, UserName, Password)
            End If
            Return lsResult
        End Get
    End Property

    Public Sub New(ByVal paramConnectionString As String)
        FConnectionString = paramConnectionString
        Dim arrConnectionString As String() = paramConnectionString.Split(";"c)
        For Each ConnectionStringItem As String In arrConnectionString
            If ConnectionStringItem.Length > 0 Then
                Dim arrConnectionStringItem As String() = ConnectionStringItem.Split("="c)
                Dim lsItemName As String = arrConnectionStringItem(0).ToLower()
                Dim lsItemValue As String = arrConnectionStringItem(1)
                If arrConnectionStringItem(0).ToLower() = "mssql.net?server" Then
                    FInstanceName = lsItemValue
                Else
                    If arrConnectionStringItem(0).ToLower() = "database" Then
                        FDatabaseName = lsItemValue
                    Else
                        If arrConnectionStringItem(0).ToLower() = "userid" Then
                            FUserName = lsItemValue
                        Else
                            If arrConnectionStringItem(0).ToLower() = "password" Then
                                FPassword = lsItemValue
                            Else
                                If arrConnectionStringItem(0).ToLower() = "integrated security" Then
                                    If lsItemValue.ToUpper() = "SSPI" Then
                                        FIsIntegratedSecurity = True
                                    Else
                                        FIsIntegratedSecurity = False
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
    End Sub

End Class
