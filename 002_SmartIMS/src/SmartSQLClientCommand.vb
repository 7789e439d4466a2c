Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' A command text with typed placeholders, "@Name#s" for a string and "@Name#n" for a number.
''' GenerateScript puts the parameter values in as literals, a string quoted with its quotes
''' doubled, so the result serves as a DataTable.Select filter, e.g. Name='O''Brien'.
''' </summary>
Friend Class SmartSQLClientCommand

    Private ReadOnly parameters As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Friend Sub New(sql As String)
        Me.SQL = sql
    End Sub

    Friend Property SQL As String

    Friend Sub SetParameter(name As String, value As Object)
        parameters(name.TrimStart("@"c)) = value
    End Sub

    Friend Function GenerateScript(sql As String) As String
        Return Regex.Replace(sql, "@(\w+)#([sn])",
            Function(match As Match) As String
                Dim value As Object = Nothing
                If Not parameters.TryGetValue(match.Groups(1).Value, value) Then
                    Throw New ArgumentException("No value was set for parameter @" & match.Groups(1).Value & ".")
                End If
                If match.Groups(2).Value = "n" Then
                    Return Convert.ToDecimal(value, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
                End If
                Return "'" & Convert.ToString(value, CultureInfo.InvariantCulture).Replace("'", "''") & "'"
            End Function)
    End Function
End Class
