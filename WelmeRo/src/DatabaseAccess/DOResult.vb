Namespace DatabaseAccess
    ''' <summary>
    ''' DOResult provides the DataObject user with a way to interact with the results of a query. It avoids returning complex results (containing Schema information) to the client, including information that the client may not want.
    ''' </summary>
    ''' <remarks>
    ''' <para>It provides to the client only information about the query that was asked, all other information is filtered out. 
    ''' This makes it easy to work with a resultset quickly. It makes callers of data objects easier to read, write, and debug. </para>
    ''' <para>DOResults can be evaluated either as a row and column value (GetValue(Row, Column)), a single array of values (ToArray()), using field information about the sets 
    ''' (fieldname, fieldtype, and fieldsize), as a DataTable directly (Table) or as a DataSet directly (DataSet).</para>
    ''' </remarks>
    <CLSCompliant(True)> _
    Public Class DOResult
        Implements IDisposable
        ''' <summary>
        ''' Holds the DataSet instance the caller passed in, not a copy, so changes made through
        ''' either reference are seen by both. Every member except DataSet reads only Tables(0).
        ''' </summary>
        Private _DataSet As DataSet


#Region " IDisposable Support "
        ''' <summary>
        ''' Dispose only sets this flag. The held DataSet is never disposed here, so it stays owned
        ''' by whoever created it.
        ''' </summary>
        Private disposedValue As Boolean    ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
            End If
            Me.disposedValue = True
        End Sub

        ' Do not change or add Overridable to these methods.
        ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
        ''' <summary>
        ''' Creates a new DataObject result object from a dataset assuming the dataset has a single table. Fields arent evaluated, 
        ''' unlike a datareader. This is simply giving the Helper easier syntax to interact with the contents of the dataset -- 
        ''' and without the added information that I deem to be 'extra'.
        ''' </summary>
        ''' <param name="dataset">DataSet</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal dataset As DataSet)
            ' There is no null check. A Nothing dataset is accepted, and the first member that
            ' reads Tables(0) then throws.
            _DataSet = dataset
        End Sub

        ''' <summary>
        ''' Gets the number of rows in the resultset operated on
        ''' </summary>
        ''' <value>integer</value>
        ''' <remarks></remarks>
        Public ReadOnly Property RowCount() As Integer
            Get
                ' Tables(0) throws if the DataSet has no tables. The same applies to every member
                ' below that reads it.
                Return _DataSet.Tables(0).Rows.Count()
            End Get
        End Property

        ''' <summary>
        ''' Gets the number of fields for each row in the resultset
        ''' </summary>
        ''' <value>integer</value>
        ''' <remarks></remarks>
        Public ReadOnly Property FieldCount() As Integer
            Get
                Return _DataSet.Tables(0).Columns.Count()
            End Get
        End Property

        ''' <summary>
        ''' Gets the datatype of the field, by index.
        ''' </summary>
        ''' <param name="index">The index of the field you want information about</param>
        ''' <value>System.Type of the field</value>
        ''' <remarks></remarks>
        Default Public ReadOnly Property FieldDataType(ByVal index As Integer) As Type
            Get
                ' Because this is the default property, result(2) returns the type of column 2,
                ' not a value from it.
                Return _DataSet.Tables(0).Columns(index).DataType
            End Get
        End Property

        Public ReadOnly Property FieldName(ByVal index As Integer) As String
            Get
                Return _DataSet.Tables(0).Columns(index).ColumnName
            End Get
        End Property

        Public ReadOnly Property FieldSize(ByVal index As Integer) As Integer
            Get
                ' DataColumn.MaxLength is -1 for a column with no length limit set, which includes
                ' all non-string columns.
                Return _DataSet.Tables(0).Columns(index).MaxLength
            End Get
        End Property

        ''' <summary>
        ''' Gets access to the resulting DataSet
        ''' </summary>
        ''' <value>DataSet</value>
        ''' <remarks></remarks>
        Public ReadOnly Property DataSet() As DataSet
            Get
                Return _DataSet
            End Get
        End Property

        ''' <summary>
        ''' Gets access to the resulting DataTable
        ''' </summary>
        ''' <value>DataTable</value>
        ''' <remarks>Best option for databinding on single tabled DataSets. If the DataSet has more than one Table, use Dataset.</remarks>
        Public ReadOnly Property Table() As DataTable
            Get
                Return _DataSet.Tables(0)
            End Get
        End Property

        ''' <summary>
        ''' Gets the value of the item in the specified row and column as an Object.
        ''' </summary>
        ''' <param name="rowIndex">Row</param>
        ''' <param name="columnName">Column</param>
        ''' <returns>Returns the object value from the row and column specified.</returns>
        ''' <remarks>The result will need to be cast into the appropriate type, based upon your sql statement for the data returned or based on where the DataObject object can be inspected as to the type information prior to execution of the sql statement.</remarks>
        Public Function GetValue(ByVal rowIndex As Integer, ByVal columnName As String) As Object
            ' A database null comes back as DBNull.Value, not Nothing. A name not found in the
            ' columns throws.
            Return _DataSet.Tables(0).Rows(rowIndex).Item(columnName)
        End Function

        ''' <summary>
        ''' Gets the value of the item in the specified row and column as an Object.
        ''' </summary>
        ''' <param name="rowIndex">Row</param>
        ''' <param name="colIndex">Column</param>
        ''' <returns>Returns the object value from the row and column specified.</returns>
        ''' <remarks>The result will need to be cast into the appropriate type, based upon your sql statement for the data returned or based on where the DataObject object can be inspected as to the type information prior to execution of the sql statement.</remarks>
        Public Function GetValue(ByVal rowIndex As Integer, ByVal colIndex As Integer) As Object
            Return _DataSet.Tables(0).Rows(rowIndex).Item(colIndex)
        End Function


        ''' <summary>
        ''' Takes the result of a data action and places it into a new, untyped array. If there are no rows or columns, returns null.
        ''' </summary>
        ''' <returns>Array structured as fields, rows</returns>
        ''' <remarks>DataReader is more efficient if you are simply looking for a set of values to drive a control -- 
        ''' however, this structure places your results into a simple to use array structure. Please note that you will need
        ''' to cast the contents!</remarks>
        Public Function ToArray() As Array
            ' Only the row count is checked. With zero rows this returns Nothing whatever the
            ' column count.
            If _DataSet.Tables(0).Rows.Count = 0 Then Return Nothing
            ' The first dimension is the column and the second is the row. With 3 columns and 2
            ' rows, the array is arr(0..2, 0..1), and arr(i, j) is column i of row j.
            Dim arr As Array = Array.CreateInstance(GetType(Object), _DataSet.Tables(0).Columns.Count, _DataSet.Tables(0).Rows.Count)
            Dim i, j As Integer
            For j = 0 To (_DataSet.Tables(0).Rows.Count - 1)
                For i = 0 To (_DataSet.Tables(0).Columns.Count - 1)
                    ' Values are stored as they are, DBNull included. Callers cast each element
                    ' themselves.
                    arr.SetValue(_DataSet.Tables(0).Rows(j)(i), i, j)
                Next
            Next
            Return arr
        End Function


    End Class

End Namespace
