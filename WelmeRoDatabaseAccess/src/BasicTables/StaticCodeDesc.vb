' Caches the rows of one two-column lookup table (Code and [Desc]) as CodeDesc values and keeps
' that cache in step with the table through an IDO. Reads go through Populate, which reloads the
' whole list ordered by Code. InsertCode and UpdateCode build SQL text, run it through Execute and
' then call Populate again. The IsNumeric flag chosen at construction decides whether codes are
' written as bare integers or as quoted, escaped text, and GetNextCode uses it to pick a numeric
' or a letter/digit sequence. IsDirty and PopulateComboBox compare the cache with, or copy it
' from, a fresh query.
Imports System.Text
Imports System.Windows.Forms
Imports WelmeRo.DatabaseAccess.TableStructures

Namespace BasicTables
#Region "StaticCodeDesc"
''' <summary>
''' Summary description for StaticCodeDesc.
''' </summary>
Public Class StaticCodeDesc
    Inherits CollectionBase
    '
    ' Private Data Members
    Private _iDO As IDO
    ''' <summary>
    ''' Concatenated straight into every statement, so it has to be a table name the provider
    ''' accepts as literal SQL text.
    ''' </summary>
    Private _TableName As String
    Private _IsNumeric As Boolean
    '
    ' Constructors
    '
    Public Sub New(ByVal iDO As IDO, ByVal tableName As String, ByVal isNumeric As Boolean)
        _TableName = tableName
        _IsNumeric = isNumeric
        _iDO = iDO
    End Sub

    ''' <summary>
    ''' Loads lazily: when the list is empty, a read runs Populate first. An empty table is
    ''' therefore queried again on every read, and the index is still out of range afterwards.
    ''' Setting replaces only the cached entry and leaves the table untouched.
    ''' </summary>
    Default Public Property Items(ByVal index As Integer) As CodeDesc
        Get
            If Count = 0 Then
                Populate()
            End If
            Return CType(List(index), CodeDesc)
        End Get
        Set(ByVal Value As CodeDesc)
            List(index) = Value
        End Set
    End Property

    Public ReadOnly Property IsNumeric() As Boolean
        Get
            Return _IsNumeric
        End Get
    End Property

    Protected ReadOnly Property TableName() As String
        Get
            Return _TableName
        End Get
    End Property

    Protected ReadOnly Property DataObject() As IDO
        Get
            Return _iDO
        End Get
    End Property

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. it's
    ''' becomes it''s. Nothing passes through as Nothing, which concatenates as an empty string.
    ''' </summary>
    Private Shared Function EscapeText(ByVal value As Object) As String
        Dim text As String = CStr(value)
        If text Is Nothing Then Return text
        Return text.Replace("'", "''")
    End Function

    Public Sub InsertCode(ByVal code As CodeDesc)
        Dim sql(0) As String
        If _IsNumeric Then
            ' Numeric tables write the code unquoted after CInt, so a text code such as "7" is
            ' written as 7, and a non-numeric code throws InvalidCastException before any SQL
            ' runs.
            sql(0) = "INSERT INTO " & _TableName & " (Code, [Desc]) VALUES (" & CInt(code.Code) & ",'" & EscapeText(code.Desc) & "')"
        Else
            sql(0) = "INSERT INTO " & _TableName & " (Code, [Desc]) VALUES ('" & EscapeText(code.Code) & "','" & EscapeText(code.Desc) & "')"
        End If
        _iDO.Execute(sql)
        code = Nothing
        ' The new row is not added to the cache directly; Populate reloads it so the list keeps
        ' the table's ORDER BY Code order.
        Populate()
    End Sub

    Public Sub UpdateCode(ByVal oldCode As CodeDesc, ByVal code As CodeDesc)
        Dim sql(0) As String
        If _IsNumeric Then
            ' The WHERE clause matches the old code, so the same statement can also change the key
            ' itself, e.g. old 3 and new 5 rewrites row 3 as 5.
            sql(0) = "UPDATE " & _TableName & " SET " & "Code =" & CInt(code.Code) & ",[Desc] = " & "'" & EscapeText(code.Desc) & "' WHERE " & "Code = " & CInt(oldCode.Code)
        Else
            sql(0) = "UPDATE " & _TableName & " SET " & "Code ='" & EscapeText(code.Code) & "',[Desc] = " & "'" & EscapeText(code.Desc) & "' WHERE " & "Code = '" & EscapeText(oldCode.Code) & "'"
        End If
        _iDO.Execute(sql)
        Populate()
    End Sub

    Public Sub UpdateCode(ByVal oldCode As Object, ByVal code As Object, ByVal desc As String)
        ' The other overload reads only oldCode's Code, so its description is left empty.
        UpdateCode(New CodeDesc(oldCode, ""), New CodeDesc(code, desc))
    End Sub

    Private Function Add(ByVal code As CodeDesc) As Integer
        List.Add(code)
    End Function
    Private Sub Remove(ByVal code As CodeDesc)
        List.Remove(code)
    End Sub
    Public Sub Refresh()
        Populate()
    End Sub

    Public Overridable Sub Populate()
        Dim i As Integer
        Dim result As DOResult
        ' Because the columns are selected as [Desc],Code, column 1 is the code and column 0 the
        ' description; GetValue takes (row, column) here.
        result = _iDO.GetData("SELECT [Desc],Code FROM " & _TableName & " ORDER BY Code")
        ' Clearing after the query keeps the old list if GetData throws. Rows deleted from the
        ' table also drop out of the cache.
        Clear()
        If result.RowCount <> 0 Then
            For i = 0 To result.RowCount - 1
                ' A NULL description becomes "", so IsDirty later treats NULL and empty
                ' descriptions as equal.
                List.Add(New CodeDesc(result.GetValue(i, 1), IIf(result.GetValue(i, 0) Is DBNull.Value, "", result.GetValue(i, 0))))
            Next
        End If
    End Sub

    Public Function GetNextCode() As Object
        Dim lastCode As String
        Dim lastChar As Byte
        Dim nextCode As String
        Dim data As Array
        data = _iDO.GetData("SELECT TOP 1 Code FROM " & _TableName & " ORDER BY Code DESC").ToArray
        ' An empty table gives no rows: the first code is 1, or "A" for text codes.
        If data Is Nothing Then Return IIf(_IsNumeric, 1, "A")
        If _IsNumeric Then
            ' Numeric tables continue from the largest code, e.g. a top code of 7 gives 8; gaps
            ' below it are not reused.
            Return CInt(data.GetValue(0, 0)) + 1
        Else
            lastCode = CStr(data.GetValue(0, 0))
            ' Only the last character advances. Its ASCII value plus one is kept if it lands on
            ' A-Z (65-90) or 0-9 (48-57); otherwise that character becomes "0". So "AB" gives
            ' "AC", "A0" gives "A1", and both "AZ" and "A9" give "A0".
            lastChar = Encoding.ASCII.GetBytes(lastCode.Substring(lastCode.Length - 1, 1))(0)
            nextCode = (lastCode.Substring(0, lastCode.Length - 1)) & Convert.ToChar(lastChar + 1)
            Select Case CInt(lastChar + 1)
                Case 65 To 90
                    Return (nextCode)
                Case 48 To 57
                    Return (nextCode)
                Case Else
                    Return lastCode.Substring(0, (lastCode.Length - 1)) & "0"
            End Select
        End If
    End Function

    Public Function GetCode(ByVal description As String) As Object
        Dim data As Array
        data = _iDO.GetData("SELECT Code FROM " & _TableName & " WHERE [Desc] = " & "'" & EscapeText(description) & "'").ToArray
        ' No matching row gives Nothing. When several rows share the description, the code from
        ' the first row returned is used.
        If data Is Nothing Then Return Nothing
        Return data.GetValue(0, 0)
    End Function

    Public Function GetDescription(ByVal code As String) As String
        Dim data As Array
        ' Text codes are quoted and escaped; the Integer overload below writes the number bare for
        ' numeric tables.
        data = _iDO.GetData("SELECT [Desc] FROM " & _TableName & " WHERE Code = " & "'" & EscapeText(code) & "'").ToArray
        If data Is Nothing Then Return Nothing
        Return data.GetValue(0, 0)
    End Function
    Public Function GetDescription(ByVal code As Integer) As String
        Dim data As Array
        data = _iDO.GetData("SELECT [Desc] FROM " & _TableName & " WHERE Code = " & code).ToArray
        If data Is Nothing Then Return Nothing
        Return data.GetValue(0, 0)
    End Function

    Public Sub PopulateComboBox(ByVal comboBox As Object)
        Dim codeDesc As CodeDesc
        Populate()
        ' Populate has already run, so the cache is refreshed even when the argument is not a
        ' ComboBox.
        If Not (TypeOf comboBox Is ComboBox) Then Exit Sub
        Dim cmb As ComboBox
        cmb = CType(comboBox, ComboBox)
        cmb.Items.Clear()
        If Count = 0 Then
            cmb.Text = Nothing
            Exit Sub
        End If
        For Each codeDesc In List
            ' Descriptions are added in Code order, so the combo's SelectedIndex i corresponds to
            ' Items(i).
            cmb.Items.Add(codeDesc.Desc)
        Next
        cmb.SelectedIndex = 0
    End Sub

    Public Function GetArray() As Array
        ' Runs the same query and ordering as Populate, so array positions line up with the cached
        ' list; unlike Populate, NULL descriptions stay DBNull.
        Return _iDO.GetData("SELECT [Desc],Code FROM " & _TableName & " ORDER BY Code").ToArray
    End Function

    ''' <summary>
    ''' Compares the cached list with the table: first the row counts, then row by row. Here the
    ''' array is indexed (column, row). The first mismatch returns True, otherwise the default False.
    ''' </summary>
    Public Function IsDirty() As Boolean
        Dim code As CodeDesc
        Dim i As Integer
        Dim data As Array = _iDO.GetData("SELECT [Desc],Code FROM " & _TableName & " ORDER BY Code").ToArray
        ' A table with more or fewer rows than the list is dirty before any row is compared.
        If Count <> If(data Is Nothing, 0, data.GetLength(1)) Then Return True
        If Not data Is Nothing Then
            ' The count check above guarantees that List(i) exists for every row index here.
            For i = 0 To data.GetUpperBound(1)
                code = CType(List(i), CodeDesc)
                ' compare code
                If _IsNumeric Then
                    ' Both sides are converted with CInt, so a cached 5 and a stored 5 of another
                    ' numeric type still match.
                    If CInt(code.Code) <> CInt(data.GetValue(1, i)) Then Return True
                Else
                    If CStr(code.Code) <> CStr(data.GetValue(1, i)) Then Return True
                End If
                ' compare description
                If code.Desc <> CStr(IIf(data.GetValue(0, i) Is DBNull.Value, "", data.GetValue(0, i))) Then Return True
            Next
        End If

    End Function

End Class

#End Region
End Namespace
