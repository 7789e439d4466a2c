''' <summary>
''' Collects validation messages as strings and turns them into errors on demand. Each validation
''' check appends a message and returns True when the value fails, and Nothing counts as failing in
''' most of them, so callers can run many checks and then inspect Count. The ThrowIfHasError
''' overloads act only when messages exist. The parameterless one builds an EldeNixException from
''' the line-feed-joined Text and shows it without throwing, the Boolean ones return whether
''' messages exist and throw only when asked, and the Exception ones throw the caller's exception
''' instead. ExceptObject keeps the last exception built or thrown.
''' </summary>
Public Class EldeNixErrMsgList
    Inherits EldeNixStringCollection
    Private FExceptObject As Exception = Nothing
    ''' <summary>
    ''' When messages exist, this stores a EldeNixException and shows the joined text in a server
    ''' message box. This overload does not throw.
    ''' </summary>
    Public Sub ThrowIfHasError()
        If Me.Count > 0 Then
            FExceptObject = New EldeNixException(Me.Text)
            ServerMessageBox.Show(Me.Text, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Public Function ThrowIfHasError(ByVal bThrowIt As Boolean) As Boolean
        ThrowIfHasError = (Me.Count > 0)
        If ThrowIfHasError Then
            If bThrowIt Then
                FExceptObject = New Exception(Me.Text)
                Throw FExceptObject
            End If
        End If
    End Function

    Public Sub ThrowIfHasError(ByVal e As System.Exception)
        If Me.Count > 0 Then
            FExceptObject = e
            Throw e
        End If
    End Sub

    Public Function ThrowIfHasError(ByVal e As System.Exception, ByVal bThrowIt As Boolean) As Boolean
        ThrowIfHasError = (Me.Count > 0)
        If ThrowIfHasError Then
            If bThrowIt Then
                FExceptObject = e
                Throw e
            End If
        End If
    End Function

    Public Property ExceptObject() As Exception
        Get
            Return FExceptObject
        End Get
        Set(ByVal Value As Exception)
            FExceptObject = Value
        End Set
    End Property

    Public Sub AddFmt(ByVal sFmt As String, ByVal ParamArray args() As Object)
        Me.Add(String.Format(sFmt, args))
    End Sub

    Public Function AddNotEmpty(ByVal o As Object, ByVal sName As String) As Boolean
        AddNotEmpty = (o Is Nothing) OrElse (Convert.ToString(o).Trim() = String.Empty)
        If AddNotEmpty Then
            Me.Add(String.Format("{0} required for entry.", sName))
        End If
    End Function

    Public Function AddDateIsLessThanOrEqualTo(ByVal DateBefore As Object, ByVal DateAfter As Object) As Boolean
        Dim bHasNull As Boolean = (DateBefore Is DBNull.Value) Or (DateAfter Is DBNull.Value)
        If Not bHasNull Then
            AddDateIsLessThanOrEqualTo = (DateAfter <= DateBefore)
            If AddDateIsLessThanOrEqualTo Then
                Me.Add("Expiry Date cannot equals to or earlier than the News Date.")
            End If
        End If
    End Function

    Public Function AddNotYn(ByVal o As Object, ByVal sName As String) As Boolean
        AddNotYn = (o Is Nothing) OrElse (Not (Convert.ToString(o).Trim() = "Y" OrElse Convert.ToString(o).Trim() = "N"))
        If AddNotYn Then
            Me.Add(String.Format("{0} only valid for Y/N.", sName))
        End If
    End Function

    Public Function AddNotQuote(ByVal o As Object, ByVal sName As String) As Boolean
        AddNotQuote = (o Is Nothing) OrElse Convert.ToString(o).Trim().Contains("'")
        If AddNotQuote Then
            Me.Add(String.Format("{0} Does Not Allow Single Quote [').", sName))
        End If
    End Function

    Public Function AddNotInList(ByVal o As Object, ByVal sName As String, ByVal ParamArray aValues() As String) As Boolean
        AddNotInList = (o Is Nothing)
        If Not AddNotInList Then
            AddNotInList = True
            Dim s As String = Convert.ToString(o).Trim()
            Dim i As Integer = 0
            While (i < aValues.Length)
                Dim v As String = aValues(i)
                Dim nCmtPos As Integer = v.IndexOf("--")
                If (nCmtPos >= 0) Then
                    v = v.Substring(0, nCmtPos)
                End If
                If s.Equals(v.Trim) Then
                    AddNotInList = False
                    Exit While
                Else
                    i += 1
                End If
            End While
        End If
        If AddNotInList Then
            Me.Add(String.Format("{0} not in the list", sName))
            Me.Add("")
            Dim i As Integer
            For i = 0 To aValues.Length - 1
                Me.Add("  " & aValues(i))
            Next
        End If
    End Function

    Public Function AddNotInList(ByVal o As Object, ByVal sName As String, ByVal sValues As String) As Boolean
        Return AddNotInList(o, sName, sValues.Split(";"c))
    End Function

    Public Function AddInvalidId(ByVal o As Object, ByVal sName As String) As Boolean
        AddInvalidId = (o Is Nothing) OrElse (Convert.ToString(o).Trim() = String.Empty)
        If AddInvalidId Then
            Me.Add(String.Format("{0} invalid ID.", sName))
        End If
    End Function

    Public Function AddNotNegative(ByVal o As Object, ByVal sName As String) As Boolean
        AddNotNegative = (o Is Nothing) OrElse (Convert.ToDecimal(o) < 0)
        If AddNotNegative Then
            Me.Add(String.Format("{0} cannot be negative.", sName))
        End If
    End Function

    Public Function AddNotPositive(ByVal o As Object, ByVal sName As String) As Boolean
        AddNotPositive = (o Is Nothing) OrElse Not (Convert.ToDecimal(o) > 0)
        If AddNotPositive Then
            Me.Add(String.Format("{0} cannot be positive.", sName))
        End If
    End Function

    Public Function AddNotWholeNumber(ByVal o As Object, ByVal sName As String) As Boolean
        AddNotWholeNumber = (o Is Nothing)
        If Not AddNotWholeNumber Then
            Dim n As Decimal = Convert.ToDecimal(o)
            AddNotWholeNumber = ((n - Decimal.Truncate(n)) <> 0)
        End If
        If AddNotWholeNumber Then
            Me.Add(String.Format("{0} must be whole number.", sName))
        End If
    End Function

    Public Function AddNotInRange(ByVal o As Object, ByVal lowValue As Decimal, ByVal highValue As Decimal, ByVal bLowInclusive As Boolean, ByVal bHighInclusive As Boolean, ByVal sName As String) As Boolean
        AddNotInRange = (o Is Nothing)
        If Not AddNotInRange Then
            Dim n As Decimal = Convert.ToDecimal(o)
            AddNotInRange = (bLowInclusive AndAlso (n < lowValue)) OrElse (bHighInclusive AndAlso (n > highValue)) OrElse ((Not bLowInclusive) AndAlso (n <= lowValue)) OrElse ((Not bHighInclusive) AndAlso (n >= highValue))
        End If
        If AddNotInRange Then
            Dim sLeftSymbol As String = CStr(IIf(bLowInclusive, ">=", ">"))
            Dim sRightSymbol As String = CStr(IIf(bHighInclusive, "<=", "<"))
            Me.Add(String.Format("{0} must within the range of {1} {2} and {3} {4}", _
                sName, sLeftSymbol, lowValue, sRightSymbol, highValue))
        End If
    End Function

    Public Function AddNotInRange(ByVal o As Object, ByVal lowValue As Decimal, ByVal highValue As Decimal, ByVal sName As String) As Boolean
        Return AddNotInRange(o, lowValue, highValue, True, True, sName)
    End Function

    Public Function AddNotInRange(ByVal o As Object, ByVal lowValue As Decimal, ByVal highValue As Decimal, ByVal bInclusive As Boolean, ByVal sName As String) As Boolean
        Return AddNotInRange(o, lowValue, highValue, bInclusive, bInclusive, sName)
    End Function

    Public Function AddDateNotInBound(ByVal o As Object, ByVal sName As String) As Boolean
        AddDateNotInBound = (o Is DBNull.Value)
        If AddDateNotInBound Then
            Me.Add(String.Format("{0} required for entry.", sName))
        End If
    End Function

    Public Function AddDateNotBom(ByVal o As Object, ByVal sName As String) As Boolean
        AddDateNotBom = (o Is Nothing) OrElse (Convert.ToDateTime(o).Day <> 1)
        If AddDateNotBom Then
            Me.Add(String.Format("{0} not beginning of the month.", sName))
        End If
    End Function

    Public Function AddDateNotEom(ByVal o As Object, ByVal sName As String) As Boolean
        AddDateNotEom = (o Is Nothing)
        If Not AddDateNotEom Then
            Dim d As DateTime = Convert.ToDateTime(o)
            AddDateNotEom = (d.Day <> DateTime.DaysInMonth(d.Year, d.Month))
        End If
        If AddDateNotEom Then
            Me.Add(String.Format("{0} not enf of the month", sName))
        End If
    End Function

    Public Function AddDateNotBoy(ByVal o As Object, ByVal sName As String) As Boolean
        AddDateNotBoy = (o Is Nothing)
        If Not AddDateNotBoy Then
            Dim d As DateTime = Convert.ToDateTime(o)
            AddDateNotBoy = (d.Day <> 1) OrElse (d.Month <> 1)
        End If
        If AddDateNotBoy Then
            Me.Add(String.Format("{0} not beginning of year", sName))
        End If
    End Function

    Public Function AddDateNotEoy(ByVal o As Object, ByVal sName As String) As Boolean
        AddDateNotEoy = (o Is Nothing)
        If Not AddDateNotEoy Then
            Dim d As DateTime = Convert.ToDateTime(o)
            AddDateNotEoy = (d.Day <> 31) OrElse (d.Month <> 12)
        End If
        If AddDateNotEoy Then
            Me.Add(String.Format("{0} not end of year", sName))
        End If
    End Function
End Class
